' The page as it ships (port 8080), signed in as user 1 of stubs/HelpDeskData.xml: its accounts, statements and their pages.
Public Class MiniStatementTests

    ''' <summary>
    ''' The UniqueID of the accounts grid; it is also the event target of its pager.
    ''' </summary>
    Friend Const Grid As String = "ctl00$CPH_HelpDesk$uxAccoutDetailsGrid"

    ''' <summary>The name of the radio button of row index of the accounts grid.</summary>
    Friend Shared Function Radio(ByVal index As Integer) As String
        ' A worked example: index 0 gives "...$ctl02$uxselectrdo" and index 1 gives
        ' "...$ctl03$uxselectrdo". The format :00 pads the number to two digits.
        Return $"{Grid}$ctl{index + 2:00}$uxselectrdo"
    End Function

    Friend Shared Sub SelectAccount(ByVal browser As Browser, ByVal index As Integer)
        ' The radio's name is sent both as the event target and as the single radio that is
        ' checked, so the page takes it as the selected row.
        browser.Post(Radio(index), radio:=Radio(index))
    End Sub

    <Fact>
    Public Sub OpeningThePageShowsTheFirstFiveAccountsAndTheStatementOfTheFirst()
        Dim html As String = New Browser().Html
        For Each account As String In {"011-SB-0000101", "011-CC-0000102", "012-FD-0000103", "012-SB-0000104", "011-RD-0000105"}
            Assert.Contains(account, html)
        Next
        ' Only five accounts fit on the first page, so neither of these accounts may be listed
        ' there.
        Assert.DoesNotContain("013-CA-0000106", html)
        Assert.DoesNotContain("011-SB-0000208", html)
        Assert.Contains(">02-Nov-2026<", html)
        Assert.Contains(">Cheque paid to Sharma Traders<", html)
        Assert.Contains(">3800.00 Cr<", html)
    End Sub

    <Fact>
    Public Sub SelectingAnotherAccountShowsItsStatement()
        Dim browser As New Browser()
        SelectAccount(browser, 1)
        Assert.Contains(">Stock purchase<", browser.Html)
        Assert.Contains(">15000.00 Dr<", browser.Html)
        Assert.Contains(">9000.00 Dr<", browser.Html)
        Assert.DoesNotContain("Salary November", browser.Html)
    End Sub

    <Fact>
    Public Sub TheAccountsPage()
        ' Event target Grid with argument "Page$2" is what the grid's page-2 pager link posts.
        Dim html As String = New Browser().Post(Grid, "Page$2")
        Assert.Contains("013-CA-0000106", html)
        Assert.Contains("013-SB-0000107", html)
        Assert.DoesNotContain("011-SB-0000101", html)
        Assert.DoesNotContain("011-SB-0000208", html)
    End Sub

    <Fact>
    Public Sub TheStatementPages()
        ' The same pager post, here for the statement grid.
        Dim html As String = New Browser().Post("ctl00$CPH_HelpDesk$uxStatementGrid", "Page$2")
        Assert.Contains(">25-Nov-2026<", html)
        Assert.Contains(">Cheque paid to Patil Stores<", html)
        Assert.Contains(">39124.25 Cr<", html)
        Assert.DoesNotContain("Salary November", html)
    End Sub

    <Fact>
    Public Sub AnAccountWithoutTransactionsShowsRecordNotExists()
        Dim browser As New Browser()
        Assert.Null(browser.MessageBoard)
        SelectAccount(browser, 2)
        Assert.Equal("Record Not Exists", browser.MessageBoard)
    End Sub

End Class
