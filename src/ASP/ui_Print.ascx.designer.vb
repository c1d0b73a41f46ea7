Option Strict On
Option Explicit On

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope>
Public Class usercontrols_ui_print_ascx
    Inherits Global.ui_Print

    <DebuggerNonUserCode>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/UserControls/ui_Print.ascx"
    End Sub

    Protected Overrides ReadOnly Property SupportAutoEvents As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode>
    Private Function BuildPrintButton() As Button
        Dim button As New Button()
        uxPrintButton = button
        button.TemplateControl = Me
        button.ApplyStyleSheetSkin(Me.Page)
        button.ID = "uxPrintButton"
        button.CssClass = "btn btn-default"
        button.Text = "Print"
        Return button
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildControlTree(target As usercontrols_ui_print_ascx)
        Dim button As Button
        Dim parser As IParserAccessor = target
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        button = BuildPrintButton()
        parser.AddParsedSubObject(button)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
    End Sub

    <DebuggerNonUserCode>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
    End Sub
End Class
End Namespace
