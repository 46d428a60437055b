' Lists promotions found by a search dialog and opens them in the form that matches each
' promotion's kind. Each constructor shows that dialog modally before the form loads. The dialog's
' event either marks the form to close or stores the criteria in fields. GetList then sends those
' criteria to a stored procedure, and the grid is bound to the result and formatted. F2 and
' double-click open the selected promotion, F3 opens a blank form of the selected row's kind, and
' two text boxes filter the loaded rows in place.
Imports sys_Utility
Imports S00_DanhMuc
Public Class S07F_BK_KhuyenMai
    Inherits sys_InheritsForm.Template_4
#Region "menh de khai bao module"
    ''' <summary>
    ''' Declared WithEvents so that both the startup dialog and the one F6 creates later are routed
    ''' to aaEventFinding_aaEventFinding.
    ''' </summary>
    Private WithEvents aaEventFinding As S07F_DKL_KhuyenMai
    ''' <summary>
    ''' The last search criteria are kept here because GetList reads them rather than taking
    ''' parameters, and fClose carries the dialog's close request from the constructor through to
    ''' Load.
    ''' </summary>
    Dim strSoPhieu As String, strMaKM As String, strTenKM As String, bCKHoaDon As Boolean, bCKHangHoa As Boolean, bCKHangTangHang As Boolean, bKetThuc As Boolean, dTuNgay As Date, dDenNgay As Date, dtFind As DataTable, dtExcel As DataTable, dtCompany As DataTable, fClose As Boolean = False
#End Region

#Region "Menh de tao form va Load form"
    Private Sub S07F_BK_KhuyenMai_aaSaveFormatGrids(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.aaSaveFormatGrids
        ' Saves the layout under the same key that FormatGrid loads, so column widths chosen here
        ' also decide which columns FormatGrid hides.
        SaveFormatGrid(g, "S07F_BK_KhuyenMai.g", obj)
    End Sub
    'form thiet ke
    Sub New()
        InitializeComponent()
        sec = New sg_Sercurity.sg_Sercurity()
        obj = New sys_ConData.sys_ConData()
        aaEventFinding = New S07F_DKL_KhuyenMai(obj, sec, lg)
        ' ShowDialog blocks until the dialog closes, so its event has already set fClose or filled
        ' the grid before Load runs.
        aaEventFinding.ShowDialog()
    End Sub
    'form truyen tham so
    Sub New(ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String, ByVal User As String)
        InitializeComponent()
        sec = objSec
        lg = strLang
        obj = objData
        strUser = User
        aaEventFinding = New S07F_DKL_KhuyenMai(obj, sec, lg)
        aaEventFinding.ShowDialog()
    End Sub

    Private Sub S07F_BK_KhuyenMai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The security object passed to the constructor is replaced here by one built from
            ' strUser, before controls and permissions are applied.
            sec = New sg_Sercurity.sg_Sercurity(strUser, "v")
            sec.aaSet_Control(Me, lg)
            sec.aaSetPermission(Me)
            ' Honours a close request raised by the dialog during construction, since the form
            ' cannot close before it has loaded.
            If fClose = True Then Me.Close()
        Catch ex As Exception
            Me.Close()
        End Try
    End Sub
#End Region

#Region "Menh de xu ly su kien va ham - function - sub"
    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            If btnF2.Enabled = True And btnF2.Visible Then btnF2_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F3 Then
            If btnF3.Enabled = True And btnF3.Visible Then btnF3_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F6 Then
            If btnF6.Enabled = True And btnF6.Visible Then btnF6_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnF2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF2.Click
        Try
            ' A row whose ID1 is empty opens nothing.
            If g.Item(g.Row, "ID1") = "" Then Exit Sub
            ' The LoaiKMai value picks the editor, and each match exits at once; a value other
            ' than the three listed opens nothing.
            If g.Item(g.Row, "LoaiKMai") = "KMHoaDon" Then
                Dim aaForm As New S07F_KhuyenMaiHoaDon(g.Item(g.Row, "ID1"), obj, sec, lg, strUser)
                CheckFormIsLoad(aaForm)
                Exit Sub
            End If
            If g.Item(g.Row, "LoaiKMai") = "KMMaHang" Then
                Dim aaForm As New S07F_KhuyenMaiMaHang(g.Item(g.Row, "ID1"), obj, sec, lg, strUser)
                CheckFormIsLoad(aaForm)
                Exit Sub
            End If
            If g.Item(g.Row, "LoaiKMai") = "KMTangHang" Then
                Dim aaForm As New S07F_KhuyenMaiHangTangHang(g.Item(g.Row, "ID1"), obj, sec, lg, strUser)
                CheckFormIsLoad(aaForm)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi: " & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnF3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF3.Click
        Try
            ' Opens an empty form of the same kind as the selected row, with no ID, so the current
            ' row only decides which kind of promotion is created.
            If g.Item(g.Row, "LoaiKMai") = "KMHoaDon" Then
                Dim aaForm As New S07F_KhuyenMaiHoaDon(obj, sec, lg, strUser)
                CheckFormIsLoad(aaForm)
                Exit Sub
            End If
            If g.Item(g.Row, "LoaiKMai") = "KMMaHang" Then
                Dim aaForm As New S07F_KhuyenMaiMaHang(obj, sec, lg, strUser)
                CheckFormIsLoad(aaForm)
                Exit Sub
            End If
            If g.Item(g.Row, "LoaiKMai") = "KMTangHang" Then
                Dim aaForm As New S07F_KhuyenMaiHangTangHang(obj, sec, lg, strUser)
                CheckFormIsLoad(aaForm)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi: " & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub aaEventFinding_aaEventFinding(ByVal TuNgay As Date, ByVal DenNgay As Date, ByVal MaKM As String, ByVal TenKM As String, ByVal CKHoaDon As Boolean, ByVal CKHangHoa As Boolean, ByVal CKHangTangHang As Boolean, ByVal KetThuc As Boolean, ByVal bFind As Integer) Handles aaEventFinding.aaEventFinding
        Try
            ' 1 asks the form to close and 0 runs a search, while any other value leaves both the
            ' flag and the grid as they were.
            If bFind = 1 Then
                fClose = True
            End If
            If bFind = 0 Then
                fClose = False
                strMaKM = MaKM : strTenKM = TenKM : bCKHoaDon = CKHoaDon : bCKHangHoa = CKHangHoa : bCKHangTangHang = CKHangTangHang : bKetThuc = KetThuc : dTuNgay = TuNgay : dDenNgay = DenNgay
                GetList()
                ' Drawing is held off while the grid is rebound and formatted, then turned back on
                ' once the layout is final.
                g.Redraw = False
                g.DataSource = dtFind
                FormatGrid()
                If dtFind.Rows.Count > 0 Then
                    ' Editing starts in the first data cell, and only when rows exist, because
                    ' with no rows that cell does not exist.
                    g.StartEditing(g.Rows.Fixed, g.Cols.Fixed, ControlChars.NullChar)
                End If
                g.Redraw = True
            End If
        Catch ex As Exception
            Me.Close()
        End Try
    End Sub

    Private Sub btnF6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF6.Click
        ' Replacing the field with a new dialog keeps its events wired to the same handler, so a
        ' new search refreshes this form.
        aaEventFinding = New S07F_DKL_KhuyenMai(2)
        CheckFormIsLoad(aaEventFinding)

    End Sub
    Private Sub GetList(Optional ByVal Type As Integer = 0)
        Try
            obj.Add_NewCommand("S07S_GetListKhuyenMai", sys_ConData.sys_ConData.cmdType.aaProcedure)
            ' Dates are sent as text produced by DateForSQL, not as date parameters.
            obj.Add_MyParametersCommand("@TuNgay", SqlDbType.NVarChar, DateForSQL(dTuNgay))
            obj.Add_MyParametersCommand("@DenNgay", SqlDbType.NVarChar, DateForSQL(dDenNgay))
            obj.Add_MyParametersCommand("@MaKM", SqlDbType.NVarChar, strMaKM)
            obj.Add_MyParametersCommand("@TenKM", SqlDbType.NVarChar, strTenKM)
            ' Each Boolean flag is sent to the bit parameter as 1 or 0.
            obj.Add_MyParametersCommand("@CKHoaDon", SqlDbType.Bit, IIf(bCKHoaDon = True, 1, 0))
            obj.Add_MyParametersCommand("@CKHangHoa", SqlDbType.Bit, IIf(bCKHangHoa = True, 1, 0))
            obj.Add_MyParametersCommand("@CKHangTangHang", SqlDbType.Bit, IIf(bCKHangTangHang = True, 1, 0))
            obj.Add_MyParametersCommand("@KetThuc", SqlDbType.Bit, IIf(bKetThuc = True, 1, 0))
            obj.Add_MyParametersCommand("@lang", SqlDbType.NVarChar, lg)
            ' If the query fails, the list is emptied rather than left with the previous search.
            dtFind = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
        Catch ex As Exception
            dtFind = New DataTable
            MessageBox.Show("Không lấy được định dạng lưới." & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub FormatGrid()
        Try
            ' A failed layout load is ignored so the hiding loop below still runs on the default
            ' layout.
            Try
                SetFormatGrid(g, "S07F_BK_KhuyenMai.g", obj, lg)
            Catch ex As Exception

            End Try
            For i As Integer = g.Cols.Fixed To g.Cols.Count - 1
                ' Widths from 0 to 3 count as hidden columns: a width of 2 hides the column, 4
                ' keeps it, and a negative width is left visible.
                If g.Cols(i).Width >= 0 And g.Cols(i).Width <= 3 Then
                    g.Cols(i).Visible = False
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Không lấy được định dạng lưới." & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub g_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles g.DoubleClick
        Try
            ' Row 0 or below means the header or no selection, so nothing opens.
            If g.Row <= 0 Then Exit Sub
            If g.Item(g.Row, "ID1") = "" Then Exit Sub
            If g.Item(g.Row, "LoaiKMai") = "KMHoaDon" Then
                Dim aaForm As New S07F_KhuyenMaiHoaDon(g.Item(g.Row, "ID1"), obj, sec, lg, strUser)
                CheckFormIsLoad(aaForm)
                Exit Sub
            End If
            If g.Item(g.Row, "LoaiKMai") = "KMMaHang" Then
                Dim aaForm As New S07F_KhuyenMaiMaHang(g.Item(g.Row, "ID1"), obj, sec, lg, strUser)
                CheckFormIsLoad(aaForm)
                Exit Sub
            End If
            If g.Item(g.Row, "LoaiKMai") = "KMTangHang" Then
                Dim aaForm As New S07F_KhuyenMaiHangTangHang(g.Item(g.Row, "ID1"), obj, sec, lg, strUser)
                CheckFormIsLoad(aaForm)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi: " & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Both text boxes share this handler, so leaving either one reapplies both filters.
    ''' </summary>
    Private Sub txtTenKM_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenKM.Validated, txtID2.Validated
        Try
            g.Redraw = False
            ' Apostrophes are doubled so the filter expression stays valid, for example Tet's
            ' becomes Tet''s; an empty box gives '%%', which does not narrow that column.
            dtFind.DefaultView.RowFilter = "ID2 like '%" & Replace(txtID2.aaText, "'", "''") & "%' " & "and TenKM like '%" & Replace(txtTenKM.aaText, "'", "''") & "%'"
            ' Formatting runs again after filtering so that narrow columns stay hidden.
            FormatGrid()
            g.Redraw = True
        Catch ex As Exception
            ' The grid draws again, and the filter's error is shown once a search has filled the list.
            g.Redraw = True
            If Not dtFind Is Nothing Then MessageBox.Show("Lỗi: " & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region

End Class
