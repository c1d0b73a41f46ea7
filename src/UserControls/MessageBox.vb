Namespace UserControls

    ''' <summary>
    ''' The message board of the master page (uxMessageBoardDiv), for the page that handles the current request.
    ''' </summary>
    Public Class MessageBox

        Private Shared ReadOnly Property Board As HtmlGenericControl
            Get
                Return CType(CType(HttpContext.Current.Handler, Page).Master.FindControl("uxMessageBoardDiv"), HtmlGenericControl)
            End Get
        End Property

        Public Shared Sub Show(ByVal message As String)
            Board.InnerText = message
            Board.Visible = True
        End Sub

        Public Shared Sub DisplayNone()
            Board.Visible = False
        End Sub

    End Class

End Namespace
