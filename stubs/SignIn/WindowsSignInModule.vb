' Stand-in for Windows sign-in under IIS: every request is made by the account that the
' web.config setting "SignInUser" names, as IIS would report the signed-in Windows user.

Public Class WindowsSignInModule
    Implements IHttpModule

    Public Sub Init(application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.AuthenticateRequest,
            Sub(sender, e) application.Context.User = New GenericPrincipal(New GenericIdentity(ConfigurationManager.AppSettings("SignInUser"), "Windows"), New String() {})
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub
End Class
