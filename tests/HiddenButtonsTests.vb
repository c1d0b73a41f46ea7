' The page's hidden buttons (Send To Mail, Print, Cancel), pressed on the same build served with <pages enableEventValidation="false"/>:
' port 8081 signed in as a client with an e-mail address, port 8082 as one without.
Public Class HiddenButtonsTests

    ''' <summary>
    ''' The post-back name of the page's Send To Mail button. Browser.Post sends it as
    ''' "name=pressed", which makes the page raise that button's click.
    ''' </summary>
    Private Const SendToMail As String = "ctl00$CPH_HelpDesk$uxSendToMail"

    ''' <summary>
    ''' The folder where stored mails must be found. It is the "mail" folder under
    ''' MINISTATEMENT_RUN, or under /tmp/ministatement when that variable is unset. SendMailTests
    ''' reads it too, so it has to be the folder the mail API was given.
    ''' </summary>
    Friend Shared ReadOnly MailFolder As String = Path.Combine(If(Environment.GetEnvironmentVariable("MINISTATEMENT_RUN"), "/tmp/ministatement"), "mail")

    <Fact>
    Public Sub SendToMailMailsTheStatementOfTheSelectedAccount()
        Dim browser As New Browser(8081)
        ' Row 1 is selected first, so the mail must carry that account's statement rather than the
        ' first account's, which the page shows on opening.
        MiniStatementTests.SelectAccount(browser, 1)
        browser.Post(button:=SendToMail)

        Assert.Equal("{""status"":1,""message"":""Mail sent to anita.rao@example.com""}", browser.MessageBoard)
        ' The export redirects back with ?filename=, and Browser follows redirects, so Url ends on
        ' that query. The test then expects the exported temp file to be gone after mailing.
        Dim fileName As String = Web.HttpUtility.ParseQueryString(browser.Url.Query)("filename")
        Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), fileName)))
        ' Single fails the test unless exactly one stored mail names this file, as its Attachment
        ' line does.
        Dim mail As String = File.ReadAllText(Directory.GetFiles(MailFolder, "*.mail").Single(Function(f) File.ReadAllText(f).Contains(fileName)))
        Assert.StartsWith("To: anita.rao@example.com" & vbLf & "Subject: Account Statement", mail)
        Dim attachment As String = File.ReadAllText(Directory.GetFiles(MailFolder, "*-" & fileName).Single())
        Assert.Contains("@AccNo: 011-CC-0000102", attachment)
        Assert.Contains("Stock purchase", attachment)
        Assert.Contains("ClosingBal: 9,000.00 Dr", attachment)
    End Sub

    <Fact>
    Public Sub SendToMailForAnAccountWithoutACurrencyDescription()
        Dim browser As New Browser(8081)
        MiniStatementTests.SelectAccount(browser, 3)
        browser.Post(button:=SendToMail)
        Assert.Equal("{""status"":1,""message"":""Mail sent to anita.rao@example.com""}", browser.MessageBoard)
    End Sub

    <Fact>
    Public Sub AFileThisSessionDidNotExportIsNeitherMailedNorDeleted()
        ' This file was never exported by the session that opens the page. It is named in
        ' ?filename= on port 8080, and the page must neither delete it nor show a message for it.
        Dim fileName As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
        File.WriteAllText(fileName, "another session's statement")
        Dim browser As New Browser(query:="?filename=" & Path.GetFileName(fileName))
        Assert.True(File.Exists(fileName))
        Assert.Null(browser.MessageBoard)
        File.Delete(fileName)
    End Sub

    <Fact>
    Public Sub SendToMailForAClientWithoutAnEmailAddress()
        Dim browser As New Browser(8082)
        ' Pressed straight after opening, without selecting an account.
        browser.Post(button:=SendToMail)
        Assert.Equal("Your Email address is not Configured.", browser.MessageBoard)
    End Sub

    <Fact>
    Public Sub PrintShowsEveryRowOfTheStatementAndPrintsIt()
        ' Printing turns paging off and binds every row. So both the first and the last date
        ' appear, and no pager link to page 2 is left; its quotes are HTML-encoded as &#39;.
        Dim html As String = New Browser(8081).Post(button:="ctl00$CPH_HelpDesk$uxPrint$uxPrintButton")
        Assert.Contains(">02-Nov-2026<", html)
        Assert.Contains(">01-Dec-2026<", html)
        Assert.DoesNotContain("uxStatementGrid&#39;,&#39;Page$2", html)
        ' The startup script takes the grid's client id from the print control's
        ' GridToPrintClientID.
        Assert.Contains("printWindow.document.write(document.getElementById('ctl00_CPH_HelpDesk_uxStatementGrid').outerHTML)", html)
        Assert.Contains("printWindow.print();", html)
    End Sub

    <Fact>
    Public Sub CancelHidesTheMessageBoard()
        Dim browser As New Browser(8081)
        MiniStatementTests.SelectAccount(browser, 2)
        ' A hidden board is not rendered at all, so MessageBoard gives Nothing after Cancel.
        Assert.Equal("Record Not Exists", browser.MessageBoard)
        browser.Post(button:="ctl00$CPH_HelpDesk$uxCancel")
        Assert.Null(browser.MessageBoard)
    End Sub

End Class
