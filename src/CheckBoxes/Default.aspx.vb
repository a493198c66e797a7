Option Strict

Imports Telerik.WebControls
Imports System.Web.UI.WebControls

Namespace CheckBoxes

	Public Class DefaultVB
		Inherits QuickStart.XhtmlPage


		#Region "User declarations"

		#End Region

		Protected RadTree1 As RadTreeView
		Protected WithEvents RadTree2 As RadTreeView
		Protected Button1 As Button
		Protected nodesClientside As Label
		Protected nodesServerside As Label
		Protected WithEvents Button2 As Button

		''' <summary>
		''' Builds one entry per checked node of RadTree1, each the node's full path followed by a
		''' line break, and shows them in nodesClientside; with no checked nodes the label is
		''' emptied.
		''' </summary>
		Protected Sub ShowCheckedNodes(ByVal sender As Object, ByVal e As EventArgs)

			Dim s As String = String.Empty

			For Each node As RadTreeNode In RadTree1.CheckedNodes
				s &= node.FullPath & "<br/>"
			Next

			nodesClientside.Text = s

		End Sub
		''' <summary>
		''' Same as ShowCheckedNodes but for RadTree2 on Button2 clicks, writing to nodesServerside
		''' and so replacing any message the NodeCheck handler put there.
		''' </summary>
		Protected Sub ShowCheckedNodesTree2(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click

			Dim s As String = String.Empty

			For Each node As RadTreeNode In RadTree2.CheckedNodes
				s &= node.FullPath & "<br/>"
			Next

			nodesServerside.Text = s

		End Sub
		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		End Sub
		Protected Overrides Sub OnInit(ByVal e As EventArgs)
			InitializeComponent()
			MyBase.OnInit(e)
		End Sub
		Private Sub InitializeComponent()
		End Sub

		''' <summary>
		''' Walks the subtree depth first and sets every descendant's Checked to IsChecked; the node
		''' passed in is left as it is, and the Count check keeps recursion off leaves.
		''' </summary>
		Private Sub UpdateTreeNodes(ByVal node As RadTreeNode, ByVal IsChecked As Boolean)

			For i As Integer = 0 To node.Nodes.Count - 1
				If IsChecked Then
					node.Nodes(i).Checked = True
				Else
					node.Nodes(i).Checked = False
				End If
				If node.Nodes(i).Nodes.Count > 0 Then
					UpdateTreeNodes(node.Nodes(i), IsChecked)
				End If
			Next

		End Sub
		Private Sub RadTree2_NodeCheck(ByVal o As Object, ByVal e As RadTreeNodeEventArgs) Handles RadTree2.NodeCheck

			Dim currentNode As RadTreeNode = e.NodeChecked
			nodesServerside.Text = "You have just clicked the checkbox for node <b>" & currentNode.Text & "</b> - current status: <b>" & currentNode.Checked.ToString() & "</b>"
			' Cascades the clicked node's new state down its subtree, so checking a parent checks
			' all its children and grandchildren, and unchecking clears them.
			UpdateTreeNodes(currentNode, currentNode.Checked)

		End Sub

	End Class

End Namespace
