' Stand-in for the tree control (Telerik.WebControls.RadTreeView), which is not part of this project.
' Written from the example pages that call it. It renders plain nested lists and works by postbacks;
' the real control's browser script is not rebuilt, and the client-side settings (LoadingMessage*,
' BeforeClient*, AfterClient*) are only written out as attributes of the tree's outer element.
'
' Postback arguments (__EVENTTARGET is the tree's UniqueID; a node is named by its index path, "0_2_1"):
'   Click:<node>                      selects the node and raises NodeClick
'   Toggle:<node>                     expands or collapses the node (NodeExpand first for ServerSideCallBack)
'   Check:<node>                      flips Checked and raises NodeCheck
'   Edit:<node>:<new text>            raises NodeEdit
'   Context:<node>:<item ID>          raises NodeContextClick
'   Drop:<node>:<position>:<target>   raises NodeDrop; target is "<tree UniqueID>:<node>" or an HTML element id
Imports System.Collections.Generic
Imports System.IO
Imports System.Web
Imports System.Web.UI
Imports System.Xml

Namespace Global.Telerik.WebControls

    Public Class RadTreeView
        Inherits Control
        Implements IRadTreeNodeContainer, IPostBackEventHandler

        ' Turns HTML drag and drop into the Drop postback, and asks for the new text of an edited node.
        Private Const Script As String = "var rtvDrag = null;
