''' <summary>
''' Uses the started page as a browser does: Basic credentials, the session cookie, and the form's
''' fields posted back to its action.
''' </summary>
Public Class Browser
    ''' <summary>
    ''' The page's address. The constructor's query is resolved against it, so "?Ignore=Surname"
    ''' keeps this path and only adds the query, while an empty query leaves the address unchanged.
    ''' </summary>
    Private Shared ReadOnly PageUrl As New Uri("http://127.0.0.1:8080/admin/securitygroups/testad.aspx")
    Private ReadOnly client As HttpClient
    Public Response As HttpResponseMessage
    Public Html As String

    Public Sub New(userName As String, password As String, Optional query As String = "")
        ' Redirects are not followed, so tests can read the 302 status and its Location header
        ' themselves. The cookie container keeps the session cookie for every later postback on
        ' this client.
        client = New HttpClient(New HttpClientHandler() With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()})
        ' Set once as a default header, so every GET and POST sends the user name and password,
        ' joined by a colon and base64-encoded.
        client.DefaultRequestHeaders.Authorization = New Headers.AuthenticationHeaderValue("Basic", Convert.ToBase64String(Encoding.ASCII.GetBytes(userName & ":" & password)))
        Receive(client.GetAsync(New Uri(PageUrl, query)).Result)
    End Sub

    ''' <summary>
    ''' Every later property and the next PostBack read only the state set here. After a redirect,
    ''' Html holds the redirect's body rather than a form.
    ''' </summary>
    Private Sub Receive(message As HttpResponseMessage)
        Response = message
        Html = message.Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>Posts the form back with its text boxes, hidden fields and the selected domain, these
    ''' name and value pairs changed.</summary>
    Public Function PostBack(ParamArray changes As String()) As Browser
        Dim fields As New Dictionary(Of String, String)
        ' Only tags whose type attribute comes first and is hidden or text are collected. A
        ' repeated name keeps its last value.
        For Each input As Match In Regex.Matches(Html, "<input type=""(?:hidden|text)""[^>]*>")
            fields(Regex.Match(input.Value, "name=""([^""]*)""").Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        ' The domain list is a select, not an input, so its value is read separately from the
        ' first option marked selected.
        fields("ADDomainComboBox") = Regex.Match(Html, "<option value=""([^""]*)"" selected").Groups(1).Value
        ' The changes are name and value pairs and must have an even count. They are applied last,
        ' so they override collected fields; for example, Search replaces the typed group name.
        For index As Integer = 0 To changes.Length - 1 Step 2
            fields(changes(index)) = changes(index + 1)
        Next
        Dim action As String = WebUtility.HtmlDecode(Regex.Match(Html, "<form [^>]*action=""([^""]*)""").Groups(1).Value)
        ' The action is decoded and then resolved against the last request's address. A relative
        ' action therefore stays in the page's folder, and an encoded ampersand becomes a real
        ' one.
        Receive(client.PostAsync(New Uri(Response.RequestMessage.RequestUri, action), New FormUrlEncodedContent(fields)).Result)
        Return Me
    End Function

    Public Function Search(groupName As String) As Browser
        ' An image button counts as clicked when both its .x and .y fields are posted.
        Return PostBack("SecurityGroupName", groupName, "SearchButton.x", "8", "SearchButton.y", "8")
    End Function

    ''' <summary>Clicks the group in the list, as its item's postback does.</summary>
    Public Function Pick(groupName As String) As Browser
        ' Each list item's onclick passes the list id and the item's index, with quotes encoded as
        ' &#39;. The index is taken from the item whose text equals groupName, and it is empty if
        ' none matches.
        Dim index As String = Regex.Match(Html, "&#39;SecurityGroupListBox&#39;,&#39;(\d+)&#39;\)""><img [^>]*> " & groupName & "</div>").Groups(1).Value
        Return PostBack("__EVENTTARGET", "SecurityGroupListBox", "__EVENTARGUMENT", index)
    End Function

    Public Function Click(linkID As String) As Browser
        ' Posting a control's id as the event target raises that control's server event, as a
        ' link's postback does.
        Return PostBack("__EVENTTARGET", linkID)
    End Function

    Public Function ChangeDomain(netBIOSName As String) As Browser
        ' Both the event target and the new value are set, so the server sees a selection change
        ' raised by the domain list.
        Return PostBack("__EVENTTARGET", "ADDomainComboBox", "ADDomainComboBox", netBIOSName)
    End Function

    ''' <summary>The groups in the list, in the order shown.</summary>
    Public ReadOnly Property Groups As String()
        Get
            ' Each item is an image, a space and the name before the closing div. Any other markup
            ' of that shape would be counted too.
            Return Regex.Matches(Html, "<img [^>]*> ([^<]*)</div>").Select(Function(item) item.Groups(1).Value).ToArray()
        End Get
    End Property

    Public ReadOnly Property Details As String
        Get
            ' Singleline lets the lazy match cross line breaks and stop at the first closing span.
            ' The result is empty if the label is absent.
            Return Regex.Match(Html, "<span id=""DebugLabel""[^>]*>(.*?)</span>", RegexOptions.Singleline).Groups(1).Value
        End Get
    End Property

    Public ReadOnly Property Status As String
        Get
            ' The whole span is returned with its style, so tests can check the colour as well as
            ' the text.
            Return Regex.Match(Html, "<span id=""StatusLabel""[^>]*>.*?</span>").Value
        End Get
    End Property
End Class
