Namespace Bank

    ''' <summary>The signed-in help desk user.</summary>
    Public Class User

        Public Property UserId As Integer

    End Class

    ''' <summary>
    ''' What the help desk keeps in the session of the signed-in user.
    ''' </summary>
    Public Class SessionHelper

        Private Shared ReadOnly Property Session As SessionState.HttpSessionState
            Get
                Return HttpContext.Current.Session
            End Get
        End Property

        Public Shared Property User As User
            Get
                Return CType(Session("User"), User)
            End Get
            Set(ByVal value As User)
                Session("User") = value
            End Set
        End Property

        Public Shared Property LoggedInClientId As Integer
            Get
                Return CInt(Session("LoggedInClientId"))
            End Get
            Set(ByVal value As Integer)
                Session("LoggedInClientId") = value
            End Set
        End Property

        Public Shared ReadOnly Property SelectedAccountOrgElementId As String
            Get
                Return CStr(Session("SelectedAccountOrgElementId"))
            End Get
        End Property

        ''' <summary>The attributes of the report to show, made on first use and kept in the session for CrystalViewer.aspx.</summary>
        Public Shared ReadOnly Property ReportAttributes As ReportAttributes
            Get
                If Session("ReportAttributes") Is Nothing Then
                    Session("ReportAttributes") = New ReportAttributes()
                End If
                Return CType(Session("ReportAttributes"), ReportAttributes)
            End Get
        End Property

    End Class

End Namespace
