' The sign-in stand-in: the help desk's sign-in is not part of this program, so Session_Start signs each new session in
' as the user, parent login and client that web.config's appSettings name (SignInUserId, SignInParentLoginId, SignInClientId).
Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Bank.SessionHelper.User = New Bank.User() With {.UserId = ConfigurationManager.AppSettings("SignInUserId")}
        Session("ParentLoginId") = ConfigurationManager.AppSettings("SignInParentLoginId")
        Bank.SessionHelper.LoggedInClientId = ConfigurationManager.AppSettings("SignInClientId")
    End Sub

End Class
