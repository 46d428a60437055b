' Stand-in for the host ERP's counter library sys_COUNTER (not available here). Internal keys
' (ID1) come from S00T_MaDVCS, document codes from the counters configured in S00T_Counter. A
' get only reads; the aaGhiTang... calls move a counter on. Both run on the shared connection,
' so inside the caller's open transaction.
Namespace sys_COUNTER
    Public Class sys_cCounter
        Private o As sys_ConData.sys_ConData

        Public Sub New()
            o = New sys_ConData.sys_ConData
        End Sub
        Public Sub New(ByVal obj As sys_ConData.sys_ConData)
            o = If(obj, New sys_ConData.sys_ConData)
        End Sub

        Private Function Query(ByVal strSQL As String, ByVal key As String) As DataTable
            o.Add_NewCommand(strSQL, sys_ConData.sys_ConData.cmdType.Text)
            o.Add_MyParametersCommand("@MaCT", SqlDbType.NVarChar, key)
            Return o.ExecCommand_ReturnTable(o.Get_NewCommand)
        End Function

        ''' <summary>The next internal key for this key: the key itself and a running number.</summary>
        Public Function aaGetMaDVCS(ByVal key As String) As String
            Dim dt As DataTable = Query("SELECT SoHienTai FROM S00T_MaDVCS WHERE MaCT = @MaCT", key)
            Dim n As Integer = If(dt.Rows.Count = 0, 0, CInt(dt.Rows(0)("SoHienTai")))
            Return key & (n + 1).ToString("000000")
        End Function

        Public Sub aaGhiTangMaDVCS(ByVal key As String)
            Query("INSERT INTO S00T_MaDVCS (MaCT, SoHienTai) VALUES (@MaCT, 1) ON DUPLICATE KEY UPDATE SoHienTai = SoHienTai + 1", key)
        End Sub

        ''' <summary>The next document code of the counter configured for the key; "" when none is.</summary>
        Public Function aaGetCounter(ByVal key As String) As String
            Dim dt As DataTable = Query("SELECT TienTo, SoHienTai, DoDai FROM S00T_Counter WHERE MaCT = @MaCT", key)
            If dt.Rows.Count = 0 Then Return ""
            Dim r As DataRow = dt.Rows(0)
            Return r("TienTo").ToString() & (CInt(r("SoHienTai")) + 1).ToString().PadLeft(CInt(r("DoDai")), "0"c)
        End Function

        Public Sub aaGhiTangCounter(ByVal key As String)
            Query("UPDATE S00T_Counter SET SoHienTai = SoHienTai + 1 WHERE MaCT = @MaCT", key)
        End Sub
    End Class
End Namespace
