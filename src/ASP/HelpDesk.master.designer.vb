Option Strict On
Option Explicit On

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope>
Public Class helpdesk_master
    Inherits Global.System.Web.UI.MasterPage

    Protected WithEvents Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm
    Protected WithEvents uxMessageBoardDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents CPH_HelpDesk As Global.System.Web.UI.WebControls.ContentPlaceHolder

    <DebuggerNonUserCode>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/HelpDesk.master"
        Me.ContentPlaceHolders.Add("cph_helpdesk")
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildHead() As HtmlHead
        Dim head As New HtmlHead("head")
        Head1 = head
        head.ID = "Head1"
        Return head
    End Function

    <DebuggerNonUserCode>
    Private Function BuildMessageBoard() As HtmlGenericControl
        Dim div As New HtmlGenericControl("div")
        uxMessageBoardDiv = div
        div.TemplateControl = Me
        div.ID = "uxMessageBoardDiv"
        div.Visible = False
        CType(div, IAttributeAccessor).SetAttribute("class", "message-board")
        Return div
    End Function

    <DebuggerNonUserCode>
    Private Function BuildContentPlaceHolder() As ContentPlaceHolder
        Dim placeHolder As New ContentPlaceHolder()
        CPH_HelpDesk = placeHolder
        placeHolder.ID = "CPH_HelpDesk"
        Dim template As ITemplate = CType(Me.ContentTemplates("CPH_HelpDesk"), ITemplate)
        If template IsNot Nothing Then
            Me.InstantiateInContentPlaceHolder(placeHolder, template)
        End If
        Return placeHolder
    End Function

    <DebuggerNonUserCode>
    Private Function BuildForm() As HtmlForm
        Dim form As New HtmlForm()
        form1 = form
        form.ID = "form1"
        Dim board As HtmlGenericControl
        Dim placeHolder As ContentPlaceHolder
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        board = BuildMessageBoard()
        parser.AddParsedSubObject(board)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        placeHolder = BuildContentPlaceHolder()
        parser.AddParsedSubObject(placeHolder)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
        Return form
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildControlTree(target As helpdesk_master)
        Dim head As HtmlHead
        Dim form As HtmlForm
        Dim parser As IParserAccessor = target
        parser.AddParsedSubObject(New LiteralControl("<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf))
        head = BuildHead()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        form = BuildForm()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <DebuggerNonUserCode>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
    End Sub
End Class
End Namespace
