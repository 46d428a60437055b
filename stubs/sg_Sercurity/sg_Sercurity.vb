' Stand-in for the host ERP's sign-in and permission service sg_Sercurity (not available here).
' A plain stand-in: it signs nobody in and leaves every control and button as the form set it.
Namespace sg_Sercurity
    Public Class sg_Sercurity
        Public Sub New()
        End Sub
        Public Sub New(ByVal User As String, ByVal lang As String)
        End Sub
        Public Sub New(ByVal obj As sys_ConData.sys_ConData, ByVal User As String, ByVal lang As String)
        End Sub
        ''' <summary>Would translate the form's captions and apply the user's rights; leaves the form as it is.</summary>
        Public Sub aaSet_Control(ByVal frm As Form, ByVal lang As String)
        End Sub
        ''' <summary>Would hide or disable the buttons the user has no right to; every button stays allowed.</summary>
        Public Sub aaSetPermission(ByVal frm As Form)
        End Sub
    End Class
End Namespace
