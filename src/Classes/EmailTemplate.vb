Namespace Passwordstate

    Public Class EmailTemplate

        ' Returns the templates of the category: EmailSubject, EmailBody and Enabled.
        Public Shared Function QueryEmailTemplateByCategory(ByVal strCategory As String) As DataTable

            Dim dt As New DataTable
            ' The Enabled column is typed Boolean so that callers get True or False, while subject
            ' and body stay as strings.
            dt.Columns.Add("EmailSubject")
            dt.Columns.Add("EmailBody")
            dt.Columns.Add("Enabled", GetType(Boolean))

            Dim objPWMasterConnection As New OleDbConnection("Provider=SQLNCLI11;" & ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            objPWMasterConnection.Open()

            Dim myCommand As New OleDbCommand("SELECT EmailSubject, EmailBody, Enabled FROM [EmailTemplates] WHERE (Category = ?)", objPWMasterConnection)
            myCommand.Parameters.AddWithValue("Category", strCategory)
            Dim recReader As OleDbDataReader = myCommand.ExecuteReader()
            ' Every row of the category is copied, and none matching gives an empty table that
            ' still has the three columns.
            Do While recReader.Read()
                ' CBool turns the stored value into a Boolean, so 1 becomes True and 0 becomes
                ' False.
                dt.Rows.Add(recReader("EmailSubject"), recReader("EmailBody"), CBool(recReader("Enabled")))
            Loop

            recReader.Dispose()
            myCommand.Dispose()
            ' The rows are all copied before the connection closes, so the table can be used after
            ' it is gone.
            objPWMasterConnection.Dispose()

            Return dt

        End Function

    End Class

End Namespace
