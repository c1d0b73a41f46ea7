Imports System
Imports System.Data
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Configuration
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Pelravia
Imports MelleLio.WsHelpDesk


Partial Public Class MiniStatement
    Inherits System.Web.UI.Page

    Private proxyClient As New MelleLio.WsHelpDesk.Proxy.ClientClient
    Private proxyAppGlobal As New MelleLio.WsHelpDesk.Proxy.AppGlobalClient

    Protected Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
        Try

            UserControls.MessageBox.DisplayNone()
            uxPrint.GridToPrintClientID = uxStatementGrid.ClientID

        Catch ex As Exception
            UserControls.MessageBox.Show(ex.Message)
        End Try

    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim errorMsg As String = String.Empty
        Try

            ' Server-only caching plus no browser-history entry means the browser's back button
            ' does not replay a statement page from its own cache.
            Response.Cache.SetCacheability(HttpCacheability.Server)
            Response.Cache.SetAllowResponseInBrowserHistory(False)

            ' On the first request the account list is fetched and the first row is preselected.
            ' Postbacks rebuild the grid rows from view state instead.
            If Not IsPostBack Then
                BindAccountGrid()
            End If

            ' This runs on every request, including the first. The topmost checked radio button
            ' decides the account: its hidden AccountID goes into view state and the statement is
            ' loaded as if uxStatement had been clicked. Because BindAccountGrid checks row 0, the
            ' first view already shows the first account's statement.
            If uxAccoutDetailsGrid.Rows.Count > 0 Then
                For i As Integer = 0 To uxAccoutDetailsGrid.Rows.Count - 1

                    Dim radiobtn As RadioButton = TryCast(uxAccoutDetailsGrid.Rows(i).Cells(0).FindControl("uxselectrdo"), RadioButton)
                    Dim hdnAccID As HiddenField = TryCast(uxAccoutDetailsGrid.Rows(i).Cells(0).FindControl("hidgridaccountId"), HiddenField)
                    If radiobtn.Checked Then
                        ViewState("AccountId") = hdnAccID.Value
                        ' Passing Nothing is enough here, because uxStatement_Click reads neither
                        ' sender nor e.
                        uxStatement_Click(Nothing, Nothing)
                        Exit For
                    End If
                Next
            End If

            ' The mail branch runs only when the request carries a filename that equals
            ' Session("HelpDesk_ExportFile"), resolves inside the temp folder and exists there
            ' (see GetTempFilePath).
            If (IsFileExist()) Then
                ' Val turns a missing view-state or session value into 0 instead of throwing. The
                ' call fills uxClientEmailAddress from the logged-in client's record.
                IsClientEmailAvailable(Val(ViewState("AccountId")), Val(Bank.SessionHelper.SelectedAccountOrgElementId))

                If Not String.IsNullOrEmpty(uxClientEmailAddress.Value) Then
                    SendMail(uxClientEmailAddress.Value, errorMsg)

                End If
            End If


            ' SendMail deletes the temp file only after the mail service call returns. A file
            ' still present therefore means the send threw or no client address was found. It is
            ' removed here, and any error text SendMail captured is appended to the message.
            If IsFileExist() Then
                File.Delete(GetTempFilePath())
                UserControls.MessageBox.Show("There is some problem while sending the mail,please try again." & errorMsg)
            End If

        Catch ex As Exception
            UserControls.MessageBox.Show(ex.Message)
        End Try

    End Sub

    Protected Sub uxStatement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uxStatement.Click

        Dim dsMiniStatement As DataSet = New DataSet()

        Try
            UserControls.MessageBox.DisplayNone()

            ' Unbinding first means a failed or empty lookup does not leave the previous account's
            ' statement on screen.
            uxStatementGrid.DataSource = Nothing
            uxStatementGrid.DataBind()
            ' The account table cached in session by BindAccountGrid is filtered to the selected
            ' account, e.g. "AccountID=42". If the session copy is gone, dsAccDetails is Nothing,
            ' and the resulting exception is shown through the message box.
            Dim dsAccDetails As DataSet = CType(Session("HelpDesk_AccountList"), DataSet)
            Dim dv As DataView = New DataView(dsAccDetails.Tables("Account"), String.Format("AccountID={0}", ViewState("AccountId")), "", DataViewRowState.CurrentRows)
            Dim dtAccDetails As DataTable = dv.ToTable()
            ' The filtered row is kept in view state so that a later send-to-mail postback can
            ' fill the report parameters without querying the accounts again.
            ViewState("dtAccDetails") = dtAccDetails
            If uxAccoutDetailsGrid.Rows.Count > 0 Then
                ' Row 0 of the filtered table supplies OrgElementId. If no account matched,
                ' Rows(0) throws and the Catch shows the message.
                dsMiniStatement = proxyClient.GetAccountMiniStatement(ViewState("AccountId"), dtAccDetails.Rows(0)("OrgElementId").ToString())

                ' Only a non-empty first table counts as a statement. The whole data set is then
                ' kept as Ledger, including the extra tables that AccountStatementReport reads
                ' balances from.
                If (Not dsMiniStatement Is Nothing) AndAlso (dsMiniStatement.Tables.Count > 0 AndAlso dsMiniStatement.Tables(0).Rows.Count > 0) Then
                    ViewState("Ledger") = dsMiniStatement
                    uxPrint.Visible = True
                    uxStatementDiv.Visible = True
                    uxStatementGrid.Visible = True
                    uxStatementGrid.DataSource = dsMiniStatement.Tables(0)
                    uxStatementGrid.DataBind()

                Else
                    UserControls.MessageBox.Show("Record Not Exists")
                End If
            End If

        Catch ex As Exception
            UserControls.MessageBox.Show(ex.Message)
        End Try

    End Sub

    Protected Sub uxExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uxExport.Click

        If Not ViewState("Ledger") Is Nothing Then
        End If

    End Sub

    Protected Sub uxSendToMail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uxSendToMail.Click

        ' Loads the client's address into the hidden uxClientEmailAddress field. Without an
        ' address, no export is started.
        IsClientEmailAvailable(Val(ViewState("AccountId")), Val(Bank.SessionHelper.SelectedAccountOrgElementId))
        If Not String.IsNullOrEmpty(uxClientEmailAddress.Value) Then
            ' Ledger exists only after a statement was loaded. Until then, clicking send does
            ' nothing.
            If ViewState("Ledger") IsNot Nothing Then
                ' No mail is sent here. AccountStatementReport redirects away, and Page_Load sends
                ' the mail on a later request whose filename matches
                ' Session("HelpDesk_ExportFile").
                AccountStatementReport(ViewState("dtAccDetails"), ViewState("Ledger"), CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, "LocalDisk")
            End If
        Else
            UserControls.MessageBox.Show("Your Email address is not Configured.")
            Exit Sub
        End If

    End Sub

    Protected Sub uxCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uxCancel.Click

        ' Only the view-state copies are dropped. The statement grid keeps showing what Page_Load
        ' bound earlier on this same postback.
        clear()
        Page.Master.FindControl("uxMessageBoardDiv").Visible = False

    End Sub

    Sub BindAccountGrid()

        Dim dsAccDetailsAndMenus As DataSet

        Dim proxyAuthentication As New Proxy.AuthenticationClient()

        ' The returned data set has an "Account" table. It is stored in session so
        ' uxStatement_Click can filter it, and every rebind (including paging) refreshes that
        ' copy.
        dsAccDetailsAndMenus = proxyAuthentication.GetHdAccountsAndMenus(Bank.SessionHelper.User.UserId, Session("ParentLoginId"))
        Session("HelpDesk_AccountList") = dsAccDetailsAndMenus

        uxAccoutDetailsGrid.DataSource = dsAccDetailsAndMenus.Tables("Account")
        uxAccoutDetailsGrid.DataBind()

        ' Row 0 of the page being shown is checked, so the grid must have at least one row. After
        ' a page change, the first account on the new page becomes the selection.
        Dim uxSelectRadio As RadioButton = CType(uxAccoutDetailsGrid.Rows(0).Cells(0).FindControl("uxselectrdo"), RadioButton)

        uxSelectRadio.Checked = True

    End Sub

