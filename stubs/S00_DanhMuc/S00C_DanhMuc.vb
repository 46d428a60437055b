' Stand-in for the host ERP's catalog module S00_DanhMuc (not available here): Code/Name lists
' read from the host tables in stubs/sql.
Namespace S00_DanhMuc
    Public Class S00C_DanhMuc
        Private o As sys_ConData.sys_ConData
        Private lg As String

        Public Sub New(ByVal obj As sys_ConData.sys_ConData, ByVal lang As String)
            o = obj
            lg = lang
        End Sub

        Private Function GetCodeName(ByVal strSQL As String) As DataTable
            o.Add_NewCommand(strSQL, sys_ConData.sys_ConData.cmdType.Text)
            o.Add_MyParametersCommand("@lang", SqlDbType.NVarChar, lg)
            Return o.ExecCommand_ReturnTable(o.Get_NewCommand)
        End Function

        Public Function GetCodeName_NhanVien() As DataTable
            Return GetCodeName("SELECT MaNV AS Code, CASE WHEN LOWER(@lang) = 'v' THEN TenNV_V ELSE TenNV_E END AS Name FROM S00T_NhanVien ORDER BY MaNV")
        End Function

        Public Function GetCodeName_ThueSuat() As DataTable
            Return GetCodeName("SELECT MaThue AS Code, CASE WHEN LOWER(@lang) = 'v' THEN TenThue_V ELSE TenThue_E END AS Name FROM S00T_ThueSuat ORDER BY MaThue")
        End Function

        Public Function GetCodeName_NhomHang() As DataTable
            Return GetCodeName("SELECT MaNhomHang AS Code, CASE WHEN LOWER(@lang) = 'v' THEN TenNhomHang_V ELSE TenNhomHang_E END AS Name FROM S00T_NhomHang ORDER BY MaNhomHang")
        End Function

        Public Function GetCodeName_HangHoa_ThanhPham() As DataTable
            Return GetCodeName("SELECT MaHang AS Code, CASE WHEN LOWER(@lang) = 'v' THEN TenHang_V ELSE TenHang_E END AS Name FROM S00T_HangHoa WHERE ThanhPham = 1 ORDER BY MaHang")
        End Function
    End Class
End Namespace
