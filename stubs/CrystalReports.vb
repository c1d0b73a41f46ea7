' Stand-in for Crystal Reports' ReportDocument, a renderer that can't be had here. It keeps what the report is given,
' and its export writes the report's title, parameters and rows as plain text instead of rendering the report file.
Namespace CrystalDecisions.Shared

    Public Enum ExportFormatType
        PortableDocFormat = 5
    End Enum

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class SummaryInfo

        Public Property ReportTitle As String

    End Class

    Public Class ReportDocument

        Private ReadOnly parameters As New Dictionary(Of String, Object)
        Private dataSource As DataSet

        Public ReadOnly Property SummaryInfo As New SummaryInfo()

        ''' <summary>This stand-in renders no report file, so it reads none.</summary>
        Public Sub Load(ByVal filename As String)
        End Sub

        Public Sub SetDataSource(ByVal dataSet As DataSet)
            dataSource = dataSet
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal value As Object)
            parameters(name) = value
        End Sub

        Public Sub ExportToDisk(ByVal formatType As CrystalDecisions.Shared.ExportFormatType, ByVal fileName As String)
            Using writer As New StreamWriter(fileName)
                writer.WriteLine(SummaryInfo.ReportTitle)
                For Each parameter As KeyValuePair(Of String, Object) In parameters
                    writer.WriteLine("{0}: {1}", parameter.Key, parameter.Value)
                Next
                Dim rows As DataTable = dataSource.Tables(0)
                writer.WriteLine(String.Join(vbTab, rows.Columns.Cast(Of DataColumn)().Select(Function(column) column.ColumnName)))
                For Each row As DataRow In rows.Rows
                    writer.WriteLine(String.Join(vbTab, row.ItemArray))
                Next
            End Using
        End Sub

    End Class

End Namespace
