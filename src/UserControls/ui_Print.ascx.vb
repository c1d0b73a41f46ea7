Partial Public Class ui_Print
    Inherits System.Web.UI.UserControl

    ''' <summary>The ID of the grid to print, in the naming container of this control.</summary>
    Public Property GridToPrint As String

    ''' <summary>The client id of the element that the browser prints.</summary>
    Public Property GridToPrintClientID As String

    ''' <summary>All the rows of the grid to print.</summary>
    Public Property DataSource As Object

    Protected Sub uxPrintButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uxPrintButton.Click

        Dim grid As GridView = CType(NamingContainer.FindControl(GridToPrint), GridView)
        grid.AllowPaging = False
        grid.DataSource = DataSource
        grid.DataBind()

        Page.ClientScript.RegisterStartupScript(Me.GetType(), "Print", String.Format(
            "var printWindow = window.open('', '_blank'); printWindow.document.write(document.getElementById('{0}').outerHTML); printWindow.document.close(); printWindow.print();",
            GridToPrintClientID), True)

    End Sub

End Class
