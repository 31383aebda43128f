Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' Drives the pages as a browser does: keeps the session's cookies, and posts a page's form back
''' with all its fields (hidden, text, checked boxes, selected options) and the control clicked or
''' changed, under the control's rendered name. Redirects are not followed: Location keeps them.
''' </summary>
Public Class Browser
    Public ReadOnly Cookies As New CookieContainer
    Private ReadOnly Client As HttpClient
    Private ReadOnly BaseUrl As String
    Public Property Html As String = ""
    Public Property Status As HttpStatusCode
    Public Property Location As String
    Private PageUrl As String

    Public Sub New(ByVal baseUrl As String)
        Me.BaseUrl = baseUrl
        Client = New HttpClient(New HttpClientHandler With {.CookieContainer = Cookies, .AllowAutoRedirect = False}) With {.Timeout = TimeSpan.FromSeconds(120)}
    End Sub

    Public Function Open(ByVal url As String) As String
        PageUrl = url
        Return Answer(Client.GetAsync(BaseUrl & url).Result)
    End Function

    ''' <summary>Opens the page a redirect points to.</summary>
    Public Function Follow() As String
        Return Open(Regex.Replace(Location, "^(https?://[^/]+)?/", ""))
    End Function

    Private Function Answer(ByVal response As HttpResponseMessage) As String
        Status = response.StatusCode
        Location = If(response.Headers.Location Is Nothing, Nothing, WebUtility.UrlDecode(response.Headers.Location.ToString))
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    ''' <summary>The rendered name of a control, found by its ID.</summary>
    Public Function FieldName(ByVal id As String) As String
        Dim m As Match = Regex.Match(Html, "name=""((?:[\w]+\$)*" & id & ")""")
        If Not m.Success Then Throw New ArgumentException("no control " & id & " on " & PageUrl)
        Return m.Groups(1).Value
    End Function

    ''' <summary>The form's fields as the browser would post them, before any change.</summary>
    Private Function FormFields() As List(Of KeyValuePair(Of String, String))
        Dim fields As New List(Of KeyValuePair(Of String, String))
        Dim form As String = Regex.Replace(Html, "<select\b.*?</select>|<textarea\b.*?</textarea>", "", RegexOptions.Singleline)
        For Each m As Match In Regex.Matches(form, "<input\b[^>]*>")
            Dim a As Dictionary(Of String, String) = Attributes(m.Value)
            If Not a.ContainsKey("name") Then Continue For
            Dim type As String = If(a.ContainsKey("type"), a("type"), "text")
            If type = "submit" OrElse type = "image" OrElse type = "file" OrElse type = "button" Then Continue For
            If (type = "checkbox" OrElse type = "radio") AndAlso Not a.ContainsKey("checked") Then Continue For
            If a.ContainsKey("disabled") Then Continue For
            fields.Add(New KeyValuePair(Of String, String)(a("name"), If(a.ContainsKey("value"), a("value"), If(type = "checkbox", "on", ""))))
        Next
        For Each m As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim a As Dictionary(Of String, String) = Attributes(m.Groups(1).Value)
            Dim options As MatchCollection = Regex.Matches(m.Groups(2).Value, "<option\b([^>]*)>")
            If options.Count = 0 OrElse a.ContainsKey("disabled") Then Continue For
            Dim chosen As Dictionary(Of String, String) = Attributes(options(0).Groups(1).Value)
            For Each o As Match In options
                If o.Value.Contains("selected=") Then chosen = Attributes(o.Groups(1).Value)
            Next
            fields.Add(New KeyValuePair(Of String, String)(a("name"), chosen("value")))
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea\b([^>]*)>(.*?)</textarea>", RegexOptions.Singleline)
            fields.Add(New KeyValuePair(Of String, String)(Attributes(m.Groups(1).Value)("name"), WebUtility.HtmlDecode(m.Groups(2).Value).TrimStart(ControlChars.Lf, ControlChars.Cr)))
        Next
        Return fields
    End Function

    Private Shared Function Attributes(ByVal tag As String) As Dictionary(Of String, String)
        Dim a As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(tag, "([\w:-]+)=""([^""]*)""")
            a(m.Groups(1).Value.ToLowerInvariant) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        Return a
    End Function

    ''' <summary>
    ''' Posts the form back as a click on the control (a button, or an image button) with the
    ''' fields given as {ID, value} pairs changed first; a value of Nothing leaves a box unchecked.
    ''' </summary>
    Public Function Click(ByVal id As String, ByVal ParamArray changes As String()()) As String
        Dim name As String = FieldName(id)
        Dim extra As New List(Of KeyValuePair(Of String, String))
        If Regex.IsMatch(Html, "type=""image""[^>]*name=""" & Regex.Escape(name) & """|name=""" & Regex.Escape(name) & """[^>]*type=""image""") Then
            extra.Add(New KeyValuePair(Of String, String)(name & ".x", "1"))
            extra.Add(New KeyValuePair(Of String, String)(name & ".y", "1"))
        Else
            extra.Add(New KeyValuePair(Of String, String)(name, Attributes(Regex.Match(Html, "<input\b[^>]*name=""" & Regex.Escape(name) & """[^>]*>").Value)("value")))
        End If
        Return Post(extra, Nothing, changes)
    End Function

    ''' <summary>Posts the form back as a change of a list or box with AutoPostBack.</summary>
    Public Function Change(ByVal id As String, ByVal value As String, ByVal ParamArray changes As String()()) As String
        Dim all As New List(Of String())(changes)
        all.Add({id, value})
        Dim target As New List(Of KeyValuePair(Of String, String)) From {New KeyValuePair(Of String, String)("__EVENTTARGET", FieldName(id))}
        Return Post(target, Nothing, all.ToArray)
    End Function

    ''' <summary>Posts the form back as a click on an upload button, with one file in a FileUpload.</summary>
    Public Function Upload(ByVal button As String, ByVal fileControl As String, ByVal fileName As String, ByVal contentType As String, ByVal data As Byte(), ByVal ParamArray changes As String()()) As String
        Dim extra As New List(Of KeyValuePair(Of String, String)) From {New KeyValuePair(Of String, String)(FieldName(button), "upload")}
        Dim file As New ByteArrayContent(data)
        file.Headers.ContentType = New Headers.MediaTypeHeaderValue(contentType)
        Return Post(extra, Tuple.Create(FieldName(fileControl), fileName, file), changes)
    End Function

    Private Function Post(ByVal extra As List(Of KeyValuePair(Of String, String)), ByVal file As Tuple(Of String, String, ByteArrayContent), ByVal ParamArray changes As String()()) As String
        Dim fields As List(Of KeyValuePair(Of String, String)) = FormFields()
        For Each change As String() In changes
            Dim name As String = FieldName(change(0))
            fields.RemoveAll(Function(f) f.Key = name)
            If change(1) IsNot Nothing Then fields.Add(New KeyValuePair(Of String, String)(name, change(1)))
        Next
        For Each f As KeyValuePair(Of String, String) In extra
            fields.RemoveAll(Function(x) x.Key = f.Key)
        Next
        fields.AddRange(extra)
        Dim action As String = WebUtility.HtmlDecode(Regex.Match(Html, "<form\b[^>]*action=""([^""]*)""").Groups(1).Value)
        PageUrl = action.TrimStart("."c, "/"c)
        Dim content As HttpContent
        If file Is Nothing Then
            content = New FormUrlEncodedContent(fields)
        Else
            Dim multi As New MultipartFormDataContent
            For Each f As KeyValuePair(Of String, String) In fields
                multi.Add(New StringContent(f.Value), f.Key)
            Next
            multi.Add(file.Item3, file.Item1, file.Item2)
            content = multi
        End If
        Return Answer(Client.PostAsync(BaseUrl & PageUrl, content).Result)
    End Function

    ''' <summary>The text of a control's element by its ID (a label's text, say), tags removed.</summary>
    Public Function Text(ByVal id As String) As String
        Dim m As Match = Regex.Match(Html, "<(\w+)[^>]*\bid=""(?:\w+_)*" & id & """[^>]*>(.*?)</\1>", RegexOptions.Singleline)
        Return WebUtility.HtmlDecode(Regex.Replace(m.Groups(2).Value, "<[^>]+>", " ")).Trim()
    End Function

    ''' <summary>A text box's value, or a list's selected value, by its ID.</summary>
    Public Function Value(ByVal id As String) As String
        Dim name As String = FieldName(id)
        For Each f As KeyValuePair(Of String, String) In FormFields()
            If f.Key = name Then Return f.Value
        Next
        Return Nothing
    End Function
End Class
