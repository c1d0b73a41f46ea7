' Stand-in for the help desk web service and its client proxies (MelleLio.WsHelpDesk.Proxy), which can't be had here.
' Every answer is computed from HelpDeskData.xml, which is embedded in this assembly; mail is handed on to the mail API
' named by the setting meta_mail_url.
Namespace MelleLio.WsHelpDesk.Proxy

    Friend Module HelpDeskData

        ''' <summary>The transactions a mini statement shows at the most.</summary>
        Private Const MiniStatementSize As Integer = 10

        Friend ReadOnly Source As DataSet = Load()

        Private Function Load() As DataSet
            Dim dataSet As New DataSet()
            Using stream As Stream = GetType(HelpDeskData).Assembly.GetManifestResourceStream("HelpDeskData.xml")
                dataSet.ReadXml(stream)
            End Using
            Return dataSet
        End Function

        Friend Function Rows(ByVal table As String, ByVal filter As String, ParamArray values() As Object) As DataRow()
            Return Source.Tables(table).Select(String.Format(filter, values))
        End Function

        Friend Function Answer(ParamArray tables() As DataTable) As DataSet
            Dim result As New DataSet()
            result.Tables.AddRange(tables)
            Return result
        End Function

        Friend Function NewTable(ByVal name As String, ParamArray columns() As String) As DataTable
            Dim table As New DataTable(name)
            For Each column As String In columns
                table.Columns.Add(column)
            Next
            Return table
        End Function

        Friend Function Amount(ByVal value As Object) As Decimal
            Return If(IsDBNull(value), 0D, Decimal.Parse(value, Globalization.CultureInfo.InvariantCulture))
        End Function

        Friend Function Cell(ByVal value As Object) As Object
            Return If(IsDBNull(value), value, Amount(value))
        End Function

        ''' <summary>The account's passed transactions, oldest first, each with the running balance after it.</summary>
        Friend Function Statement(ByVal accountId As Object, ByRef balance As Decimal, ByRef unpassedDb As Decimal, ByRef unpassedCr As Decimal) As DataTable
            Dim table As New DataTable("Statement")
            table.Columns.Add("Tr Date", GetType(DateTime))
            table.Columns.Add("Tr No", GetType(Integer))
            table.Columns.AddRange({New DataColumn("ModeOfTransaction"), New DataColumn("Narration"), New DataColumn("Cheque No")})
            table.Columns.Add("Withdrawal", GetType(Decimal))
            table.Columns.Add("Deposit", GetType(Decimal))
            table.Columns.Add("Closing Balance")
            For Each tran As DataRow In Source.Tables("Transaction").Select(String.Format("AccountId = '{0}'", accountId), "TrDate, TrNo")
                If tran("Passed").ToString() = "0" Then
                    unpassedDb += Amount(tran("Withdrawal"))
                    unpassedCr += Amount(tran("Deposit"))
                    Continue For
                End If
                balance += Amount(tran("Deposit")) - Amount(tran("Withdrawal"))
                table.Rows.Add(DateTime.Parse(tran("TrDate"), Globalization.CultureInfo.InvariantCulture), tran("TrNo"), tran("Mode"), tran("Narration"), tran("ChequeNo"),
                               Cell(tran("Withdrawal")), Cell(tran("Deposit")), Math.Abs(balance).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & If(balance < 0, " Dr", " Cr"))
                If table.Rows.Count > MiniStatementSize Then table.Rows.RemoveAt(0)
            Next
            Return table
        End Function

    End Module

    Public Class AuthenticationClient

        ''' <summary>Table "Account": the accounts of the client that the user's parent login belongs to.</summary>
        Public Function GetHdAccountsAndMenus(ByVal userId As Integer, ByVal parentLoginId As Integer) As DataSet
            Dim accounts As DataTable = NewTable("Account", "FullAccountNumber", "AccountType", "BranchCode", "BranchName", "CustomerName", "HeadName")
            accounts.Columns.Add("AccountId", GetType(Integer))
            accounts.Columns.Add("OrgElementId", GetType(Integer))
            accounts.Columns.Add("Balance", GetType(Decimal))
            For Each user As DataRow In Rows("User", "UserId = '{0}' AND ParentLoginId = '{1}'", userId, parentLoginId)
                Dim client As DataRow = Rows("Client", "ClientId = '{0}'", user("ClientId"))(0)
                For Each account As DataRow In Rows("Account", "ClientId = '{0}'", user("ClientId"))
                    Dim balance As Decimal
                    Statement(account("AccountId"), balance, 0, 0)
                    accounts.Rows.Add(account("FullAccountNumber"), account("AccountType"), account("BranchCode"), account("BranchName"), client("CustomerName"),
                                      account("HeadName"), account("AccountId"), account("OrgElementId"), balance)
                Next
            Next
            Return Answer(accounts)
        End Function

        Public Function getEmailID(ByVal clientId As Integer) As DataSet
            Return Answer(New DataView(Source.Tables("Client"), String.Format("ClientId = '{0}'", clientId), "", DataViewRowState.CurrentRows).ToTable(False, "Email"))
        End Function

        Public Function getEmailConfig() As DataSet
            Return Answer(Source.Tables("Settings").Copy())
        End Function

    End Class

    Public Class ClientClient

        ''' <summary>Tables: the mini statement, the balances, the account's details and its uncleared amount.</summary>
        Public Function GetAccountMiniStatement(ByVal accountId As Integer, ByVal orgElementId As Integer) As DataSet
            Dim balance, unpassedDb, unpassedCr As Decimal
            Dim accounts As DataRow() = Rows("Account", "AccountId = '{0}' AND OrgElementId = '{1}'", accountId, orgElementId)
            Dim statementTable As DataTable = Statement(If(accounts.Length > 0, accountId, Nothing), balance, unpassedDb, unpassedCr)
            Dim balances As DataTable = NewTable("Balance", "Balance", "UnPassedDb", "UnPassedCr", "WithdrawableAmount")
            Dim details As DataTable = Source.Tables("Account").Clone()
            Dim uncleared As DataTable = NewTable("Uncleared", "UnclearedOutAmt")
            For Each account As DataRow In accounts
                Dim unclearedOut As Decimal = Amount(account("UnclearedOutAmt"))
                balances.Rows.Add(balance, unpassedDb, unpassedCr, balance - unpassedDb - unclearedOut)
                details.ImportRow(account)
                uncleared.Rows.Add(unclearedOut)
            Next
            Return Answer(statementTable, balances, details, uncleared)
        End Function

        Public Function GetClientAddress(ByVal branchId As Integer, ByVal accountId As Integer) As DataSet
            Dim address As DataTable = NewTable("Address", "Address", "TelephoneNumber", "accountStatusCode", "CurrencyCode", "CurrencyDescription")
            For Each account As DataRow In Rows("Account", "AccountId = '{0}' AND OrgElementId = '{1}'", accountId, branchId)
                Dim client As DataRow = Rows("Client", "ClientId = '{0}'", account("ClientId"))(0)
                address.Rows.Add(client("Address"), client("TelephoneNumber"), account("AccountStatusCode"), account("CurrencyCode"), account("CurrencyDescription"))
            Next
            Return Answer(address)
        End Function

    End Class

    Public Class FundTransferClient

        ''' <summary>Hands the mail on to the mail API and returns its answer.</summary>
        Public Function SendMail(ByVal body As String, ByVal toEmail As String, ByVal subject As String, ByVal attachment() As Byte, ByVal fileName As String) As String
            Dim form As New Specialized.NameValueCollection()
            form.Add("to_email", toEmail)
            form.Add("subject", subject)
            form.Add("html_content", body)
            form.Add("attachment_1_filename", fileName)
            form.Add("attachment_1_base64_content", Convert.ToBase64String(attachment))
            Using client As New Net.WebClient()
                Return Text.Encoding.UTF8.GetString(client.UploadValues(ConfigurationManager.AppSettings("meta_mail_url"), form))
            End Using
        End Function

        Public Sub Close()
        End Sub

    End Class

    Public Class AppGlobalClient
    End Class

End Namespace
