' MiniStatement.SendMail, called as other code calls it, in an application domain whose configuration file holds
' the given appSettings, posting to the mail API stand-in that start.sh runs.
Public Class SendMailTests

    ''' <summary>
    ''' SendMail runs in a new application domain, so ConfigurationManager reads a config file
    ''' holding only the given appSettings. The result crosses back through SetData and GetData.
    ''' Finally unloads the domain and deletes the temp file even when the call throws.
    ''' </summary>
    Private Shared Function SendMail(ByVal appSettings As String) As Object
        Dim config As String = Path.GetTempFileName()
        File.WriteAllText(config, "<configuration><appSettings>" & appSettings & "</appSettings></configuration>")
        Dim domain As AppDomain = AppDomain.CreateDomain("SendMail", Nothing, New AppDomainSetup() With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = config})
        Try
            domain.DoCallBack(AddressOf SendMailInThisDomain)
            Return domain.GetData("result")
        Finally
            AppDomain.Unload(domain)
            File.Delete(config)
        End Try
    End Function

    ''' <summary>
    ''' This runs inside the new domain. An ApplicationException's message becomes the result, so a
    ''' refused call is compared as a string.
    ''' </summary>
    Private Shared Sub SendMailInThisDomain()
        Try
            AppDomain.CurrentDomain.SetData("result", MiniStatement.SendMail("<p>Statement</p>", "b@example.com", "Statement", Text.Encoding.UTF8.GetBytes("rows"), "statement.txt"))
        Catch ex As ApplicationException
            AppDomain.CurrentDomain.SetData("result", ex.Message)
        End Try
    End Sub

    <Fact>
    Public Sub SendMailPostsToTheMailApiOfTheSetting()
        ' With no meta_mail_url at all, SendMail refuses with this message.
        Assert.Equal("Parameter missing in email setting", SendMail(""))

        ' With the setting, SendMail returns True and the mail API stores two files:
        ' "<guid>-statement.txt" and "<guid>.mail".
        Assert.Equal(True, SendMail("<add key=""meta_mail_url"" value=""http://127.0.0.1:8025/"" />"))
        Dim attachment As String = Directory.GetFiles(HiddenButtonsTests.MailFolder, "*-statement.txt").Single()
        Assert.Equal("rows", File.ReadAllText(attachment))
        ' The expected text follows the mail API's layout: To, Subject and Attachment lines, a
        ' blank line, then the body, each ended by vbLf.
        Assert.Equal("To: b@example.com" & vbLf & "Subject: Statement" & vbLf & "Attachment: statement.txt" & vbLf & vbLf & "<p>Statement</p>" & vbLf,
                     File.ReadAllText(attachment.Replace("-statement.txt", ".mail")))
    End Sub

End Class
