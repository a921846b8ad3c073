Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

''' <summary>
''' Drives the page over HTTP as a browser posts it: keeps the session cookie, reads the form's
''' fields (view state, hidden fields, inputs, selects) from each response and posts them back with
''' the user's changes and the control that was clicked.
''' </summary>
Public Class PageClient
    ''' <summary>
    ''' Shared by every client and read once: the DIET_URL environment variable when it is set,
    ''' otherwise the loopback address on port 8080. Each Get path and each Post goes to this base.
    ''' </summary>
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("DIET_URL"), "http://127.0.0.1:8080")
    ''' <summary>
    ''' Each client gets its own handler and cookie container, so the session cookie set by its
    ''' first Get is sent back on later posts from the same client. Two clients never share a
    ''' session.
    ''' </summary>
    Private ReadOnly _http As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    ''' <summary>
    ''' Set only by Get. Post sends the form back to this same address, so a client must Get before
    ''' it Posts.
    ''' </summary>
    Public Url As String
    ''' <summary>
    ''' Body of the latest response. FormFields, Name, Value and Messages all parse it, so they see
    ''' only the page the last request returned.
    ''' </summary>
    Public Html As String
    Public StatusCode As HttpStatusCode

    ''' <summary>
    ''' Blocks on the request through .Result and returns Me, so calls chain, as in New
    ''' PageClient().Get(path).Html.
    ''' </summary>
    Public Function [Get](pathAndQuery As String) As PageClient
        Url = BaseUrl & pathAndQuery
        Return Take(_http.GetAsync(Url).Result)
    End Function

    ''' <summary>Posts the form back. A name ending in ".x" clicks an image button; Mono takes the click only with a value.</summary>
    Public Function Post(clicked As String, Optional changes As Dictionary(Of String, String) = Nothing, Optional clickedValue As String = "") As PageClient
        ' Starts from the fields the last response rendered, so view state and every untouched
        ' input go back exactly as the server sent them.
        Dim fields As List(Of KeyValuePair(Of String, String)) = FormFields()
        If changes IsNot Nothing Then
            For Each change In changes
                ' A change replaces every field of that name instead of adding a second one. A
                ' Nothing value only removes the field, which is how an unticked checkbox is
                ' posted: {"chk_Restart", Nothing} drops chk_Restart.
                fields.RemoveAll(Function(f) f.Key = change.Key)
                If change.Value IsNot Nothing Then fields.Add(New KeyValuePair(Of String, String)(change.Key, change.Value))
            Next
        End If
        fields.Add(New KeyValuePair(Of String, String)(clicked, clickedValue))
        ' For "btn.x" this also adds "btn.y"="1", so the pair of click coordinates is complete.
        If clicked.EndsWith(".x") Then fields.Add(New KeyValuePair(Of String, String)(clicked.Substring(0, clicked.Length - 2) & ".y", "1"))
        ' FormUrlEncodedContent keeps the list order and allows repeated keys. Take then replaces
        ' Html and StatusCode.
        Return Take(_http.PostAsync(Url, New FormUrlEncodedContent(fields)).Result)
    End Function

    ''' <summary>Posts back through __doPostBack, as a control with AutoPostBack does.</summary>
    Public Function PostBackEvent(target As String, Optional changes As Dictionary(Of String, String) = Nothing) As PageClient
        ' When the caller passes a dictionary, the event fields are written into that same
        ' dictionary.
        If changes Is Nothing Then changes = New Dictionary(Of String, String)
        changes("__EVENTTARGET") = target
        changes("__EVENTARGUMENT") = ""
        ' Post always adds a clicked field, so "__dummy" goes along with an empty value beside the
        ' event fields.
        Return Post("__dummy", changes)
    End Function

    ''' <summary>The full name of the first field whose name ends with the given part.</summary>
    Public Function Name(ending As String) As String
        ' Finds the first name="..." in the raw markup whose value ends with the part. The part is
        ' escaped, so "$" or "." match literally. For example, "txt_qty" finds
        ' "grid$ctl01$txt_qty".
        Dim m As Match = Regex.Match(Html, "name=""([^""]*" & Regex.Escape(ending) & ")""")
        ' The test fails here, with the part in the message, rather than getting back an empty
        ' name.
        Assert.True(m.Success, "no field named ..." & ending)
        Return m.Groups(1).Value
    End Function

    ''' <summary>The texts of the messages the response shows: ShowError('Kind','Text') in the scripts the server registered.</summary>
    Public Function Messages() As String()
        ' Joins the bodies of every //<![CDATA[ ... //]]> block. Singleline lets them span lines,
        ' and the lazy .*? stops each at its own end marker, so markup between blocks is left out.
        Dim registered As String = String.Concat(Regex.Matches(Html, "//<!\[CDATA\[(.*?)//\]\]>", RegexOptions.Singleline).Cast(Of Match)().Select(Function(m) m.Groups(1).Value))
        ' Captures only the second argument, in the order the calls appear. The result is an empty
        ' array when there are none.
        Return Regex.Matches(registered, "ShowError\('\w+','([^']*)'\)").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    Public Function Value(fieldName As String) As String
        ' Returns Nothing when the field is absent, disabled, an unchecked box, or a select
        ' without options.
        Return FormFields().Where(Function(f) f.Key = fieldName).Select(Function(f) f.Value).FirstOrDefault()
    End Function

    Public Function FormFields() As List(Of KeyValuePair(Of String, String))
        Dim fields As New List(Of KeyValuePair(Of String, String))
        ' One alternation. Groups 1 and 2 catch an input tag and its attributes. Groups 3 to 5
        ' catch a select or textarea, its attributes and its inner markup up to the matching
        ' closing tag, through the backreference \3.
        For Each m As Match In Regex.Matches(Html, "<(input)\b([^>]*)>|<(select|textarea)\b([^>]*)>(.*?)</\3>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            ' Only one branch matched, so joining groups 2 and 4 gives that tag's attributes.
            Dim attributes As String = m.Groups(2).Value & m.Groups(4).Value
            Dim fieldName As String = Attribute(attributes, "name")
            ' Attribute returns "" for a bare attribute and Nothing only when it is absent. Any
            ' disabled attribute therefore drops the field, whatever its value.
            If fieldName Is Nothing OrElse Attribute(attributes, "disabled") IsNot Nothing Then Continue For
            Select Case (m.Groups(1).Value & m.Groups(3).Value).ToLower()
                Case "input"
                    ' A missing type counts as text.
                    Dim type As String = If(Attribute(attributes, "type"), "text").ToLower()
                    ' Buttons are never sent with the rest of the form. Post adds the single
                    ' clicked one.
                    If type = "submit" OrElse type = "button" OrElse type = "image" OrElse type = "reset" Then Continue For
                    If (type = "checkbox" OrElse type = "radio") AndAlso Attribute(attributes, "checked") Is Nothing Then Continue For
                    ' A checked box without a value posts "on". Any other input without a value
                    ' posts "".
                    fields.Add(New KeyValuePair(Of String, String)(fieldName, If(Attribute(attributes, "value"), If(type = "checkbox" OrElse type = "radio", "on", ""))))
                Case "select"
                    Dim options As MatchCollection = Regex.Matches(m.Groups(5).Value, "<option\b([^>]*)>", RegexOptions.IgnoreCase)
                    Dim chosen As Match = options.Cast(Of Match)().FirstOrDefault(Function(o) Attribute(o.Groups(1).Value, "selected") IsNot Nothing)
                    ' With no option marked selected, the first option is taken.
                    If chosen Is Nothing Then chosen = options.Cast(Of Match)().FirstOrDefault()
                    If chosen IsNot Nothing Then fields.Add(New KeyValuePair(Of String, String)(fieldName, Attribute(chosen.Groups(1).Value, "value")))
                Case "textarea"
                    ' The content is HTML-decoded, so "&amp;" posts as "&".
                    fields.Add(New KeyValuePair(Of String, String)(fieldName, WebUtility.HtmlDecode(m.Groups(5).Value)))
            End Select
        Next
        Return fields
    End Function

    Private Shared Function Attribute(attributes As String, attributeName As String) As String
        ' The name must start the string or follow whitespace, and be followed by whitespace, "/"
        ' or the end, so "name" does not match "data-name". The value may be double-quoted,
        ' single-quoted or bare.
        Dim m As Match = Regex.Match(attributes, "(?:^|\s)" & attributeName & "(?:\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s>]+)))?(?=\s|/|$)", RegexOptions.IgnoreCase)
        If Not m.Success Then Return Nothing
        ' At most one group holds text. An attribute present without "=" gives "".
        Return WebUtility.HtmlDecode(m.Groups(1).Value & m.Groups(2).Value & m.Groups(3).Value)
    End Function

    Private Function Take(response As HttpResponseMessage) As PageClient
        ' The status is recorded, not checked, so callers can assert on error codes.
        StatusCode = response.StatusCode
        Html = response.Content.ReadAsStringAsync().Result
        Return Me
    End Function
End Class