function rtvEdit(u, p) { var t = prompt('New text'); if (t != null) __doPostBack(u, 'Edit:' + p + ':' + t); }
document.addEventListener('dragstart', function (e) { rtvDrag = e.target.closest ? e.target.closest('[data-node]') : null; if (rtvDrag) e.dataTransfer.setData('text', ''); });
document.addEventListener('dragover', function (e) { if (rtvDrag) e.preventDefault(); });
document.addEventListener('drop', function (e) {
  if (!rtvDrag) return;
  e.preventDefault();
  var s = rtvDrag.closest('[data-uid]'), t = e.target.nodeType == 1 ? e.target : e.target.parentNode, n = t.closest('[data-node]'), p = 'Over', id = '';
  if (n && s.hasAttribute('data-between')) { var r = n.getBoundingClientRect(); p = e.clientY < r.top + r.height / 3 ? 'Above' : e.clientY > r.bottom - r.height / 3 ? 'Below' : 'Over'; }
  if (n) id = n.id; else for (var x = t; x && x.tagName != 'FORM' && x != document.body; x = x.parentNode) if (x.id) id = x.id;
  __doPostBack(s.getAttribute('data-uid'), 'Drop:' + rtvDrag.getAttribute('data-node') + ':' + p + ':' + id);
  rtvDrag = null;
});"

        Private Shared ReadOnly ClientSettings As String() = {"LoadingMessage", "LoadingMessageCssClass", "LoadingMessagePosition",
            "BeforeClientClick", "BeforeClientCheck", "BeforeClientToggle", "BeforeClientHighlight", "BeforeClientDrag",
            "BeforeClientDrop", "AfterClientCheck", "AfterClientEdit"}
        Private Shared ReadOnly NodeProperties As String() = {"Text", "Value", "Category", "ImageUrl", "ContextMenuName",
            "Expanded", "Enabled", "Checked", "Selected", "ExpandMode"}
        Private Shared ReadOnly DefaultNode As New RadTreeNode()

        Private _nodes As New RadTreeNodeCollection(Me)
        Private ReadOnly _menus As New Dictionary(Of String, XmlElement)

        Public Event NodeClick As RadTreeViewEventHandler
        Public Event NodeCheck As RadTreeViewEventHandler
        Public Event NodeExpand As RadTreeViewEventHandler
        Public Event NodeEdit As RadTreeViewEventHandler
        Public Event NodeDrop As RadTreeViewEventHandler
        Public Event NodeContextClick As RadTreeViewEventHandler

        Public ReadOnly Property Nodes As RadTreeNodeCollection Implements IRadTreeNodeContainer.Nodes
            Get
                Return _nodes
            End Get
        End Property

        ''' <summary>The content file that markup names; it is loaded at init.</summary>
        Public Property ContentFile As String

#Region "Settings kept in view state"

        Public Property Skin As String
            Get
                Return GetSetting("Skin", "Default")
            End Get
            Set(ByVal value As String)
                ViewState("Skin") = value
            End Set
        End Property

        Public Property SkinsPath As String
            Get
                Return GetSetting("SkinsPath", "~/TreeView/Skins")
            End Get
            Set(ByVal value As String)
                ViewState("SkinsPath") = value
            End Set
        End Property

        Public Property LoadingMessage As String
            Get
                Return GetSetting("LoadingMessage", "")
            End Get
            Set(ByVal value As String)
                ViewState("LoadingMessage") = value
            End Set
        End Property

        Public Property LoadingMessageCssClass As String
            Get
                Return GetSetting("LoadingMessageCssClass", "")
            End Get
            Set(ByVal value As String)
                ViewState("LoadingMessageCssClass") = value
            End Set
        End Property

        Public Property LoadingMessagePosition As LoadingMessagePosition
            Get
                Return GetSetting("LoadingMessagePosition", LoadingMessagePosition.Before)
            End Get
            Set(ByVal value As LoadingMessagePosition)
                ViewState("LoadingMessagePosition") = value
            End Set
        End Property

        Public Property MultipleSelect As Boolean
            Get
                Return GetSetting("MultipleSelect", False)
            End Get
            Set(ByVal value As Boolean)
                ViewState("MultipleSelect") = value
            End Set
        End Property

        Public Property DragAndDrop As Boolean
            Get
                Return GetSetting("DragAndDrop", False)
            End Get
            Set(ByVal value As Boolean)
                ViewState("DragAndDrop") = value
            End Set
        End Property

        Public Property DragAndDropBetweenNodes As Boolean
            Get
                Return GetSetting("DragAndDropBetweenNodes", False)
            End Get
            Set(ByVal value As Boolean)
                ViewState("DragAndDropBetweenNodes") = value
            End Set
        End Property

        Public Property CheckBoxes As Boolean
            Get
                Return GetSetting("CheckBoxes", False)
            End Get
            Set(ByVal value As Boolean)
                ViewState("CheckBoxes") = value
            End Set
        End Property

        Public Property SingleExpandPath As Boolean
            Get
                Return GetSetting("SingleExpandPath", False)
            End Get
            Set(ByVal value As Boolean)
                ViewState("SingleExpandPath") = value
            End Set
        End Property

        Public Property AfterClientCheck As String
            Get
                Return GetSetting("AfterClientCheck", "")
            End Get
            Set(ByVal value As String)
                ViewState("AfterClientCheck") = value
            End Set
        End Property

        Public Property BeforeClientClick As String
            Get
                Return GetSetting("BeforeClientClick", "")
            End Get
            Set(ByVal value As String)
                ViewState("BeforeClientClick") = value
            End Set
        End Property

        Public Property BeforeClientCheck As String
            Get
                Return GetSetting("BeforeClientCheck", "")
            End Get
            Set(ByVal value As String)
                ViewState("BeforeClientCheck") = value
            End Set
        End Property

        Public Property BeforeClientToggle As String
            Get
                Return GetSetting("BeforeClientToggle", "")
            End Get
            Set(ByVal value As String)
                ViewState("BeforeClientToggle") = value
            End Set
        End Property

        Public Property BeforeClientHighlight As String
            Get
                Return GetSetting("BeforeClientHighlight", "")
            End Get
            Set(ByVal value As String)
                ViewState("BeforeClientHighlight") = value
            End Set
        End Property

        Public Property BeforeClientDrag As String
            Get
                Return GetSetting("BeforeClientDrag", "")
            End Get
            Set(ByVal value As String)
                ViewState("BeforeClientDrag") = value
            End Set
        End Property

        Public Property BeforeClientDrop As String
            Get
                Return GetSetting("BeforeClientDrop", "")
            End Get
            Set(ByVal value As String)
                ViewState("BeforeClientDrop") = value
            End Set
        End Property

        Public Property AfterClientEdit As String
            Get
                Return GetSetting("AfterClientEdit", "")
            End Get
            Set(ByVal value As String)
                ViewState("AfterClientEdit") = value
            End Set
        End Property

        Private Function GetSetting(Of T)(ByVal name As String, ByVal defaultValue As T) As T
            Dim value As Object = ViewState(name)
            Return If(value Is Nothing, defaultValue, CType(value, T))
        End Function

#End Region

        ''' <summary>True during a postback that expands a ServerSideCallBack node of this tree.</summary>
        Public ReadOnly Property IsCallBack As Boolean
            Get
                If Page Is Nothing OrElse Not Page.IsPostBack OrElse Page.Request.Form("__EVENTTARGET") <> UniqueID Then Return False
                Dim parts As String() = Page.Request.Form("__EVENTARGUMENT").Split(":"c)
                If parts(0) <> "Toggle" Then Return False
                Dim node As RadTreeNode = FindNodeByPath(parts(1))
                Return Not node.Expanded AndAlso node.ExpandMode = ExpandMode.ServerSideCallBack
            End Get
        End Property

        ''' <summary>The checked nodes in tree order, in a new list on each call.</summary>
        Public ReadOnly Property CheckedNodes As List(Of RadTreeNode)
            Get
                Return AllNodes().FindAll(Function(node) node.Checked)
            End Get
        End Property

        ''' <summary>The selected nodes in tree order, in a new list on each call.</summary>
        Public ReadOnly Property SelectedNodes As List(Of RadTreeNode)
            Get
                Return AllNodes().FindAll(Function(node) node.Selected)
            End Get
        End Property

        Public Sub ClearSelectedNodes()
            For Each node As RadTreeNode In AllNodes()
                node.Selected = False
            Next
        End Sub

        Public Sub ExpandAllNodes()
            For Each node As RadTreeNode In AllNodes()
                node.Expanded = True
            Next
        End Sub

        Public Function FindNodeByValue(ByVal value As String) As RadTreeNode
            Return AllNodes().Find(Function(node) node.Value = value)
        End Function

        Private Function AllNodes() As List(Of RadTreeNode)
            Dim result As New List(Of RadTreeNode)
            AddNodes(Nodes, result)
            Return result
        End Function

        Private Shared Sub AddNodes(ByVal nodes As RadTreeNodeCollection, ByVal result As List(Of RadTreeNode))
            For Each node As RadTreeNode In nodes
                result.Add(node)
                AddNodes(node.Nodes, result)
            Next
        End Sub

        Private Function FindNodeByPath(ByVal path As String) As RadTreeNode
            Dim container As IRadTreeNodeContainer = Me
            For Each index As String In path.Split("_"c)
                container = container.Nodes(Integer.Parse(index))
            Next
            Return CType(container, RadTreeNode)
        End Function