#Region "Export Statement and Send to mail Statement"

    ''' <summary>
    ''' Fills the session-held ReportAttributes with the report file, title, data set and
    ''' parameters, then redirects to CrystalViewer.aspx. Only the format and export option travel
    ''' in the query string; everything else is handed over through ReportAttributes.
    ''' </summary>
    Private Sub AccountStatementReport(ByVal dtAccDetails As DataTable, ByVal dataSourceLedgerReport As DataSet, ByVal exportFormat As Integer, Optional ByVal exportOption As String = "")

        Dim errorMessage As String = Nothing
        Dim dsClientAddress As New DataSet
        Dim path As String
        Dim branchId As Integer
        Dim reportAttributes As ReportAttributes = Bank.SessionHelper.ReportAttributes
        Try

            ' The branch comes from the DataKeys OrgElementId of the checked row. If several rows
            ' are checked, the last one wins; if none is checked, branchId stays 0.
            For i As Integer = 0 To uxAccoutDetailsGrid.Rows.Count - 1

                Dim radiobtn As RadioButton = CType(uxAccoutDetailsGrid.Rows(i).Cells(0).FindControl("uxselectrdo"), RadioButton)

                If radiobtn.Checked = True Then
                    branchId = Convert.ToInt32(uxAccoutDetailsGrid.DataKeys(i)("OrgElementId"))
                End If
            Next

            dsClientAddress = proxyClient.GetClientAddress(branchId, ViewState("AccountId"))
            Dim branchName As String = String.Format("({0}) {1}", dtAccDetails.Rows(0)("BranchCode"), dtAccDetails.Rows(0)("BranchName"))

            ' ReportAttributes lives in session, so without this clear, parameters from an earlier
            ' report in the same session would carry over into this one.
            reportAttributes.ReportParameter.Clear()

            reportAttributes.ReportSource = New ReportDocument()
            reportAttributes.ReportId = Request("reportid")
            reportAttributes.ReportTitle = "Account Statement"
            reportAttributes.ReportParameter.Add("ReportNo", "111")
            reportAttributes.ReportBranchName = branchName
            reportAttributes.DataSet = dataSourceLedgerReport
            If Not String.IsNullOrEmpty(errorMessage) Then
                Throw New ApplicationException(errorMessage)
            End If

            ' App_Path is joined directly to the file name, so it must already end with a path
            ' separator.
            path = reportAttributes.App_Path & "AccountStatementV1.rpt"
            reportAttributes.ReportPath = path
            reportAttributes.ReportParameter.Add("@Name", dtAccDetails.Rows(0)("CustomerName"))
            reportAttributes.ReportParameter.Add("@Head", dtAccDetails.Rows(0)("HeadName"))
            reportAttributes.ReportParameter.Add("@AccNo", dtAccDetails.Rows(0)("FullAccountNumber"))
            reportAttributes.ReportParameter.Add("IsLoanStatement", False)


            ' Balances come from row 0 of table 1, and the uncleared amount from row 0 of table 3.
            ' The ledger set therefore needs at least four tables with rows, otherwise the
            ' exception stops the export and is shown.
            reportAttributes.ReportParameter.Add("ClosingBalance", dataSourceLedgerReport.Tables(1).Rows(0)("Balance"))
            reportAttributes.ReportParameter.Add("UnathorizeDebit", dataSourceLedgerReport.Tables(1).Rows(0)("UnPassedDb"))
            reportAttributes.ReportParameter.Add("UnauthorizeCredit", dataSourceLedgerReport.Tables(1).Rows(0)("UnPassedCr"))
            reportAttributes.ReportParameter.Add("AvailableBalance", dataSourceLedgerReport.Tables(1).Rows(0)("WithdrawableAmount"))
            reportAttributes.ReportParameter.Add("UnclearedAmount", dataSourceLedgerReport.Tables(3).Rows(0)("UnclearedOutAmt"))

            ' A blank or DBNull field (DBNull.ToString gives "") falls back to String.Empty. So
            ' when the address table has a row, all five parameters are always added; when it has
            ' none, none of them are.
            If Not dsClientAddress Is Nothing Then
                If dsClientAddress.Tables(0).Rows.Count > 0 Then
                    If Not String.IsNullOrEmpty(dsClientAddress.Tables(0).Rows(0)("Address").ToString()) Then
                        reportAttributes.ReportParameter.Add("@Address", dsClientAddress.Tables(0).Rows(0)("Address").ToString())
                    Else
                        reportAttributes.ReportParameter.Add("@Address", String.Empty)
                    End If

                    If Not String.IsNullOrEmpty(dsClientAddress.Tables(0).Rows(0)("TelephoneNumber").ToString()) Then
                        reportAttributes.ReportParameter.Add("@telno", dsClientAddress.Tables(0).Rows(0)("TelephoneNumber").ToString())
                    Else
                        reportAttributes.ReportParameter.Add("@telno", String.Empty)
                    End If

                    If Not String.IsNullOrEmpty(dsClientAddress.Tables(0).Rows(0)("accountStatusCode").ToString()) Then
                        reportAttributes.ReportParameter.Add("AccountStatus", dsClientAddress.Tables(0).Rows(0)("accountStatusCode").ToString())
                    Else
                        reportAttributes.ReportParameter.Add("AccountStatus", String.Empty)
                    End If

                    If Not String.IsNullOrEmpty(dsClientAddress.Tables(0).Rows(0)("CurrencyCode").ToString()) Then
                        reportAttributes.ReportParameter.Add("CurrCode", dsClientAddress.Tables(0).Rows(0)("CurrencyCode").ToString())
                    Else
                        reportAttributes.ReportParameter.Add("CurrCode", String.Empty)
                    End If

                    If Not String.IsNullOrEmpty(dsClientAddress.Tables(0).Rows(0)("CurrencyDescription").ToString()) Then
                        reportAttributes.ReportParameter.Add("CurrDesc", dsClientAddress.Tables(0).Rows(0)("CurrencyDescription").ToString())
                    Else
                        reportAttributes.ReportParameter.Add("CurrDesc", String.Empty)
                    End If

                End If
            End If


            Dim openingbalance() As String
            Dim openingbalValue As String
            Dim openingbalDrCr As String
            Dim openingBal As String
            ' The first statement row's "Closing Balance" text, such as "1234.5 Dr", is split on
            ' the space. The number goes through FormatNumber and the side is kept, giving
            ' "1,234.50 Dr" under a culture with comma grouping. A blank value becomes "0.00 Cr".
            If dataSourceLedgerReport.Tables(0).Rows(0)("Closing Balance").ToString() <> "" Then
                Dim opbalance As String = dataSourceLedgerReport.Tables(0).Rows(0)("Closing Balance").ToString()
                openingbalance = opbalance.Split(New [Char]() {" "c})
                openingbalValue = openingbalance(0)
                openingbalDrCr = openingbalance(1)
                openingBal = FormatNumber(openingbalValue) & " " & openingbalDrCr
            Else

                Dim zerobal As String = "0.00"
                Dim zerobalDrCr As String = "Cr"
                openingBal = FormatNumber(zerobal) & " " & zerobalDrCr

            End If

            Dim closebalance() As String
            Dim closebalValue As String
            Dim closebalDrCr As String
            Dim closingBal As String
            ' The same conversion applied to the last statement row gives the closing figure.
            If dataSourceLedgerReport.Tables(0).Rows(dataSourceLedgerReport.Tables(0).Rows.Count - 1)("Closing Balance").ToString() <> "" Then
                Dim clbalance As String = dataSourceLedgerReport.Tables(0).Rows(dataSourceLedgerReport.Tables(0).Rows.Count - 1)("Closing Balance").ToString()
                closebalance = clbalance.Split(New [Char]() {" "c})
                closebalValue = closebalance(0)
                closebalDrCr = closebalance(1)
                closingBal = FormatNumber(closebalValue) & " " & closebalDrCr
            Else

                Dim zerobal As String = "0.00"
                Dim zerobalDrCr As String = "Cr"
                closingBal = FormatNumber(zerobal) & " " & zerobalDrCr

            End If

            reportAttributes.ReportParameter.Add("OpeningBal", openingBal)
            reportAttributes.ReportParameter.Add("ClosingBal", closingBal)

            Response.Redirect(String.Format("CrystalViewer.aspx?format={0}&exportOption={1}", exportFormat.ToString(), exportOption))

        Catch ex As Exception
            UserControls.MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the bank variable row exists and its value is 1. A missing row, any
    ''' other value, a missing Connection entry in view state, or a query error all give False.
    ''' </summary>
    Private Function ShowValueDateColumn() As Boolean

        Dim ShowValueDate As Boolean = False
        Dim dsParameter As DataSet = New DataSet()
        Dim accessOptions As AdDataAccessOptions = New AdDataAccessOptions()
        Try
            accessOptions.Query = String.Format("SELECT isnull(Value,0) FROM dbo.g_BankVariables WHERE NAME = 'IS_APPLY_VALUEDATE_LOGIC'")
            accessOptions.ConnectionInfo = New AdConnectionInfo(ViewState("Connection").ToString())

            dsParameter = AdDataAccessComponent.Select(accessOptions)

            If dsParameter.Tables(0).Rows.Count = 0 Then

                ShowValueDate = False
            Else
                If Val(dsParameter.Tables(0).Rows(0)(0)) = 1 Then
                    ShowValueDate = True
                Else
                    ShowValueDate = False
                End If
            End If
            Return ShowValueDate
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region " Send Mail "

    Private Sub SendMail(ByVal toEmailAddress As String, ByRef errorMsg As String)
        Dim dsEmailConfig As DataSet = New DataSet()
        ' Resolved once, up front. If it is Nothing, ReadAllBytes below throws, and the message
        ' ends up in errorMsg.
        Dim tempFilePath As String = GetTempFilePath()
        Try

            Dim proxyAuthentication As New Proxy.AuthenticationClient()
            dsEmailConfig = proxyAuthentication.getEmailConfig()
            ' A help desk sender address must be configured. If it is null or blank, the method
            ' stops before the file is read or anything is sent.
            If (IsDBNull(dsEmailConfig.Tables(0).Rows(0)("EmailId")) _
                            OrElse String.IsNullOrEmpty(dsEmailConfig.Tables(0).Rows(0)("EmailId"))) Then
                Throw New ApplicationException("Cannot send the Email ,Help Desk Email-ID is not Configured.")
            End If

            Dim subject As String = "Account Statement"
            Dim body_str As New System.Text.StringBuilder()
            body_str.Append("<br>This is Mail for Account Statement<br>")

            Dim filename_str As String = Path.GetFileName(tempFilePath)

            Dim proxyFundTransfer As New Proxy.FundTransferClient()
            ' The temp file's bytes go as the attachment, named after the file. Whatever text the
            ' service returns is shown to the user as is.
            Dim responseOfMail As String = proxyFundTransfer.SendMail(body_str.ToString(), toEmailAddress, subject, File.ReadAllBytes(tempFilePath), filename_str)
            UserControls.MessageBox.Show(responseOfMail)

            ' The delete happens only after a successful service call. On any earlier exception
            ' the file stays, and Page_Load removes it and reports the error through the ByRef
            ' errorMsg.
            If IsFileExist() Then
                File.Delete(tempFilePath)
            End If
            proxyFundTransfer.Close()

        Catch ex As Exception
            errorMsg = ex.Message
        End Try
    End Sub


    ''' <summary>
    ''' Send mail
    ''' </summary>
    ''' <param name="msgbody"></param>
    ''' <param name="to_mail"></param>
    ''' <param name="subject"></param>
    ''' <param name="FileContent"></param>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SendMail(ByVal msgbody As String, ByVal to_mail As String, ByVal subject As String, ByVal FileContent() As Byte, ByVal FileName As String) As Boolean
        Try

            Dim post_url As String

            Dim post_data As String

            ' Without a file name, only address, subject and body are posted. A '+' in the body is
            ' sent as %2B so the form decoder does not read it as a space.
            If FileName = "" Then
                post_data = "to_email=" + to_mail.ToString() + "&subject=" + subject + "&html_content=" + msgbody.Replace("+", "%2B")
            Else
                ' The Base64 alphabet contains '/' and '+', which are escaped to %2F and %2B here;
                ' '=' padding is left unchanged.
                post_data = "to_email=" + to_mail.ToString() + "&subject=" + subject + "&html_content=" + msgbody.ToString() + "&attachment_1_filename=" + FileName + "&attachment_1_base64_content=" + Convert.ToBase64String(FileContent).Replace("/", "%2F").Replace("+", "%2B")

            End If

            ' The body is encoded to bytes first so that ContentLength below counts UTF-8 bytes
            ' rather than characters.
            Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(post_data)

            ' The endpoint comes from the meta_mail_url app setting. A missing key throws before
            ' any request is made.
            If ConfigurationManager.AppSettings("meta_mail_url") IsNot Nothing Then
                post_url = ConfigurationManager.AppSettings.Get("meta_mail_url")
            Else
                Throw New ApplicationException("Parameter missing in email setting")
            End If

            Dim request As WebRequest = WebRequest.Create(post_url)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"

            ' The timeout is 15000 ms, i.e. 15 seconds for the request to complete.
            request.Timeout = 15000
            request.ContentLength = byteArray.Length
            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
            End Using

            Dim responseStr As String
            Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream())
                responseStr = reader.ReadToEnd()
            End Using
            ' The status is the text after the first colon of the first comma-separated part. For
            ' a response such as "status:1,msg:ok" this gives "1", so the method returns True; any
            ' other value returns False. A part with no colon throws, and the exception is
            ' rewrapped below.
            Dim statusCode As String = responseStr.Split(",")(0).Split(":")(1)

            If Val(statusCode) = 1 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Only the message survives this rewrap; the original exception type and stack trace
            ' are not kept.
            Throw New ApplicationException(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' True only when GetTempFilePath accepts the requested name and a file exists at the resolved
    ''' path.
    ''' </summary>
    Private Function IsFileExist() As Boolean
        Dim isExists As Boolean = False
        Dim filename As String
        If Request("filename") IsNot Nothing Then
            filename = GetTempFilePath()
            If filename IsNot Nothing AndAlso File.Exists(filename) Then
                isExists = True
            End If
        End If
        Return isExists
    End Function

    Private Function GetTempFilePath() As String
        ' Request(...) looks the name up in the query string, form, cookies and server variables.
        Dim requestedName As String = Request("filename")
        ' Only the exact name recorded in Session("HelpDesk_ExportFile") is accepted. If the
        ' session entry is missing, the comparison fails and Nothing is returned.
        If requestedName Is Nothing OrElse requestedName <> Session("HelpDesk_ExportFile") Then
            Return Nothing
        End If
        Try
            ' The base is normalized and given a trailing separator so the prefix check cannot
            ' accept a sibling folder whose name merely starts with the temp folder's name.
            Dim baseDir As String = Path.GetFullPath(Path.GetTempPath())
            If Not baseDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
                baseDir &= Path.DirectorySeparatorChar
            End If
            ' GetFullPath collapses ".." segments, so a name like "..\x.pdf" resolves outside the
            ' temp folder and fails the check below. Invalid path characters make it throw, which
            ' is also treated as no file.
            Dim fullPath As String = Path.GetFullPath(Path.GetTempPath() & requestedName)
            If Not fullPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then
                Return Nothing
            End If
            Return fullPath
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks up the logged-in client's record and copies the first row's Email into the hidden
    ''' field only when it is neither DBNull nor empty. If an exception occurs, the function falls
    ''' through and returns the Boolean default, False.
    ''' </summary>
    Protected Function IsClientEmailAvailable(ByVal accountId As Integer, ByVal orgElementID As Integer) As Boolean

        Dim dsClientDetails As DataSet = New DataSet()

        Dim isAvailableEmailId As Boolean = False
        Try


            Dim proxyAuthentication As New Proxy.AuthenticationClient
            dsClientDetails = proxyAuthentication.getEmailID(Bank.SessionHelper.LoggedInClientId)

            If Not dsClientDetails Is Nothing Then
                If dsClientDetails.Tables.Count > 0 Then
                    If dsClientDetails.Tables(0).Rows.Count > 0 Then
                        If (IsDBNull(dsClientDetails.Tables(0).Rows(0)("Email")) = False) AndAlso (Not String.IsNullOrEmpty(dsClientDetails.Tables(0).Rows(0)("Email"))) Then
                            isAvailableEmailId = True
                            uxClientEmailAddress.Value = dsClientDetails.Tables(0).Rows(0)("Email")
                        End If
                    End If
                End If
            End If

            Return isAvailableEmailId
        Catch ex As Exception
        End Try
    End Function

#End Region

    ''' <summary>
    ''' With Ledger cleared, send-to-mail does nothing until a statement is loaded again.
    ''' </summary>
    Private Sub clear()
        ViewState("Ledger") = Nothing
        ViewState("dtAccDetails") = Nothing
        ViewState("AccountStatus") = Nothing
    End Sub

    Private Sub clearall()

    End Sub

    Protected Sub uxStatementGrid_DataBound(ByVal sender As Object, ByVal e As EventArgs) Handles uxStatementGrid.DataBound
        ' The print control is rebound after every statement bind, so printed content always
        ' matches the grid's current source.
        uxPrint.DataSource = uxStatementGrid.DataSource
        uxPrint.DataBind()
    End Sub

    Protected Sub uxStatementGrid_PageIndexChanging(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles uxStatementGrid.PageIndexChanging
        uxStatementGrid.PageIndex = e.NewPageIndex

        ' Rebinds from the DataSet kept in view state. The GridView shows its first table because
        ' no DataMember is set.
        uxStatementGrid.DataSource = ViewState("Ledger")
        uxStatementGrid.DataBind()
    End Sub

    Protected Sub uxselectrdo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Change events run after Page_Load. This therefore drops the statement data that
        ' Page_Load just reloaded for the checked row, while the grid display stays as bound.
        clear()
    End Sub

    Protected Sub uxAccoutDetailsGrid_PageIndexChanging(sender As Object, e As System.Web.UI.WebControls.GridViewPageEventArgs) Handles uxAccoutDetailsGrid.PageIndexChanging
        uxAccoutDetailsGrid.PageIndex = e.NewPageIndex
        ' Rebinding fetches the accounts from the service again and checks the first row of the
        ' new page.
        BindAccountGrid()
    End Sub

    ''' <summary>
    ''' RowEditing serves only as a toggle for the balance link, and EditIndex is never set. For
    ''' example, hdBalance "-250.5" shows "250.50 Dr ", "100" shows "100.00 Cr ", and zero shows
    ''' "0.00 Dr ". The text parses with the current culture.
    ''' </summary>
    Private Sub uxAccoutDetailsGrid_RowEditing(ByVal sender As Object, ByVal e As GridViewEditEventArgs) Handles uxAccoutDetailsGrid.RowEditing

        If CType(uxAccoutDetailsGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).Text = "Show Balance" Then

            Dim balance As String = CType(uxAccoutDetailsGrid.Rows(e.NewEditIndex).FindControl("hdBalance"), HiddenField).Value
            CType(uxAccoutDetailsGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).Text = CStr(Math.Abs(CType(balance, Double)).ToString("F2") + IIf(CType(balance, Double) > 0, " Cr ", " Dr "))
            CType(uxAccoutDetailsGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).ForeColor = System.Drawing.Color.Navy
            CType(uxAccoutDetailsGrid.Rows(e.NewEditIndex).FindControl("uxHideBalance"), LinkButton).Visible = True

        Else

            ' Any text other than "Show Balance" means a balance is currently shown. So this
            ' branch restores the link text and hides the hide link.
            CType(uxAccoutDetailsGrid.Rows(e.NewEditIndex).FindControl("uxHideBalance"), LinkButton).Visible = False
            CType(uxAccoutDetailsGrid.Rows(e.NewEditIndex).FindControl("uxShowBalance"), LinkButton).Text = "Show Balance"

        End If

    End Sub

End Class
