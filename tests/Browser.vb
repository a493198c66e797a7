''' <summary>
''' Uses the running site as a browser does: opens a page, then posts its form back with the fields that a
''' browser sends (hidden fields, text, ticked boxes, chosen options) and the session cookie.
''' </summary>
Public Class Browser
    Private Shared ReadOnly Root As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    Private _cookies As New CookieContainer()
    Private _url As String

    Public Property Html As String

    Public Sub New(ByVal path As String)
        _url = Root & path
        Html = Send(Nothing)
    End Sub

    ''' <summary>Posts the form back; changes are name/value pairs, and a value of Nothing leaves the field out.</summary>
    Public Sub PostBack(ByVal ParamArray changes As String())
        Dim fields As Dictionary(Of String, String) = FormFields()
        For i As Integer = 0 To changes.Length - 1 Step 2
            If changes(i + 1) Is Nothing Then fields.Remove(changes(i)) Else fields(changes(i)) = changes(i + 1)
        Next
        Html = Send(String.Join("&", fields.Select(Function(f) WebUtility.UrlEncode(f.Key) & "=" & WebUtility.UrlEncode(f.Value))))
    End Sub

    ''' <summary>Posts the form back as __doPostBack(target, argument) does.</summary>
    Public Sub Raise(ByVal target As String, ByVal argument As String)
        PostBack("__EVENTTARGET", target, "__EVENTARGUMENT", argument)
    End Sub

    ''' <summary>Drops the session cookie, as a session that has expired does.</summary>
    Public Sub EndSession()
        _cookies = New CookieContainer()
    End Sub

    ''' <summary>The inner HTML of the span with the given id, such as a label's.</summary>
    Public Function Inner(ByVal id As String) As String
        Dim found As Match = Regex.Match(Html, "<span id=""" & Regex.Escape(id) & """[^>]*>(.*?)</span>", RegexOptions.Singleline)
        Assert.True(found.Success, "no element " & id)
        Return found.Groups(1).Value
    End Function

    ''' <summary>The index path of the first node shown with the given text, as its postbacks name it.</summary>
    Public Function NodePath(ByVal text As String) As String
        Dim found As Match = Regex.Match(Html, "Click:([\d_]+)&#39;\)"">" & Regex.Escape(text) & "</a>")
        Assert.True(found.Success, text & " is not shown")
        Return found.Groups(1).Value
    End Function

    Private Function FormFields() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(Html, "<input\b([^>]*)>")
            Dim attributes As New Dictionary(Of String, String)
            For Each attribute As Match In Regex.Matches(input.Groups(1).Value, "([\w-]+)=""([^""]*)""")
                attributes(attribute.Groups(1).Value) = WebUtility.HtmlDecode(attribute.Groups(2).Value)
            Next
            Dim type As String = If(attributes.ContainsKey("type"), attributes("type"), "text")
            If Not attributes.ContainsKey("name") OrElse type = "submit" OrElse type = "button" Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not attributes.ContainsKey("checked") Then Continue For
            fields(attributes("name")) = If(attributes.ContainsKey("value"), attributes("value"), "on")
        Next
        For Each list As Match In Regex.Matches(Html, "<select name=""([^""]*)""[^>]*>(?:(?!</select>).)*?<option selected=""selected"" value=""([^""]*)""", RegexOptions.Singleline)
            fields(list.Groups(1).Value) = WebUtility.HtmlDecode(list.Groups(2).Value)
        Next
        Return fields
    End Function

    Private Function Send(ByVal body As String) As String
        Dim request As HttpWebRequest = CType(WebRequest.Create(_url), HttpWebRequest)
        request.CookieContainer = _cookies
        request.UserAgent = "Mozilla/5.0 (X11; Linux x86_64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/120.0 Safari/537.36"
        If body IsNot Nothing Then
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            Using writer As New IO.StreamWriter(request.GetRequestStream())
                writer.Write(body)
            End Using
        End If
        Using response As WebResponse = request.GetResponse(), reader As New IO.StreamReader(response.GetResponseStream())
            Return reader.ReadToEnd()
        End Using
    End Function
End Class
