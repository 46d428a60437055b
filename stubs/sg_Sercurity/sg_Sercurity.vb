' Stand-in for the host ERP's sign-in and permission service sg_Sercurity (not available here).
' A plain stand-in: it signs nobody in and grants every right.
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
        ''' <summary>Shows the buttons whose visibility the rights decide (Tag "S", hidden by the designer until
        ''' then): every right is granted here. Other controls stay as the form set them.</summary>
        Public Sub aaSetPermission(ByVal frm As Form)
            For Each b As Button In frm.Controls.OfType(Of Button)()
                If CStr(b.Tag) = "S" Then b.Visible = True
            Next
        End Sub
    End Class
End Namespace
