Namespace Passwordstate

    Public Class SecurityAdmin

        ' Tells whether the signed-in user holds the named security administrator role.
        Public Shared Function QueryIfSecurityAdminRole(ByVal strRole As String) As Boolean

            Dim objPWMasterConnection As New OleDbConnection("Provider=SQLNCLI11;" & ConfigurationManager.ConnectionStrings("PasswordstateConnectionString").ConnectionString)
            objPWMasterConnection.Open()

            Dim myCommand As New OleDbCommand("SELECT UserID FROM [SecurityAdminRoles] WHERE (UserID = ?) AND (RoleName = ?)", objPWMasterConnection)
            ' The UserID stored by QuerySessionStatus is used, so a role deleted after sign-in is
            ' still seen on the next call, since nothing here is cached.
            myCommand.Parameters.AddWithValue("UserID", HttpContext.Current.Session("UserID"))
            myCommand.Parameters.AddWithValue("RoleName", strRole)
            Dim recReader As OleDbDataReader = myCommand.ExecuteReader()
            ' No row is read: one or more matching rows give True and none give False.
            Dim HasRole As Boolean = recReader.HasRows

            recReader.Dispose()
            myCommand.Dispose()
            objPWMasterConnection.Dispose()

            Return HasRole

        End Function

    End Class

End Namespace
