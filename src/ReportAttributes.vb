''' <summary>
''' The report that CrystalViewer.aspx shows or exports: its document, data, parameters and titles.
''' </summary>
Public Class ReportAttributes

    Public ReadOnly Property ReportParameter As New Dictionary(Of String, Object)

    Public Property ReportSource As ReportDocument

    Public Property ReportId As String

    Public Property ReportTitle As String

    Public Property ReportBranchName As String

    Public Property DataSet As DataSet

    Public Property ReportPath As String

    ''' <summary>The folder of the report files (appSettings ReportsPath), ending in a separator.</summary>
    Public ReadOnly Property App_Path As String
        Get
            Return HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("ReportsPath")) & Path.DirectorySeparatorChar
        End Get
    End Property

End Class