#Region "Content"

        ''' <summary>Loads a content file; path is relative to the page, or starts with "~/".</summary>
        Public Sub LoadContentFile(ByVal path As String)
            LoadXmlString(File.ReadAllText(Context.Server.MapPath(path)))
        End Sub

        ''' <summary>Replaces the nodes and context menus with those of the XML that GetXml writes.</summary>
        Public Sub LoadXmlString(ByVal xml As String)
            Dim doc As New XmlDocument()
            doc.LoadXml(xml)
            _nodes = New RadTreeNodeCollection(Me)
            _menus.Clear()
            For Each menu As XmlElement In doc.DocumentElement.SelectNodes("ContextMenu")
                _menus(menu.GetAttribute("Name")) = menu
            Next
            LoadNodes(doc.DocumentElement, _nodes)
        End Sub

        Private Shared Sub LoadNodes(ByVal parent As XmlElement, ByVal nodes As RadTreeNodeCollection)
            For Each element As XmlElement In parent.SelectNodes("Node")
                Dim node As New RadTreeNode()
                For Each attribute As XmlAttribute In element.Attributes
                    Dim prop As Reflection.PropertyInfo = GetType(RadTreeNode).GetProperty(attribute.Name)
                    If prop.PropertyType.IsEnum Then
                        prop.SetValue(node, [Enum].Parse(prop.PropertyType, attribute.Value), Nothing)
                    Else
                        prop.SetValue(node, Convert.ChangeType(attribute.Value, prop.PropertyType), Nothing)
                    End If
                Next
                nodes.Add(node)
                LoadNodes(element, node.Nodes)
            Next
        End Sub

        ''' <summary>The nodes and context menus as XML: nested Node elements whose attributes are the
        ''' node properties that differ from a new node's, and ContextMenu elements with Item children.</summary>
        Public Function GetXml() As String
            Dim doc As New XmlDocument()
            doc.AppendChild(doc.CreateElement("Tree"))
            For Each menu As XmlElement In _menus.Values
                doc.DocumentElement.AppendChild(doc.ImportNode(menu, True))
            Next
            SaveNodes(doc.DocumentElement, Nodes)
            Return doc.OuterXml
        End Function

        Private Shared Sub SaveNodes(ByVal parent As XmlElement, ByVal nodes As RadTreeNodeCollection)
            For Each node As RadTreeNode In nodes
                Dim element As XmlElement = parent.OwnerDocument.CreateElement("Node")
                For Each name As String In NodeProperties
                    Dim prop As Reflection.PropertyInfo = GetType(RadTreeNode).GetProperty(name)
                    Dim value As Object = prop.GetValue(node, Nothing)
                    If value IsNot Nothing AndAlso Not value.Equals(prop.GetValue(DefaultNode, Nothing)) Then
                        element.SetAttribute(name, value.ToString())
                    End If
                Next
                parent.AppendChild(element)
                SaveNodes(element, node.Nodes)
            Next
        End Sub

