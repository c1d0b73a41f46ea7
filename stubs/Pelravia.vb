' Stand-in for Pelravia's data access library, which can't be had here: it runs the query through System.Data.SqlClient.
Namespace Pelravia

    Public Class AdConnectionInfo

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property ConnectionString As String

    End Class

    Public Class AdDataAccessOptions

        Public Property Query As String

        Public Property ConnectionInfo As AdConnectionInfo

    End Class

    Public Class AdDataAccessComponent

        Public Shared Function [Select](ByVal options As AdDataAccessOptions) As DataSet
            Dim result As New DataSet()
            Using adapter As New SqlClient.SqlDataAdapter(options.Query, options.ConnectionInfo.ConnectionString)
                adapter.Fill(result)
            End Using
            Return result
        End Function

    End Class

End Namespace
