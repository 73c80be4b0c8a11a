''' <summary>
''' Drives the running site (http://127.0.0.1:$SITE_PORT, 8080 by default) as a browser does: it
''' keeps the session cookie and posts the whole form back, view state and event validation
''' included, with the clicked button.
''' </summary>
Public Class Browser

    Private Shared ReadOnly Site As New Uri("http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("SITE_PORT"), "8080") & "/IP/")
    Private ReadOnly _client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Private _address As Uri

    Public Property Html As String

    Public Function Open(ByVal page As String) As String
        _address = New Uri(Site, page)
        Dim response As HttpResponseMessage = _client.GetAsync(_address).Result
        _address = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    Private Shared Function Attr(ByVal tag As String, ByVal name As String) As String
        Dim m As Match = Regex.Match(tag, "\b" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function

    ''' <summary>The value of the input, the selected option of the select, or the text of the textarea with that id.</summary>
    Public Function Value(ByVal id As String) As String
        Return Fields(True).Item(id)
    End Function

    ''' <summary>The element's opening tag.</summary>
    Public Function Tag(ByVal id As String) As String
        Return Regex.Match(Html, "<[a-z]+\b[^>]*\bid=""" & id & """[^>]*>").Value
    End Function

    Public Function Disabled(ByVal id As String) As Boolean
        Return Attr(Tag(id), "disabled") IsNot Nothing
    End Function

    Private Function Fields(ByVal all As Boolean) As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim type As String = If(Attr(m.Value, "type"), "text").ToLower()
            If Attr(m.Value, "name") Is Nothing OrElse (Not all AndAlso (Attr(m.Value, "disabled") IsNot Nothing OrElse
                type = "submit" OrElse type = "button" OrElse (type = "checkbox" AndAlso Attr(m.Value, "checked") Is Nothing))) Then Continue For
            form(Attr(m.Value, "name")) = If(Attr(m.Value, "value"), If(type = "checkbox", "on", ""))
        Next
        For Each m As Match In Regex.Matches(Html, "(<select\b[^>]*>)(.*?)</select>", RegexOptions.Singleline)
            If Not all AndAlso Attr(m.Groups(1).Value, "disabled") IsNot Nothing Then Continue For
            Dim options As MatchCollection = Regex.Matches(m.Groups(2).Value, "<option\b[^>]*>")
            Dim chosen As Match = options.Cast(Of Match).FirstOrDefault(Function(o) o.Value.Contains("selected=""selected"""))
            If chosen Is Nothing AndAlso options.Count > 0 Then chosen = options(0)
            form(Attr(m.Groups(1).Value, "name")) = If(chosen Is Nothing, "", Attr(chosen.Value, "value"))
        Next
        For Each m As Match In Regex.Matches(Html, "(<textarea\b[^>]*>)(.*?)</textarea>", RegexOptions.Singleline)
            form(Attr(m.Groups(1).Value, "name")) = WebUtility.HtmlDecode(m.Groups(2).Value.TrimStart(ChrW(13), ChrW(10)))
        Next
        Return form
    End Function

    ''' <summary>Posts the form back with the named button clicked and the given fields changed, as "name", "value", ...</summary>
    Public Function Click(ByVal button As String, ByVal ParamArray changes() As String) As String
        Dim form As Dictionary(Of String, String) = Fields(False)
        form(button) = Attr(Tag(button), "value")
        For i As Integer = 0 To changes.Length - 1 Step 2
            form(changes(i)) = changes(i + 1)
        Next
        Dim target As New Uri(_address, Attr(Regex.Match(Html, "<form\b[^>]*>").Value, "action"))
        Dim response As HttpResponseMessage = _client.PostAsync(target, New FormUrlEncodedContent(form)).Result
        _address = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function

End Class