#End Region

#Region "Life cycle and postbacks"

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            MyBase.OnInit(e)
            If Not String.IsNullOrEmpty(ContentFile) Then LoadContentFile(ContentFile)
        End Sub

        Protected Overrides Function SaveViewState() As Object
            Return New Pair(MyBase.SaveViewState(), GetXml())
        End Function

        Protected Overrides Sub LoadViewState(ByVal savedState As Object)
            Dim state As Pair = CType(savedState, Pair)
            MyBase.LoadViewState(state.First)
            LoadXmlString(CStr(state.Second))
        End Sub

        Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            Dim parts As String() = eventArgument.Split(New Char() {":"c}, 3)
            Dim node As RadTreeNode = FindNodeByPath(parts(1))
            Dim e As New RadTreeNodeEventArgs()
            Select Case parts(0)
                Case "Click"
                    If MultipleSelect Then
                        node.Selected = Not node.Selected
                    Else
                        ClearSelectedNodes()
                        node.Selected = True
                    End If
                    e.NodeClicked = node
                    RaiseEvent NodeClick(Me, e)
                Case "Toggle"
                    If Not node.Expanded Then
                        If node.ExpandMode = ExpandMode.ServerSideCallBack Then
                            e.NodeClicked = node
                            RaiseEvent NodeExpand(Me, e)
                            node.ExpandMode = ExpandMode.ClientSide
                        End If
                        If SingleExpandPath Then
                            For Each sibling As RadTreeNode In node.Owner.Nodes
                                sibling.Expanded = False
                            Next
                        End If
                    End If
                    node.Expanded = Not node.Expanded
                Case "Check"
                    node.Checked = Not node.Checked
                    e.NodeChecked = node
                    RaiseEvent NodeCheck(Me, e)
                Case "Edit"
                    e.NodeEdited = node
                    e.NewText = parts(2)
                    RaiseEvent NodeEdit(Me, e)
                Case "Context"
                    e.NodeClicked = node
                    e.ContextMenuItemID = parts(2)
                    For Each item As XmlElement In _menus(node.ContextMenuName).SelectNodes("Item")
                        If item.GetAttribute("ID") = parts(2) Then e.ContextMenuItemText = item.GetAttribute("Text")
                    Next
                    RaiseEvent NodeContextClick(Me, e)
                Case "Drop"
                    Dim drop As String() = parts(2).Split(New Char() {":"c}, 2)
                    e.SourceDragNode = node
                    e.DropPosition = CType([Enum].Parse(GetType(RadTreeViewDropPosition), drop(0)), RadTreeViewDropPosition)
                    Dim at As Integer = drop(1).LastIndexOf(":"c)
                    Dim tree As RadTreeView = If(at < 0, Nothing, TryCast(Page.FindControl(drop(1).Substring(0, at)), RadTreeView))
                    If tree Is Nothing Then
                        e.HtmlElementID = drop(1)
                    Else
                        e.DestDragNode = tree.FindNodeByPath(drop(1).Substring(at + 1))
                    End If
                    RaiseEvent NodeDrop(Me, e)
            End Select
        End Sub

#End Region

