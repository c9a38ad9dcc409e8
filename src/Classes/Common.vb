Namespace Passwordstate

    Public Class Common

        ' Loads the session of the signed-in user when it holds none: the user's account, the system
        ' settings, and each email template's enabled flag under the template's category.
        Public Shared Sub QuerySessionStatus(ByVal strPath As String)

            ' Once the session holds a UserID, no query runs at all, so later changes to the
            ' account, settings or templates are not seen until the user gets a new session.
            Dim Session As HttpSessionState = HttpContext.Current.Session
            If Not Session("UserID") Is Nothing Then Exit Sub

            ' The configured connection string is prefixed with the OLE DB provider entry; the
            ' same string is built afresh in every method of these classes.
            Dim objPWMasterConnection As New OleDbConnection("Provider=SQLNCLI11;" & ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            objPWMasterConnection.Open()

            ' The "?" placeholders are bound in the order the parameters are added, and only an
            ' enabled account whose user name equals the request's signed-in identity matches.
            Dim myCommand As New OleDbCommand("SELECT UserID, FirstName, Surname, EmailAddress FROM [UserAccounts] WHERE (UserName = ?) AND (Enabled = 1)", objPWMasterConnection)
            myCommand.Parameters.AddWithValue("UserName", HttpContext.Current.User.Identity.Name)
            Dim recReader As OleDbDataReader = myCommand.ExecuteReader()
            ' Only the first matching row is read, and Found decides both whether the rest of the
            ' session is loaded and whether the redirect happens.
            Dim Found As Boolean = recReader.Read()
            If Found Then
                For Each Name As String In New String() {"UserID", "FirstName", "Surname", "EmailAddress"}
                    ' Each column is kept as a string; a database null becomes an empty string
                    ' here.
                    Session(Name) = recReader(Name).ToString()
                Next
            End If
            recReader.Dispose()
            myCommand.Dispose()

            If Found Then
                myCommand = New OleDbCommand("SELECT SettingName, SettingValue FROM [SystemSettings]", objPWMasterConnection)
                recReader = myCommand.ExecuteReader()
                Do While recReader.Read()
                    ' Each setting becomes a session key named after the setting itself, so a
                    ' setting whose name matches an account column or a template category replaces
                    ' that value.
                    Session(recReader("SettingName").ToString()) = recReader("SettingValue").ToString()
                Loop
                recReader.Dispose()
                myCommand.Dispose()

                myCommand = New OleDbCommand("SELECT Category, Enabled FROM [EmailTemplates]", objPWMasterConnection)
                recReader = myCommand.ExecuteReader()
                Do While recReader.Read()
                    ' The flag is stored as the text "True" or "False"; when several templates
                    ' share a category, the last row read wins.
                    Session(recReader("Category").ToString()) = CBool(recReader("Enabled")).ToString()
                Loop
                recReader.Dispose()
                myCommand.Dispose()
            End If

            ' The connection is closed before the redirect because Redirect with True ends the
            ' response, and nothing after it would run.
            objPWMasterConnection.Dispose()

            If Not Found Then
                ' Records the caller's path and this method's own name, QuerySessionStatus, in the
                ' session just before leaving for the error page.
                Session("FunctionCall") = "Page = " & strPath & ", Method = " & System.Reflection.MethodBase.GetCurrentMethod().Name.ToString()
                HttpContext.Current.Response.Redirect("/error/recordnotfound.aspx", True)
            End If

        End Sub

        ''' <summary>
        ''' The outage page test checks for this style tag's opening text in the rendered page.
        ''' </summary>
        Public Shared Function ReturnCSSStyling() As String
            Return "<style type=""text/css"">body, td { font-family: Arial, Helvetica, sans-serif; font-size: 13px; color: #333333; }</style>"
        End Function

        ' Adds a row with the time and the signed-in user to the debug-info log.
        Public Shared Sub AddDebugInfoData(ByVal strTitle As String, ByVal strData As String, ByVal strType As String)

            ' Each call opens and closes its own connection, so a log row is written even when the
            ' caller has no connection open.
            Dim objPWMasterConnection As New OleDbConnection("Provider=SQLNCLI11;" & ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            objPWMasterConnection.Open()

            Dim myCommand As New OleDbCommand("INSERT INTO [DebugInfo] (DateTime, UserID, Title, Data, Type) VALUES (?, ?, ?, ?, ?)", objPWMasterConnection)
            ' The time is stored as local-time text, so 2:05:09 pm on a given day ends in
            ' "14:05:09".
            myCommand.Parameters.AddWithValue("DateTime", Now.ToString("yyyy-MM-dd HH:mm:ss"))
            ' The user comes from the session, so QuerySessionStatus must have run first; the
            ' outage test expects a failed send to leave an Error row with UserID 1.
            myCommand.Parameters.AddWithValue("UserID", HttpContext.Current.Session("UserID"))
            myCommand.Parameters.AddWithValue("Title", strTitle)
            myCommand.Parameters.AddWithValue("Data", strData)
            myCommand.Parameters.AddWithValue("Type", strType)
            myCommand.ExecuteNonQuery()

            myCommand.Dispose()
            objPWMasterConnection.Dispose()

        End Sub

    End Class

End Namespace
