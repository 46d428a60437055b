' Wraps stored-procedure calls that return the promotion programs in effect on a date and the VIP
' card types and cards, each as a DataTable. All calls share the single connection object in
' Md07.obj. Each function opens a new command, adds its parameters, then runs that command, and
' that order must be kept.
Imports sys_ConData.sys_ConData
Imports sys_Utility.sys_Utility

Public Class CKhuyenMai
    '-----------------------------Ham khoi tao-----------------------------
    Public Sub New()
        ' Reuses any connection already set up elsewhere, creating one only when none exists.
        If Md07.obj Is Nothing Then
            Md07.obj = New sys_ConData.sys_ConData
        End If
    End Sub
    Public Sub New(ByVal obj_ As sys_ConData.sys_ConData)
        ' Replaces the shared connection for every other user of Md07.obj, not just this instance.
        Md07.obj = obj_
    End Sub
    '-------------------------------------CHUONG TRINH KHUYEN MAI----------------------------------------
    'ham lay code của chuong trinh khuyen mai con áp dụng.
    Public Function LayChuongTrinhKM(ByVal Ngay As Date) As DataTable
        Try
            Md07.obj.Add_NewCommand("S07F_LayChuongTrinhKM", cmdType.StoredProcedure)
            ' The date goes to the procedure as NVarChar text built by DateForSQL, not as a date
            ' type.
            Md07.obj.Add_MyParametersCommand("@Ngay", SqlDbType.NVarChar, DateForSQL(Ngay))
            Md07.obj.Add_MyParametersCommand("@lang", SqlDbType.NVarChar, Md07.lg)
            Return Md07.obj.ExecCommand_ReturnTable(Md07.obj.Get_NewCommand)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '-------------------------------------THE VIP----------------------------------------
    Public Function GetCodeName_LoaiTheVip() As DataTable
        Try
            Md07.obj.Add_NewCommand("GetCodeName_LoaiTheVip", cmdType.StoredProcedure)
            Return Md07.obj.ExecCommand_ReturnTable(Md07.obj.Get_NewCommand)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function GetCodeName_TheVip(Optional ByVal Type As Integer = 0) As DataTable
        Try
            Md07.obj.Add_NewCommand("S07S_GetCodeName_TheVip", cmdType.StoredProcedure)
            ' When the caller omits Type, 0 is sent.
            Md07.obj.Add_MyParametersCommand("@Type", SqlDbType.Int, Type)
            Md07.obj.Add_MyParametersCommand("@lang", SqlDbType.NVarChar, Md07.lg)
            Return Md07.obj.ExecCommand_ReturnTable(Md07.obj.Get_NewCommand)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
End Class
