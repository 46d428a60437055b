' Test helpers: the rows a test needs, written and read through the module's own data layer.
Public Module Db
    ''' <summary>
    ''' Reset deletes from these tables in the listed order; a table that is not listed keeps its
    ''' rows from one test to the next.
    ''' </summary>
    Private ReadOnly Tables As String() = {"S07T_KhuyenMai", "S07T_KhuyenMai_HoaDon", "S07T_KhuyenMai_MaHang", "S07T_KhuyenMai_TangHang",
        "S07T_LoaiTheVip", "S07T_KhaiBaoMucChietKhau", "S07T_TheVip", "S00T_NhanVien", "S00T_NhomHang", "S00T_HangHoa", "S00T_ThueSuat",
        "S00T_Counter", "S00T_MaDVCS", "S00T_FormatGrid", "S00T_PhieuBanHang"}

    Private Function Command(ByVal sql As String, ByVal args As Object()) As sys_ConData.sys_ConData
        Dim o As New sys_ConData.sys_ConData
        o.Add_NewCommand(sql, sys_ConData.sys_ConData.cmdType.Text)
        For i As Integer = 0 To args.Length - 1
            o.Add_MyParametersCommand("@p" & i, SqlDbType.NVarChar, args(i))
        Next
        Return o
    End Function

    Public Function Query(ByVal sql As String, ByVal ParamArray args As Object()) As DataTable
        Dim o = Command(sql, args)
        Return o.ExecCommand_ReturnTable(o.Get_NewCommand)
    End Function

    ''' <summary>
    ''' Gives the first column of the first row, or Nothing when the query returns no rows, which
    ''' callers turn into an empty string.
    ''' </summary>
    Public Function Scalar(ByVal sql As String, ByVal ParamArray args As Object()) As Object
        Dim dt = Query(sql, args)
        Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0)(0))
    End Function

    Public Sub Exec(ByVal sql As String, ByVal ParamArray args As Object())
        Dim o = Command(sql, args)
        o.ExecCommand_NoReturn(o.Get_NewCommand)
    End Sub

    ''' <summary>Empties every table, so each test starts from the rows it makes itself.</summary>
    Public Sub Reset()
        Dim o As New sys_ConData.sys_ConData
        o.RollBackTransaction()
        For Each t In Tables
            Exec("DELETE FROM " & t)
        Next
    End Sub
End Module
