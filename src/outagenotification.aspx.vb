' Lets an administrator with the backups-and-upgrades role email an outage notice to every enabled
' user account that has an email address. On first load the page fills the HTML editor from a
' stored template and keeps the template's subject in session. It also disables the send button
' when the user has no address, the template is disabled or the session is flagged as a passive
' node. On send, the click handler collects recipient addresses from the user account table, joins
' them with semicolons and passes the editor content to SendEmail. SendEmail builds one message
' with the sender as To and all recipients as Bcc, reading the mail server settings and
' credentials from session.
Imports System.Data
Imports System.Data.SqlClient
Imports Telerik.Web.UI
Imports System.Data.OleDb
imports System.Configuration
imports System.Security.Cryptography
imports System.Collections.Generic
imports System.Web
imports System.Drawing.Imaging
Imports Passwordstate


Partial Class admin_backups_outagenotification
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' These checks run only on the first request. SendButton_Click checks the session and the role
        ' again; the other checks rely on the button state set here.
        If Not Page.IsPostBack = True Then

            Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)
            
            litHead.Text = Environment.NewLine & Common.ReturnCSSStyling()

            ' Besides filling the editor, this stores Session("EmailSubject"), which
            ' SendButton_Click reads on a later postback.
            RadEditor1.Content = ReturnEmailTemplateContent()

            If Not SecurityAdmin.QueryIfSecurityAdminRole("PS Backups and Upgrades") Then
                Response.Redirect("/error/nonsecurityadmin.aspx", true)
            End If

            ' Do some checks for the current user before sending the email
            If Session("EmailAddress") = "" Then
                SendButton.Enabled = false
                ' Clearing OnClientClick removes the client-side handler so the disabled button
                ' runs no script; the same three steps repeat for each blocking condition below.
                SendButton.OnClientClick = Nothing
                SendButton.CssClass = "stLink2_Disabled"
                RadAjaxManager1.Alert("Your account in Passwordstate must have an email address associated with it in order for you to use this feature.")
            End If

            If System.Web.HttpContext.Current.Session("Passwordstate Outage Notification") = "False" Then
                SendButton.Enabled = false
                SendButton.OnClientClick = Nothing
                SendButton.CssClass = "stLink2_Disabled"
                RadAjaxManager1.Alert("The Email Template for this feature is currently disabled. Please Enable it and try again.")
            End If

            ' A passive node gets the button disabled without any alert.
            If Session("PassiveNode") = True Then
                SendButton.Enabled = false
                SendButton.OnClientClick = Nothing
                SendButton.CssClass = "stLink2_Disabled"
            End If

        End If
        
    End Sub

    Protected Sub SendButton_Click(sender As Object, e As EventArgs) Handles SendButton.Click

        Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)
        If Not SecurityAdmin.QueryIfSecurityAdminRole("PS Backups and Upgrades") Then
            Response.Redirect("/error/nonsecurityadmin.aspx", true)
        End If

        Dim SQL As String
        Dim ToEmailAddresses As String = ""

        SQL = ""

        Try
        
            ' Begin by getting a valid list of email addresses for all enabled and active user accounts with valid emaill addresses
            Using objPWMasterConnection As New OleDbConnection("Provider=SQLNCLI11;" & ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            objPWMasterConnection.Open()

            SQL = "SELECT EmailAddress FROM [UserAccounts] WHERE (Enabled = 1) AND (EmailAddress <> '')"
            Using myCommand As New OleDbCommand(SQL, objPWMasterConnection)
            Using recReader As OleDbDataReader = myCommand.ExecuteReader()
            If recReader.HasRows Then
                Do While recReader.Read()
                    ' Each address gets a trailing semicolon, so a@x and b@y build "a@x;b@y;".
                    ToEmailAddresses = ToEmailAddresses & recReader("EmailAddress").ToString() & ";"
                Loop
            End If

            End Using
            End Using
            End Using


            Dim Body As String = RadEditor1.Content
            Dim FromEmailAddress As String

            ' Display form "First Surname <address>", which MailAddress parses into a display name
            ' and an address.
            FromEmailAddress = Session("FirstName") & " " & Session("Surname") & " <" & Session("EmailAddress") & ">"

            If ToEmailAddresses <> "" Then
                ' Drops the final semicolon so the Split in SendEmail yields no empty entry;
                ' "a@x;b@y;" becomes "a@x;b@y".
                ToEmailAddresses = left(ToEmailAddresses, ToEmailAddresses.Length - 1)
                ' The sender's own address is the To recipient and every user address goes to Bcc,
                ' so recipients do not see each other. A False return leaves the sub before the
                ' close-window script is registered.
                If Not SendEmail(Session("EmailSubject"),FromEmailAddress, Session("EmailAddress"), Body, ToEmailAddresses) Then Exit Sub
                ToEmailAddresses = ""
            End If

            ' EmailSent() runs even when no enabled user has an address and nothing was sent. It
            ' does not run after an exception or a failed send, so the window stays open.
            Dim scriptString As String = "EmailSent();"
            ScriptManager.RegisterStartupScript(Me, Me.GetType(), "CloseWindow", scriptString, True)
       
        Catch ex As Exception
            System.Web.HttpContext.Current.Session("ErrorCode") = ex.Message.ToString()
            System.Web.HttpContext.Current.Session("stacktrace") = ex.StackTrace.ToString()
            Common.AddDebugInfoData("General Error", "Error Code = " & ex.Message.ToString() & ", StackTrace = " & ex.StackTrace.ToString(), "Error")
        End Try

    End Sub
    
    ''' <summary>
    ''' Returns True only after the message has been handed to the SMTP server. Any exception while
    ''' building or sending it is recorded in session and debug info, and the function then returns
    ''' False.
    ''' </summary>
    Public Shared Function SendEmail(strSubject As String,strFromAddress As String, strToAddress As String, strBody As String, BCCAddresses As String) As Boolean

        Dim strRedirectPath As String = ""
       
        Try
        
        Using smtp As New System.Net.Mail.SmtpClient()
        ' Timeout is in milliseconds, so 300000 allows five minutes for one send.
        smtp.Timeout = 300000
        smtp.Host = System.Web.HttpContext.Current.Session("MailServer")
        smtp.Port = System.Web.HttpContext.Current.Session("MailServerPort")

        If System.Web.HttpContext.Current.Session("MailTLS") = "True" Then
            smtp.EnableSsl = true
        End If
        
        If System.Web.HttpContext.Current.Session("MB_SendViaMB") = "True" Then
            smtp.UseDefaultCredentials = False

            If System.Web.HttpContext.Current.Session("MB_DomainName").ToString() <> "" Then
                smtp.Credentials = New System.Net.NetworkCredential( System.Web.HttpContext.Current.Session("MB_DomainName").ToString() & "\" & System.Web.HttpContext.Current.Session("MB_UserName").ToString(), System.Web.HttpContext.Current.Session("MB_Password").ToString())
            Else
                smtp.Credentials = New System.Net.NetworkCredential( System.Web.HttpContext.Current.Session("MB_UserName").ToString(), System.Web.HttpContext.Current.Session("MB_Password").ToString())
            End If

        End If

        smtp.DeliveryMethod = System.Net.Mail.SmtpDeliveryMethod.Network

        Using mailMsg As New System.Net.Mail.MailMessage()
        mailMsg.To.Clear()
        mailMsg.IsBodyHtml = True
        mailMsg.To.Add(New System.Net.Mail.MailAddress(strToAddress))

        ' Each semicolon-separated entry becomes a Bcc address. One malformed entry makes
        ' MailAddress throw, so nothing is sent and the function returns False.
        For Each Address As String in BCCAddresses.Split(";"c)
            mailMsg.Bcc.Add(New System.Net.Mail.MailAddress(Address))
        Next

        mailMsg.From = New System.Net.Mail.MailAddress(strFromAddress)
        mailMsg.Subject = strSubject
        mailMsg.Body = strBody
        smtp.Send(mailMsg)

        End Using
        End Using
        Return True

        Catch ex As Exception
        
            If ex.Message = "RedirectException" Then
                HttpContext.Current.Response.Redirect(strRedirectPath, True) 
            Else
                System.Web.HttpContext.Current.Session("ErrorCode") = ex.Message.ToString()
                System.Web.HttpContext.Current.Session("stacktrace") = ex.StackTrace.ToString()
                Common.AddDebugInfoData("General Error", "Error Code = " & ex.Message.ToString() & ", StackTrace = " & ex.StackTrace.ToString(), "Error")
            End If

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Returns the template body with [SiteURL] replaced by a link to the session site URL and
    ''' [Version] replaced by the session version. It also stores the template subject in session.
    ''' </summary>
    Function ReturnEmailTemplateContent() As String

        Dim EmailBody As String = ""

        Dim dt as DataTable = Passwordstate.EmailTemplate.QueryEmailTemplateByCategory("Passwordstate Outage Notification")

        If dt.Rows.Count = 0 Then        
            Session("FunctionCall") = "Page = " & Page.Request.Url.AbsolutePath & ", Method = " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString()
            ' With False the redirect does not end the response, so execution continues and the
            ' function returns an empty body.
            Response.Redirect("/error/recordnotfound.aspx", false)
        Else
            
            Dim r As DataRow
            ' If several rows come back, each one overwrites the body and the subject, so the last
            ' row wins.
            For Each r In dt.Rows
                EmailBody = r("EmailBody").ToString()
               
                Dim SiteURL As String = "<a href='" & Session("SiteURL") & "'>" & Session("SiteURL") & "</a>"
                EmailBody = Replace(EmailBody, "[SiteURL]", SiteURL) 
                EmailBody = Replace(EmailBody, "[Version]", Session("Version")) 
                Session("EmailSubject") = r("EmailSubject").ToString()
                
            Next r

        End If

        dt.Dispose()
            
        Return EmailBody
End Function
    
End Class
