' Drives the site that ./test.sh starts (./start.sh) over HTTP. Each test changes the seeded
' database, then opens the page on a new session.
Public Class OutageNotificationTests
    Implements IDisposable

    Private Const PageUrl As String = "http://127.0.0.1:8080/admin/backups/outagenotification.aspx"
    ''' <summary>
    ''' Root is four folders above the test assembly's directory, where the site's src and mail
    ''' folders are found.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    Private Shared ReadOnly Database As String = Path.Combine(Root, "src", "App_Data", "outagenotification.db")
    ''' <summary>
    ''' The site drops each sent message as a file here, and Send empties the folder first so that a
    ''' test only sees its own mail.
    ''' </summary>
    Private Shared ReadOnly MailDir As String = Path.Combine(Root, "mail", "new")

    ''' <summary>
    ''' The cookie container keeps one session between the page load and the post, and redirects are
    ''' not followed, so the redirect tests can see the 302 response and its Location.
    ''' </summary>
    Private ReadOnly Client As New HttpClient(New HttpClientHandler() With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = False})

    ''' <summary>
    ''' Seed relies on this running a whole script of statements; the scalar returned is the first
    ''' column of the first row, and SQLite's COUNT comes back as a Long, hence 1L below.
    ''' </summary>
    Private Shared Function Execute(sql As String) As Object
        Using connection As New SqliteConnection("Data Source=" & Database), command As New SqliteCommand(sql, connection)
            connection.Open()
            Return command.ExecuteScalar()
        End Using
    End Function

    Private Shared Sub Seed(change As String)
        ' The change is appended after the schema script, so it always applies to freshly seeded
        ' data.
        Execute(File.ReadAllText(Path.Combine(Root, "src", "App_Data", "schema.sql")) & change)
    End Sub

    ' Seeds the database again, applies the change and opens the page.
    Private Function Open(change As String) As HttpResponseMessage
        Seed(change)
        Return Client.GetAsync(PageUrl).Result
    End Function

    ' Opens the page, applies the second change, then posts it back with Send as the event target and the editor holding the given HTML.
    Private Function Send(editorHtml As String, Optional change As String = "", Optional changeAfterOpening As String = "") As String
        For Each message In Directory.GetFiles(MailDir)
            File.Delete(message)
        Next
        Dim page As String = Open(change).Content.ReadAsStringAsync().Result
        Dim fields As New Dictionary(Of String, String)
        ' Picks the page's hidden inputs whose attributes come in name, id, value order, which
        ' covers the editor's field as the stub renders it; values are HTML-decoded because they
        ' were attribute-encoded.
        For Each field As Match In Regex.Matches(page, "<input type=""hidden"" name=""([^""]+)"" id=""[^""]*"" value=""([^""]*)""")
            fields(field.Groups(1).Value) = WebUtility.HtmlDecode(field.Groups(2).Value)
        Next
        ' This runs between the load and the post, so the session already loaded on the load is
        ' kept, while checks that query the database each time, such as the role check, see the
        ' change.
        If changeAfterOpening <> "" Then Execute(changeAfterOpening)
        ' Setting the event target to SendButton does what the link's __doPostBack call would.
        fields("__EVENTTARGET") = "SendButton"
        ' The HTML is URI-escaped the way the editor's script fills the field, since the stub
        ' editor unescapes it on postback; the form encoding then wraps it once more.
        fields("RadEditor1") = Uri.EscapeDataString(editorHtml)
        Return Client.PostAsync(PageUrl, New FormUrlEncodedContent(fields)).Result.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub OpensWithTheTemplateFilledIn()
        Dim response = Open("")
        Dim page As String = response.Content.ReadAsStringAsync().Result
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Contains("<style type=""text/css"">", page)
        ' The expected text comes from the seeded template and settings, with the site's address
        ' and version filled in.
        Assert.Contains("The site at <a href='http://127.0.0.1:8080/'>http://127.0.0.1:8080/</a> (version 9.1 (Build 9100)) will be unavailable", page)
        Assert.Contains("<a id=""SendButton"" class=""stLink2"" href=""javascript:__doPostBack", page)
        Assert.DoesNotContain("alert(", page)
    End Sub

    <Theory>
    <InlineData("UPDATE UserAccounts SET Enabled = 0 WHERE UserID = 1;", "/error/recordnotfound.aspx")>
    <InlineData("DELETE FROM SecurityAdminRoles;", "/error/nonsecurityadmin.aspx")>
    <InlineData("DELETE FROM EmailTemplates;", "/error/recordnotfound.aspx")>
    Public Sub RedirectsToTheErrorPage(change As String, errorPage As String)
        Dim response = Open(change)
        ' Found is the 302 status; it can be checked because the client does not follow redirects.
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.EndsWith(errorPage, response.Headers.Location.ToString())
    End Sub

    <Theory>
    <InlineData("UPDATE UserAccounts SET EmailAddress = '' WHERE UserID = 1;", "must have an email address associated with it")>
    <InlineData("UPDATE EmailTemplates SET Enabled = 0;", "The Email Template for this feature is currently disabled")>
    <InlineData("UPDATE SystemSettings SET SettingValue = 'True' WHERE SettingName = 'PassiveNode';", Nothing)>
    Public Sub DisablesSend(change As String, alert As String)
        Dim page As String = Open(change).Content.ReadAsStringAsync().Result
        ' A disabled button is detected by its class ending in stLink2_Disabled, whatever other
        ' classes come before it.
        Assert.Matches("<a id=""SendButton"" class=""[^""]*stLink2_Disabled""[^>]*>Send</a>", page)
        If alert Is Nothing Then
            Assert.DoesNotContain("alert(", page)
        Else
            Assert.Matches("alert\(""[^""]*" & alert, page)
        End If
    End Sub

    <Fact>
    Public Sub SendsTheEditedNotificationToEveryEnabledUser()
        Assert.Contains("EmailSent();", Send("<p>Back at <b>noon</b></p>"))

        Dim mail As String = File.ReadAllText(Directory.GetFiles(MailDir).Single())
        Assert.Contains("From: ""Alice Admin"" <alice.admin@example.com>", mail)
        Assert.Contains("To: alice.admin@example.com" & vbLf, mail)
        Assert.Contains("Subject: Planned outage", mail)
        Assert.DoesNotContain("Bcc:", mail)
        ' The recipient list is split on commas, trimmed, deduplicated and sorted, so neither
        ' order nor duplicates such as the sender appearing twice affect the comparison.
        Dim recipients = Regex.Match(mail, "X-RcptTo: (.*)").Groups(1).Value.Split(","c).Select(Function(address) address.Trim()).Distinct().OrderBy(Function(address) address)
        Assert.Equal({"alice.admin@example.com", "bob.brown@example.com", "carol.clark@example.com"}, recipients)
        ' The edited HTML must be the last thing in the message, right after a line feed.
        Assert.EndsWith(vbLf & "<p>Back at <b>noon</b></p>", mail.TrimEnd())
    End Sub

    <Fact>
    Public Sub FailedSendSendsNothingAndIsLogged()
        Assert.DoesNotContain("EmailSent();", Send("<p>Outage</p>", "UPDATE UserAccounts SET EmailAddress = 'not an address' WHERE UserID = 2;"))
        Assert.Empty(Directory.GetFiles(MailDir))
        Assert.Equal(1L, Execute("SELECT COUNT(*) FROM DebugInfo WHERE Type = 'Error' AND UserID = 1"))
    End Sub

    <Fact>
    Public Sub SendWithoutTheRoleSendsNothing()
        ' The role is removed only after the page has loaded, so the post must check the role
        ' again before sending.
        Send("<p>Outage</p>", changeAfterOpening:="DELETE FROM SecurityAdminRoles;")
        Assert.Empty(Directory.GetFiles(MailDir))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Reseeding on disposal leaves the next test and the running site with the seed data,
        ' whatever change this test made.
        Seed("")
        Client.Dispose()
    End Sub

End Class