#Region "Rendering"

        Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
            MyBase.OnPreRender(e)
            Page.ClientScript.GetPostBackEventReference(Me, "")
            Page.ClientScript.RegisterClientScriptBlock(GetType(RadTreeView), "RadTreeView", Script, True)
        End Sub

        Protected Overrides Sub Render(ByVal writer As HtmlTextWriter)
            writer.AddAttribute("id", ClientID)
            writer.AddAttribute("class", "RadTreeView_" & Skin)
            writer.AddAttribute("data-uid", UniqueID)
            If DragAndDropBetweenNodes Then writer.AddAttribute("data-between", "true")
            For Each name As String In ClientSettings
                Dim value As Object = ViewState(name)
                If value IsNot Nothing AndAlso value.ToString() <> "" Then writer.AddAttribute(name, value.ToString())
            Next
            writer.RenderBeginTag("div")
            writer.AddAttribute("rel", "stylesheet")
            writer.AddAttribute("href", ResolveUrl(SkinsPath & "/" & Skin & "/styles.css"))
            writer.RenderBeginTag("link")
            writer.RenderEndTag()
            RenderNodes(writer, Nodes, "")
            writer.RenderEndTag()
        End Sub

        Private Sub RenderNodes(ByVal writer As HtmlTextWriter, ByVal nodes As RadTreeNodeCollection, ByVal prefix As String)
            If nodes.Count = 0 Then Return
            writer.RenderBeginTag("ul")
            For i As Integer = 0 To nodes.Count - 1
                Dim node As RadTreeNode = nodes(i)
                Dim path As String = prefix & i
                writer.RenderBeginTag("li")
                writer.AddAttribute("id", UniqueID & ":" & path)
                writer.AddAttribute("data-node", path)
                If DragAndDrop Then writer.AddAttribute("draggable", "true")
                writer.RenderBeginTag("div")
                If node.Nodes.Count > 0 OrElse node.ExpandMode = ExpandMode.ServerSideCallBack Then
                    RenderLink(writer, "Toggle:" & path, If(node.Expanded, "-", "+"), "toggle")
                End If
                If CheckBoxes Then
                    writer.AddAttribute("type", "checkbox")
                    If node.Checked Then writer.AddAttribute("checked", "checked")
                    writer.AddAttribute("onclick", Page.ClientScript.GetPostBackEventReference(Me, "Check:" & path))
                    writer.RenderBeginTag("input")
                    writer.RenderEndTag()
                End If
                If Not String.IsNullOrEmpty(node.ImageUrl) Then
                    writer.AddAttribute("src", node.ImageUrl)
                    writer.AddAttribute("alt", "")
                    writer.RenderBeginTag("img")
                    writer.RenderEndTag()
                End If
                If node.Enabled Then
                    RenderLink(writer, "Click:" & path, node.Text, If(node.Selected, "selected", "text"))
                Else
                    writer.AddAttribute("class", "disabled")
                    writer.RenderBeginTag("span")
                    writer.WriteEncodedText(node.Text)
                    writer.RenderEndTag()
                End If
                If NodeEditEvent IsNot Nothing Then
                    writer.AddAttribute("class", "edit")
                    writer.AddAttribute("href", String.Format("javascript:rtvEdit('{0}','{1}')", UniqueID, path))
                    writer.RenderBeginTag("a")
                    writer.Write("edit")
                    writer.RenderEndTag()
                    writer.Write(" ")
                End If
                If Not String.IsNullOrEmpty(node.ContextMenuName) AndAlso _menus.ContainsKey(node.ContextMenuName) Then
                    For Each item As XmlElement In _menus(node.ContextMenuName).SelectNodes("Item")
                        RenderLink(writer, "Context:" & path & ":" & item.GetAttribute("ID"), item.GetAttribute("Text"), "menu")
                    Next
                End If
                writer.RenderEndTag()
                If node.Expanded Then RenderNodes(writer, node.Nodes, path & "_")
                writer.RenderEndTag()
            Next
            writer.RenderEndTag()
        End Sub

        Private Sub RenderLink(ByVal writer As HtmlTextWriter, ByVal argument As String, ByVal text As String, ByVal cssClass As String)
            writer.AddAttribute("class", cssClass)
            writer.AddAttribute("href", Page.ClientScript.GetPostBackClientHyperlink(Me, argument))
            writer.RenderBeginTag("a")
            writer.WriteEncodedText(If(text, ""))
            writer.RenderEndTag()
            writer.Write(" ")
        End Sub

#End Region

    End Class

End Namespace
