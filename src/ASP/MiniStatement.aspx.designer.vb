Option Strict On
Option Explicit On

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Globalization

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope>
Public Class ministatement_aspx
    Inherits Global.MiniStatement
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared initialized As Boolean
    Private Shared stringResource As Object
    Private Shared fileDependencies As Object

    <DebuggerNonUserCode>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/MiniStatement.aspx"
        If Not initialized Then
            stringResource = Me.ReadStringResource()
            Dim dependencies(11) As String
            dependencies(0) = "~/UserControls/VerticalMenu.ascx"
            dependencies(1) = "~/UserControls/ui_Print.ascx.vb"
            dependencies(2) = "~/HelpDesk.master"
            dependencies(3) = "~/UserControls/HorizontalMenu.ascx"
            dependencies(4) = "~/MiniStatement.aspx.vb"
            dependencies(5) = "~/UserControls/HorizontalMenu.ascx.vb"
            dependencies(6) = "~/UserControls/VerticalMenu.ascx.vb"
            dependencies(7) = "~/UserControls/PELRAVIADatePicker.ascx.vb"
            dependencies(8) = "~/MiniStatement.aspx"
            dependencies(9) = "~/UserControls/ui_Print.ascx"
            dependencies(10) = "~/UserControls/PelraviaDatePicker.ascx"
            dependencies(11) = "~/HelpDesk.master.vb"
            fileDependencies = GetWrappedFileDependencies(dependencies)
            initialized = True
        End If
        Server.ScriptTimeout = 30000000
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode>
    Private Function BuildValidationSummary() As ValidationSummary
        Dim summary As New ValidationSummary()
        vldSummary = summary
        summary.TemplateControl = Me
        summary.ApplyStyleSheetSkin(Me)
        summary.ID = "vldSummary"
        summary.DisplayMode = ValidationSummaryDisplayMode.BulletList
        summary.ShowMessageBox = True
        summary.ShowSummary = False
        summary.HeaderText = "Please refer following error(s)."
        Return summary
    End Function

    <DebuggerNonUserCode>
    Private Function BuildMessageInfo() As Label
        Dim messageLabel As New Label()
        uxMessageInfo = messageLabel
        messageLabel.TemplateControl = Me
        messageLabel.ApplyStyleSheetSkin(Me)
        messageLabel.ID = "uxMessageInfo"
        messageLabel.Text = "Label"
        messageLabel.Visible = False
        messageLabel.Font.Bold = True
        messageLabel.ForeColor = System.Drawing.Color.Red
        Return messageLabel
    End Function

    <DebuggerNonUserCode>
    Private Function BuildSelectRadio() As RadioButton
        Dim radio As New RadioButton()
        radio.TemplateControl = Me
        radio.ApplyStyleSheetSkin(Me)
        radio.ID = "uxselectrdo"
        radio.AutoPostBack = True
        CType(radio, IAttributeAccessor).SetAttribute("onclick", "RadioCheck(this);")
        AddHandler radio.CheckedChanged, AddressOf uxselectrdo_CheckedChanged
        Return radio
    End Function

    <DebuggerNonUserCode>
    Private Function BuildAccountIdField() As HiddenField
        Dim hidden As New HiddenField()
        hidden.TemplateControl = Me
        hidden.ID = "hidgridaccountId"
        AddHandler hidden.DataBinding, AddressOf BindAccountIdField
        Return hidden
    End Function

    Public Sub BindAccountIdField(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim hidden As HiddenField = DirectCast(sender, HiddenField)
        container = DirectCast(hidden.BindingContainer, IDataItemContainer)
        hidden.Value = Convert.ToString(Me.Eval("AccountId"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Sub BuildSelectTemplate(container As Control)
        Dim radio As RadioButton
        Dim hidden As HiddenField
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        radio = BuildSelectRadio()
        parser.AddParsedSubObject(radio)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
        hidden = BuildAccountIdField()
        parser.AddParsedSubObject(hidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
    End Sub

    <DebuggerNonUserCode>
    Private Sub StyleSelectHeader(style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
        style.CssClass = ".selnora-th"
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildSelectColumn() As TemplateField
        Dim column As New TemplateField()
        column.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf BuildSelectTemplate), Nothing)
        StyleSelectHeader(column.HeaderStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub StyleAccountNumberHeader(style As TableItemStyle)
        style.CssClass = ".selnora-th"
        style.HorizontalAlign = HorizontalAlign.Left
    End Sub

    <DebuggerNonUserCode>
    Private Sub StyleAccountNumberItem(style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Left
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildAccountNumberColumn() As BoundField
        Dim column As New BoundField()
        column.HeaderText = "Account Number"
        column.DataField = "FullAccountNumber"
        StyleAccountNumberHeader(column.HeaderStyle)
        StyleAccountNumberItem(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub StyleAccountTypeHeader(style As TableItemStyle)
        style.CssClass = ".selnora-th"
        style.HorizontalAlign = HorizontalAlign.Left
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildAccountTypeColumn() As BoundField
        Dim column As New BoundField()
        column.HeaderText = "Account Type"
        column.DataField = "AccountType"
        StyleAccountTypeHeader(column.HeaderStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub StyleBranchNameHeader(style As TableItemStyle)
        style.CssClass = ".selnora-th"
        style.HorizontalAlign = HorizontalAlign.Left
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildBranchNameColumn() As BoundField
        Dim column As New BoundField()
        column.HeaderText = "Branch Name"
        column.DataField = "BranchName"
        StyleBranchNameHeader(column.HeaderStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Function BuildShowBalanceButton() As LinkButton
        Dim link As New LinkButton()
        link.TemplateControl = Me
        link.ApplyStyleSheetSkin(Me)
        link.ID = "uxShowBalance"
        CType(link, IAttributeAccessor).SetAttribute("AutoPostBack", "true")
        link.Text = "Show Balance"
        link.CommandName = "Edit"
        link.CausesValidation = False
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function BuildBalanceField() As HiddenField
        Dim hidden As New HiddenField()
        hidden.TemplateControl = Me
        hidden.ID = "hdBalance"
        AddHandler hidden.DataBinding, AddressOf BindBalanceField
        Return hidden
    End Function

    Public Sub BindBalanceField(sender As Object, e As EventArgs)
        Dim container As IDataItemContainer
        Dim hidden As HiddenField = DirectCast(sender, HiddenField)
        container = DirectCast(hidden.BindingContainer, IDataItemContainer)
        hidden.Value = Convert.ToString(Me.Eval("Balance"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildHideBalanceButton() As LinkButton
        Dim link As New LinkButton()
        link.TemplateControl = Me
        link.ApplyStyleSheetSkin(Me)
        link.ID = "uxHideBalance"
        CType(link, IAttributeAccessor).SetAttribute("AutoPostBack", "true")
        link.Text = "Hide Balance"
        link.CommandName = "Edit"
        link.Visible = False
        link.CausesValidation = False
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildBalanceTemplate(container As Control)
        Dim showLink As LinkButton
        Dim hidden As HiddenField
        Dim hideLink As LinkButton
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        showLink = BuildShowBalanceButton()
        parser.AddParsedSubObject(showLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        hidden = BuildBalanceField()
        parser.AddParsedSubObject(hidden)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        hideLink = BuildHideBalanceButton()
        parser.AddParsedSubObject(hideLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
    End Sub

    <DebuggerNonUserCode>
    Private Sub StyleBalanceHeader(style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Left
        style.CssClass = ".selnora-th"
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildBalanceColumn() As TemplateField
        Dim column As New TemplateField()
        column.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf BuildBalanceTemplate), Nothing)
        column.HeaderText = "Balance"
        column.Visible = False
        StyleBalanceHeader(column.HeaderStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildAccountColumns(columns As DataControlFieldCollection)
        Dim selectColumn As TemplateField = BuildSelectColumn()
        columns.Add(selectColumn)
        Dim accountNumberColumn As BoundField = BuildAccountNumberColumn()
        columns.Add(accountNumberColumn)
        Dim accountTypeColumn As BoundField = BuildAccountTypeColumn()
        columns.Add(accountTypeColumn)
        Dim branchNameColumn As BoundField = BuildBranchNameColumn()
        columns.Add(branchNameColumn)
        Dim balanceColumn As TemplateField = BuildBalanceColumn()
        columns.Add(balanceColumn)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildAccountDetailsGrid() As GridView
        Dim grid As New GridView()
        uxAccoutDetailsGrid = grid
        grid.TemplateControl = Me
        grid.ApplyStyleSheetSkin(Me)
        grid.ID = "uxAccoutDetailsGrid"
        grid.Width = New Unit(100.0R, UnitType.Percentage)
        grid.AutoGenerateColumns = False
        grid.PageSize = 5
        Dim keyNames(0) As String
        keyNames(0) = "OrgElementId"
        grid.DataKeyNames = keyNames
        grid.AllowPaging = True
        CType(grid, IAttributeAccessor).SetAttribute("AutoPostBack", "true")
        BuildAccountColumns(grid.Columns)
        Return grid
    End Function

    <DebuggerNonUserCode>
    Private Sub StyleDateHeader(style As TableItemStyle)
        style.CssClass = "grid-1"
    End Sub

    <DebuggerNonUserCode>
    Private Sub StyleDateItem(style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Left
        style.Width = New Unit(70.0R, UnitType.Pixel)
        style.Wrap = False
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildDateColumn() As BoundField
        Dim column As New BoundField()
        column.HeaderText = "TXN Date"
        column.DataField = "Tr Date"
        column.HtmlEncode = False
        column.DataFormatString = "{0:dd-MMM-yyyy}"
        StyleDateHeader(column.HeaderStyle)
        StyleDateItem(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub StyleTranNoHeader(style As TableItemStyle)
        style.CssClass = "grid-1"
    End Sub

    <DebuggerNonUserCode>
    Private Sub StyleTranNoItem(style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
        style.Wrap = False
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildTranNoColumn() As BoundField
        Dim column As New BoundField()
        column.HeaderText = "Tran No."
        column.DataField = "Tr No"
        StyleTranNoHeader(column.HeaderStyle)
        StyleTranNoItem(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub StyleModeHeader(style As TableItemStyle)
        style.CssClass = "grid-1"
    End Sub

    <DebuggerNonUserCode>
    Private Sub StyleModeItem(style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
        style.Wrap = False
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildModeColumn() As BoundField
        Dim column As New BoundField()
        column.HeaderText = "Mode"
        column.DataField = "ModeOfTransaction"
        StyleModeHeader(column.HeaderStyle)
        StyleModeItem(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub StyleDescriptionHeader(style As TableItemStyle)
        style.CssClass = "grid-1"
    End Sub

    <DebuggerNonUserCode>
    Private Sub StyleDescriptionItem(style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Left
        style.Wrap = True
        style.Width = New Unit(400.0R, UnitType.Pixel)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildDescriptionColumn() As BoundField
        Dim column As New BoundField()
        column.HeaderText = "Description"
        column.DataField = "Narration"
        StyleDescriptionHeader(column.HeaderStyle)
        StyleDescriptionItem(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub StyleChequeHeader(style As TableItemStyle)
        style.CssClass = "grid-1"
    End Sub

    <DebuggerNonUserCode>
    Private Sub StyleChequeItem(style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Center
        style.Wrap = False
        style.Width = New Unit(100.0R, UnitType.Pixel)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildChequeColumn() As BoundField
        Dim column As New BoundField()
        column.HeaderText = "Cheque No"
        column.DataField = "Cheque No"
        StyleChequeHeader(column.HeaderStyle)
        StyleChequeItem(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub StyleDebitHeader(style As TableItemStyle)
        style.CssClass = "grid-1"
    End Sub

    <DebuggerNonUserCode>
    Private Sub StyleDebitItem(style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Right
        style.Wrap = False
        style.ForeColor = System.Drawing.Color.Red
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildDebitColumn() As BoundField
        Dim column As New BoundField()
        column.HeaderText = "Debit"
        column.DataField = "Withdrawal"
        column.DataFormatString = "{0:#0.00}"
        StyleDebitHeader(column.HeaderStyle)
        StyleDebitItem(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub StyleCreditHeader(style As TableItemStyle)
        style.CssClass = "grid-1"
    End Sub

    <DebuggerNonUserCode>
    Private Sub StyleCreditItem(style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Right
        style.Wrap = False
        style.ForeColor = System.Drawing.Color.Blue
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildCreditColumn() As BoundField
        Dim column As New BoundField()
        column.HeaderText = "Credit"
        column.DataField = "Deposit"
        column.DataFormatString = "{0:#0.00}"
        StyleCreditHeader(column.HeaderStyle)
        StyleCreditItem(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub StyleClosingBalanceHeader(style As TableItemStyle)
        style.CssClass = "grid-1"
    End Sub

    <DebuggerNonUserCode>
    Private Sub StyleClosingBalanceItem(style As TableItemStyle)
        style.HorizontalAlign = HorizontalAlign.Right
        style.Wrap = False
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildClosingBalanceColumn() As BoundField
        Dim column As New BoundField()
        column.HeaderText = "Closing Balance"
        column.DataField = "Closing Balance"
        StyleClosingBalanceHeader(column.HeaderStyle)
        StyleClosingBalanceItem(column.ItemStyle)
        Return column
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildStatementColumns(columns As DataControlFieldCollection)
        Dim dateColumn As BoundField = BuildDateColumn()
        columns.Add(dateColumn)
        Dim tranNoColumn As BoundField = BuildTranNoColumn()
        columns.Add(tranNoColumn)
        Dim modeColumn As BoundField = BuildModeColumn()
        columns.Add(modeColumn)
        Dim descriptionColumn As BoundField = BuildDescriptionColumn()
        columns.Add(descriptionColumn)
        Dim chequeColumn As BoundField = BuildChequeColumn()
        columns.Add(chequeColumn)
        Dim debitColumn As BoundField = BuildDebitColumn()
        columns.Add(debitColumn)
        Dim creditColumn As BoundField = BuildCreditColumn()
        columns.Add(creditColumn)
        Dim closingBalanceColumn As BoundField = BuildClosingBalanceColumn()
        columns.Add(closingBalanceColumn)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildStatementGrid() As GridView
        Dim grid As New GridView()
        uxStatementGrid = grid
        grid.ApplyStyleSheetSkin(Me)
        grid.ID = "uxStatementGrid"
        grid.Width = New Unit(100.0R, UnitType.Percentage)
        grid.AutoGenerateColumns = False
        grid.PageSize = 5
        grid.AllowPaging = True
        grid.HeaderStyle.BackColor = System.Drawing.Color.FromArgb(201, 230, 250)
        grid.HeaderStyle.ForeColor = System.Drawing.Color.FromArgb(39, 80, 148)
        grid.Font.Size = New FontUnit(New Unit(14.0R, UnitType.Pixel))
        grid.HeaderStyle.BorderColor = System.Drawing.Color.FromArgb(153, 191, 231)
        grid.HeaderStyle.BorderStyle = BorderStyle.Solid
        grid.HeaderStyle.BorderWidth = New Unit(1.0R, UnitType.Pixel)
        grid.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        BuildStatementColumns(grid.Columns)
        Return grid
    End Function

    <DebuggerNonUserCode>
    Private Function BuildPrint() As usercontrols_ui_print_ascx
        Dim printControl As New usercontrols_ui_print_ascx()
        uxPrint = printControl
        printControl.InitializeAsUserControl(Me.Page)
        printControl.ID = "uxPrint"
        printControl.GridToPrint = "uxStatementGrid"
        printControl.Visible = False
        CType(printControl, IAttributeAccessor).SetAttribute("style", "padding-top: 10px")
        Return printControl
    End Function

    <DebuggerNonUserCode>
    Private Function BuildExport() As Button
        Dim button As New Button()
        uxExport = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "uxExport"
        button.Visible = False
        button.CssClass = "btn btn-default"
        Return button
    End Function

    <DebuggerNonUserCode>
    Private Function BuildSendToMail() As Button
        Dim button As New Button()
        uxSendToMail = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "uxSendToMail"
        button.CssClass = "btn btn-default"
        button.Text = "Send To Mail"
        Return button
    End Function

    <DebuggerNonUserCode>
    Private Function BuildStatement() As Button
        Dim button As New Button()
        uxStatement = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "uxStatement"
        button.CssClass = "btn btn-default"
        button.Text = "Statement"
        button.Visible = False
        Return button
    End Function

    <DebuggerNonUserCode>
    Private Function BuildCancel() As Button
        Dim button As New Button()
        uxCancel = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "uxCancel"
        button.CssClass = "btn btn-default"
        button.Text = "Cancel"
        button.Visible = False
        Return button
    End Function

    <DebuggerNonUserCode>
    Private Function BuildButtonCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("style", "text-align: right;")
        Dim printControl As usercontrols_ui_print_ascx
        Dim exportButton, sendToMailButton, statementButton, cancelButton As Button
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        printControl = BuildPrint()
        parser.AddParsedSubObject(printControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        exportButton = BuildExport()
        parser.AddParsedSubObject(exportButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
        sendToMailButton = BuildSendToMail()
        parser.AddParsedSubObject(sendToMailButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       "))
        statementButton = BuildStatement()
        parser.AddParsedSubObject(statementButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                       "))
        cancelButton = BuildCancel()
        parser.AddParsedSubObject(cancelButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildButtonCells(cells As HtmlTableCellCollection)
        Dim cell As HtmlTableCell = BuildButtonCell()
        cells.Add(cell)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildButtonRow() As HtmlTableRow
        Dim row As New HtmlTableRow()
        row.Visible = False
        BuildButtonCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode>
    Private Function BuildStatementDiv() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        uxStatementDiv = div
        div.TemplateControl = Me
        div.ID = "uxStatementDiv"
        div.Visible = False
        Dim grid As GridView
        Dim row As HtmlTableRow
        Dim parser As IParserAccessor = div
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <fieldset>" & vbCrLf & "            " & vbCrLf & "            <legend>Mini Statement :</legend>" & vbCrLf & "            <table cellpadding=""0"" cellspacing=""0"" width=""100%"">" & vbCrLf & "                <tr>" & vbCrLf & "                    <td class=""grid"">" & vbCrLf & "                        "))
        grid = BuildStatementGrid()
        parser.AddParsedSubObject(grid)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td>" & vbCrLf & "                </tr>" & vbCrLf & "                "))
        row = BuildButtonRow()
        parser.AddParsedSubObject(row)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </table>" & vbCrLf & "        </fieldset>" & vbCrLf & "    "))
        Return div
    End Function

    <DebuggerNonUserCode>
    Private Function BuildClientEmailAddress() As HiddenField
        Dim hidden As New HiddenField()
        uxClientEmailAddress = hidden
        hidden.TemplateControl = Me
        hidden.ID = "uxClientEmailAddress"
        hidden.Value = ""
        Return hidden
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildContent(container As Control)
        Dim summary As ValidationSummary = BuildValidationSummary()
        Dim messageLabel As Label
        Dim accountGrid As GridView
        Dim statementDiv As HtmlGenericControl
        Dim emailField As HiddenField
        Dim parser As IParserAccessor = container
        parser.AddParsedSubObject(summary)
        messageLabel = BuildMessageInfo()
        parser.AddParsedSubObject(messageLabel)
        accountGrid = BuildAccountDetailsGrid()
        parser.AddParsedSubObject(accountGrid)
        statementDiv = BuildStatementDiv()
        parser.AddParsedSubObject(statementDiv)
        emailField = BuildClientEmailAddress()
        parser.AddParsedSubObject(emailField)
        container.SetRenderMethodDelegate(New RenderMethod(AddressOf RenderContent))
    End Sub

    Private Sub RenderContent(writer As HtmlTextWriter, parameterContainer As Control)
        writer.Write(vbCrLf & "    ")
        parameterContainer.Controls(0).RenderControl(writer)
        writer.Write(vbCrLf & "    ")
        parameterContainer.Controls(1).RenderControl(writer)
        writer.Write(vbCrLf & vbCrLf & "    <script type=""text/javascript"">" & vbCrLf & "        function RadioCheck(rb) {" & vbCrLf & "            var gv = document.getElementById(""")
        writer.Write(uxAccoutDetailsGrid.ClientID)
        Me.WriteUTF8ResourceString(writer, 0, 653, True)
        parameterContainer.Controls(2).RenderControl(writer)
        writer.Write(vbCrLf & "                </div>" & vbCrLf & "             </div>" & vbCrLf & "            " & vbCrLf & "           " & vbCrLf & "        </fieldset>" & vbCrLf & "          " & vbCrLf & "    </div>" & vbCrLf & "    ")
        parameterContainer.Controls(3).RenderControl(writer)
        writer.Write(vbCrLf & "    ")
        parameterContainer.Controls(4).RenderControl(writer)
        writer.Write(vbCrLf)
    End Sub

    <DebuggerNonUserCode>
    Private Sub BuildControlTree(target As ministatement_aspx)
        target.MasterPageFile = "~/HelpDesk.master"
        target.Title = "Mini Statement"
        target.Theme = "bank_theme1"
        InitializeCulture()
        AddContentTemplate("CPH_HelpDesk", New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf BuildContent)))
        Dim parser As IParserAccessor = target
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    <DebuggerNonUserCode>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        Me.SetStringResourcePointer(stringResource, 0)
        BuildControlTree(Me)
        AddWrappedFileDependencies(fileDependencies)
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1864274209
    End Function

    <DebuggerNonUserCode>
    Public Overrides Sub ProcessRequest(context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
