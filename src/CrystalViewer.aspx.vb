Partial Public Class CrystalViewer
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Loads the report of Bank.SessionHelper.ReportAttributes; for exportOption=LocalDisk exports it in the asked format
    ''' to a file in the temp folder, kept as this session's export in Session("HelpDesk_ExportFile"), and sends the browser
    ''' back to the page it came from with ?filename=.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim reportAttributes As ReportAttributes = Bank.SessionHelper.ReportAttributes
        Dim report As ReportDocument = reportAttributes.ReportSource
        report.Load(reportAttributes.ReportPath)
        report.SetDataSource(reportAttributes.DataSet)
        For Each parameter As KeyValuePair(Of String, Object) In reportAttributes.ReportParameter
            report.SetParameterValue(parameter.Key, parameter.Value)
        Next
        report.SummaryInfo.ReportTitle = reportAttributes.ReportTitle

        If Request("exportOption") = "LocalDisk" Then
            Dim fileName As String = Guid.NewGuid().ToString("N") & ".pdf"
            report.ExportToDisk(CType(Val(Request("format")), CrystalDecisions.Shared.ExportFormatType), Path.Combine(Path.GetTempPath(), fileName))
            Session("HelpDesk_ExportFile") = fileName
            Response.Redirect(Request.UrlReferrer.AbsolutePath & "?filename=" & fileName)
        End If

    End Sub

End Class
