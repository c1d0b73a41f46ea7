' The sign-in stand-in: the help desk's sign-in is not part of this program, so Session_Start signs each new session in
' as the user, parent login and client that web.config's appSettings name (SignInUserId, SignInParentLoginId, SignInClientId).
Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Bank.SessionHelper.User = New Bank.User() With {.UserId = ConfigurationManager.AppSettings("SignInUserId")}
        Session("ParentLoginId") = ConfigurationManager.AppSettings("SignInParentLoginId")
        Bank.SessionHelper.LoggedInClientId = ConfigurationManager.AppSettings("SignInClientId")
    End Sub

    ''' <summary>
    ''' Precompiled pages keep the &lt;pages&gt; settings that they were compiled with: this applies web.config's
    ''' enableEventValidation to them, as ASP.NET does for the pages it compiles from their markup.
    ''' </summary>
    Sub Application_PreRequestHandlerExecute(ByVal sender As Object, ByVal e As EventArgs)
        Dim page As Page = TryCast(Context.Handler, Page)
        If page IsNot Nothing Then
            page.EnableEventValidation = CType(System.Web.Configuration.WebConfigurationManager.GetSection("system.web/pages"), System.Web.Configuration.PagesSection).EnableEventValidation
        End If
    End Sub

End Class
