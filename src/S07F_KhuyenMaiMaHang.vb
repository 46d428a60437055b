' Edits one record whose header row lives in dtInfo and is saved to S07T_KhuyenMai, and whose item
' lines live in dtItem, are bound to g and are saved to S07T_KhuyenMai_MaHang. The constructors
' put the connection, security object, language and user into shared Md07 fields and set mode. On
' Load, Setupform fills the lookups, then mode Nothing opens a blank record through NewMode and
' mode ReadOnly loads strID1 through ReadOnlyMode. F2 to F5 move between EditMode, NewMode, a
' transactional save followed by SaveMode, and a delete that only sets Huy = 1. Item codes are
' picked through sf, whose events fill the current grid row.
Imports System.Data
Imports sys_InheritsForm
Imports sys_Utility
Public Class S07F_KhuyenMaiMaHang
    Inherits sys_InheritsForm.Template_4
    ''' <summary>
    ''' dtInfo holds the header, and only its row 0 is ever read or written. dtItem holds the item
    ''' lines and becomes g's DataSource in LoadOneItem, so grid edits land in the table that Save
    ''' writes.
    ''' </summary>
    Dim dtInfo, dtItem As DataTable
    ''' <summary>
    ''' Points at dtInfo row 0, or in NewMode at a new row that is filled from the controls before
    ''' it is added.
    ''' </summary>
    Dim drInfo As DataRow
    Dim dtKhachHang, dtNV As DataTable
    ''' <summary>
    ''' Key passed to LoadOneItem. The first two constructors leave it empty and the third sets it
    ''' to its ID1. After a successful save it takes txtID1's text, so a later EditMode reloads the
    ''' saved record.
    ''' </summary>
    Dim strID1 As String = ""
    ''' <summary>
    ''' Lookup list that sf shows and that sf_aaFormClose checks typed codes against. Its Code, Name
    ''' and DVT columns are read by the search handlers.
    ''' </summary>
    Dim dtHangHoa As DataTable
    Dim dtNhomHang As DataTable
    ''' <summary>
    ''' Drives the Load branch, the ID allocation and counter increments in Save, the row-state
    ''' reset after a failed save, and the closing prompt. Nothing means a new record and Edit an
    ''' existing one; ReadOnly and Save mean locked.
    ''' </summary>
    Dim mode As CStatus_Form.Status_Form
    ''' <summary>
    ''' One dialog is reused for every lookup. WithEvents lets aaItemSelected and aaFormClose below
    ''' fill or clear the row being edited.
    ''' </summary>
    Public WithEvents sf As FormSearch = New FormSearch()
    Dim isChooseFirst As Boolean = False

    ''' <summary>
    ''' Builds its own connection, security object and counter instead of taking them from a caller.
    ''' Mode Nothing makes Load open a blank record.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' These objects are stored in Md07 fields, so any code that reads Md07.obj afterwards uses
        ' this form's connection.
        Md07.obj = New sys_ConData.sys_ConData
        Md07.sec = New sg_Sercurity.sg_Sercurity(Md07.obj, Md07.strUser, "v")
        Md07.objDanhMuc = New S00_DanhMuc.S00C_DanhMuc(Md07.obj, Md07.lg)

        dtInfo = New DataTable
        dtItem = New DataTable

        dtKhachHang = New DataTable
        dtNV = New DataTable
        dtHangHoa = New DataTable

        ' Used by the aaGet and aaTang helpers; this constructor passes the connection and the
        ' other two do not.
        Md07.fCT = New sys_COUNTER.sys_cCounter(Md07.obj)
        mode = CStatus_Form.Status_Form.Nothing
        sf = New sys_Utility.FormSearch
    End Sub

    ''' <summary>
    ''' Reuses the caller's connection and security object. Mode Nothing makes Load open a blank
    ''' record.
    ''' </summary>
    Public Sub New(ByVal objData As sys_ConData.sys_ConData, _
                   ByVal objSec As sg_Sercurity.sg_Sercurity, _
                   ByVal strLang As String, _
                   ByVal User As String)
        InitializeComponent()
        Md07.obj = objData
        Md07.sec = objSec
        Md07.objDanhMuc = New S00_DanhMuc.S00C_DanhMuc(Md07.obj, strLang)
        Md07.lg = strLang
        Md07.strUser = User

        mode = CStatus_Form.Status_Form.Nothing
        strID1 = ""

        Md07.fCT = New sys_COUNTER.sys_cCounter
        dtInfo = New DataTable
        dtItem = New DataTable

        dtKhachHang = New DataTable
        dtNV = New DataTable
        dtHangHoa = New DataTable
    End Sub

    ''' <summary>
    ''' Opens the record with key ID1; mode ReadOnly makes Load call ReadOnlyMode.
    ''' </summary>
    Public Sub New(ByVal ID1 As String, ByVal objData As sys_ConData.sys_ConData, _
                   ByVal objSec As sg_Sercurity.sg_Sercurity, _
                   ByVal strLang As String, _
                   ByVal User As String)
        InitializeComponent()
        strID1 = ID1
        Md07.obj = objData
        Md07.sec = objSec
        Md07.objDanhMuc = New S00_DanhMuc.S00C_DanhMuc(Md07.obj, strLang)
        Md07.lg = strLang
        Md07.strUser = User
        mode = CStatus_Form.Status_Form.ReadOnly

        Md07.fCT = New sys_COUNTER.sys_cCounter
        dtInfo = New DataTable
        dtItem = New DataTable

        dtKhachHang = New DataTable
        dtNV = New DataTable
        dtHangHoa = New DataTable
    End Sub

#Region " EVENTS "

    ''' <summary>
    ''' Stores g's layout under the same key that formatgrid later passes to SetFormatGrid.
    ''' </summary>
    Private Sub S07F_KhuyenMaiMaHang_aaSaveFormatGrids(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.aaSaveFormatGrids
        SaveFormatGrid(g, "S07F_KhuyenMaiMaHang.g", Md07.obj)
    End Sub

    ''' <summary>
    ''' Setupform must run first because the mode methods rely on the lookup tables and combo
    ''' sources it fills. Any error shows the message and closes the form.
    ''' </summary>
    Private Sub S07F_KhuyenMaiMaHang_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Setupform(0)
            ' Runs before the mode methods, which then set enabled states and call aaSetPermission
            ' through EnableButton.
            Md07.sec.aaSet_Control(Me, Md07.lg)
            If mode = CStatus_Form.Status_Form.Nothing Then
                NewMode()
            ElseIf mode = CStatus_Form.Status_Form.ReadOnly Then
                ReadOnlyMode()
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each key only acts while its button is enabled and visible, so the keys follow the same
    ''' state that EnableButton and the permissions set. F4 focuses btnF4 first so focus leaves the
    ''' control being edited before the save runs.
    ''' </summary>
    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 AndAlso btnF2.Enabled = True And btnF2.Visible = True Then btnF2_Click(Nothing, Nothing)
        If e.KeyCode = Keys.F3 AndAlso btnF3.Enabled = True And btnF3.Visible = True Then btnF3_Click(Nothing, Nothing)
        If e.KeyCode = Keys.F4 AndAlso btnF4.Enabled = True And btnF4.Visible = True Then btnF4.Focus() : btnF4_Click(Nothing, Nothing)
        If e.KeyCode = Keys.F5 AndAlso btnF5.Enabled = True And btnF5.Visible = True Then btnF5_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Reloads strID1 from the database, so unsaved changes are replaced by the stored record.
    ''' </summary>
    Private Sub btnF2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF2.Click
        EditMode()
    End Sub

    Private Sub btnF3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF3.Click
        ' Passes the literal text Nothing as the key; NewMode takes its blank-record branch only
        ' when LoadOneItem finds no header row for it.
        strID1 = "Nothing"
        NewMode()
    End Sub

    ''' <summary>
    ''' The order matters. Empty rows go first, then validation, then the controls are copied into
    ''' drInfo, then the save, then the lock. Any failure shows a message and leaves the form
    ''' editable.
    ''' </summary>
    Private Sub btnF4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF4.Click
        Try
            ' Runs before CheckDataBeforeSave so the item-count check sees only the rows that
            ' remain.
            g.aaDeleteRowNull()
            Dim strMessage As String = CheckDataBeforeSave()
            If strMessage <> "" Then
                MessageBox.Show(strMessage, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            GetDataControl()
            Save()
            SaveMode()
            ' For a new record, txtID1 now holds the ID1 that Save allocated.
            strID1 = txtID1.aaText
            MessageBox.Show("Lưu thành công!", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Lưu thất bại!" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnF5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF5.Click
        Try
            ' The prompt shows txtID2, but Delete matches on txtID1. The form closes after
            ' success, so mode is not updated here.
            If MessageBox.Show("Bạn có chắc muốn xoá: " + txtID2.aaText + " ?", "Thong Bao", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Return
            Delete()
            MessageBox.Show("Xoá thành công!", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Xóa thất bại,lý do" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Adds every item of the chosen group that is not already in dtItem, with quantity 1 and the
    ''' %CK and Tiền CK values from the textboxes. STCK is True when the amount is non-zero. A
    ''' failure stops the loop with its message, and rows already added stay.
    ''' </summary>
    Private Sub btnChonNhanh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChonNhanh.Click
        Try
            If cboNhomHang.aaValueCode = "" Then
                MessageBox.Show("Bạn chưa chọn nhóm hàng.", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
                cboNhomHang.Focus()
                Exit Sub
            End If
            ' The rows must carry MaHang, TenHang and DVT, which are copied into each new line.
            Dim dt As DataTable = GetHangHoaByNhomHang(Md07.obj, cboNhomHang.aaValueCode, Md07.lg)
            Dim drTemp, dr As DataRow
            For Each drTemp In dt.Rows
                ' DataTable.Select without a state filter skips deleted rows, so an item removed
                ' from the grid earlier is added again.
                If dtItem.Select("MaHang = '" & drTemp("MaHang").ToString & "'").Length = 0 Then
                    dr = dtItem.NewRow
                    dr("MaHang") = drTemp("MaHang")
                    dr("TenHang") = drTemp("TenHang")
                    dr("DVT") = drTemp("DVT")
                    dr("SoLuong") = 1
                    dr("CK") = txtCK.aaText
                    dr("TienCK") = txtTienCK.aaText
                    ' The text is the same for every row, so a value that cannot be converted
                    ' fails on the first new row, before Rows.Add. Example: "0" gives STCK False,
                    ' and "5000" gives True.
                    dr("STCK") = IIf(CDbl(txtTienCK.aaText) = 0, False, True)
                    dtItem.Rows.Add(dr)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtGhiChu_aaKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGhiChu.aaKeyDown
        ' Enter in the last header field moves keyboard entry to the first non-fixed cell of g.
        If e.KeyCode = Keys.Enter Then g.StartEditing(g.Rows.Fixed, g.Cols.Fixed, ControlChars.NullChar)
    End Sub

#End Region

#Region " CONTROL DỮ LIỆU "
    ''' <summary>
    ''' Type 0 (Load) also resets both dates to now. Type 1 (the refresh link) only reloads the
    ''' employee, item and group lists and rebinds the combos.
    ''' </summary>
    Private Sub Setupform(ByVal Type As Int32)
        Try
            dtNV = Md07.objDanhMuc.GetCodeName_NhanVien()
            cboMaNVLap.aaDataSource = dtNV
            dtHangHoa = GetDataHangHoa("", Md07.lg, 1)
            dtNhomHang = Md07.objDanhMuc.GetCodeName_NhomHang()
            cboNhomHang.aaDataSource = dtNhomHang
            If Type = 0 Then
                Dim dt As DataTable = New DataTable

                dt = Md07.objDanhMuc.GetCodeName_ThueSuat()
                dtpNgayBatDau.aaValue = Date.Now
                dtpNgayKetThuc.aaValue = Date.Now
            End If
        Catch ex As Exception
            ' Passes the error up to Load, which shows it and closes the form.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' GetItemKhuyenMaiMaHang fills both tables for ID1. Redraw stays off while g is rebound and
    ''' reformatted so it repaints once.
    ''' </summary>
    Private Sub LoadOneItem(ByVal ID1 As String, ByVal lang As String)
        Try
            GetItemKhuyenMaiMaHang(dtInfo, dtItem, ID1, lang)
            g.Redraw = False
            g.DataSource = dtItem
            formatgrid()
            g.Redraw = True
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub GetDataControl()
        ' When dtInfo is empty, drInfo keeps whatever row it last pointed to.
        If dtInfo.Rows.Count > 0 Then drInfo = dtInfo.Rows(0)
        GetDataFromControl(drInfo, Me)
    End Sub

    ''' <summary>
    ''' The reverse of GetDataControl: it copies dtInfo row 0 into the controls.
    ''' </summary>
    Private Sub SetDataControl()
        If dtInfo.Rows.Count > 0 Then drInfo = dtInfo.Rows(0)
        SetDataToControl(drInfo, Me)
    End Sub

    ''' <summary>
    ''' Grid editing, adding and deleting follow the same switch as the form's controls.
    ''' </summary>
    Private Sub SetEnableControl(ByVal IsEnable As Boolean)
        Enable_Control(IsEnable, Me)
        g.AllowEditing = IsEnable
        g.AllowDelete = IsEnable
        g.AllowAddNew = IsEnable
    End Sub

    ''' <summary>
    ''' Clears only these fields; NewMode sets txtID1, txtID2 and the creator combo itself.
    ''' </summary>
    Private Sub RefreshDataControl()
        txtTenKM_V.aaText = ""
        dtpNgayBatDau.aaValue = Date.Now
        dtpNgayKetThuc.aaValue = Date.Now
        txtGhiChu.aaText = ""
    End Sub

    Private Sub EnableButton(ByVal Edit As Boolean, _
                               ByVal addNew As Boolean, _
                               ByVal Save As Boolean, _
                               ByVal Del As Boolean, _
                               ByVal Print As Boolean)
        btnF2.Enabled = Edit
        btnF3.Enabled = addNew
        btnF4.Enabled = Save
        btnF5.Enabled = Del
        ' Called after the flags are set, so the permission handling sees the states chosen here.
        Md07.sec.aaSetPermission(Me)
    End Sub

#End Region

#Region " GROUP CTRL DATA FROM INPUT"

    ''' <summary>
    ''' Applies the stored layout and then hides every column whose width is between 0 and 5.
    ''' Example: width 3 is hidden, while width 6 or -1 stays visible.
    ''' </summary>
    Private Sub formatgrid()
        Try
            g.Row = -1
            SetFormatGrid(g, "S07F_KhuyenMaiMaHang.g", Md07.obj, "v")

            Dim intFor As Integer
            For intFor = g.Cols.Fixed To g.Cols.Count - 1
                If g.Cols(intFor).Width <= 5 _
                And g.Cols(intFor).Width >= 0 Then
                    g.Cols(intFor).Visible = False
                End If
            Next

        Catch ex As Exception
            ' The error is only shown, not thrown, so loading continues with whatever layout g
            ' has.
            MessageBox.Show("Không lấy được định dạng lưới:" & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Collects every message rather than stopping at the first, and returns "" when all checks
    ''' pass. Record is set only once, so focus goes to the earliest failing field. For example, if
    ''' both the code and the name are empty, Record stays 1 and txtID2 gets focus.
    ''' </summary>
    Private Function CheckDataBeforeSave() As String
        Dim strMsg As String = ""

        Dim Record As Int32 = 0
        '-----------------------ktra trường mã-----------------------------
        '-----------------------ktra trường mã-----------------------------
        If txtID2.aaText = "" Then
            strMsg &= "Chưa nhập mã khuyến mãi." & vbCrLf
            If Record = 0 Then Record = 1
        End If
        Dim strResult As String = ""
        ' strResult is filled by the rule check and is appended after the prefix.
        If KiemTraQuyTacNhapMaChuongTrinh(txtID2.aaText, strResult) = False Then
            strMsg &= "Mã khuyến mãi " & strResult & vbCrLf
            If Record = 0 Then Record = 1
        End If
        '-----------------------ktra trường tên-----------------------------
        '-----------------------ktra trường tên-----------------------------
        If txtTenKM_V.aaText = "" Then
            strMsg &= "Chưa nhập tên khuyến mãi." & vbCrLf
            If Record = 0 Then Record = 2
        End If

        '-----------------------ktra dữ liệu chi tiết-----------------------------
        '-----------------------ktra dữ liệu chi tiết-----------------------------
        If dtItem.Select().Length = 0 Then strMsg &= "Lưới dữ liệu không có chi tiết." & vbCrLf

        '----------------------------------------------------------------------
        Select Case Record
            Case 1
                txtID2.Focus()
            Case 2
                txtTenKM_V.Focus()
        End Select
        Return strMsg
    End Function

    ''' <summary>
    ''' Marks the header Huy = 0 and LoaiKMai "KMMaHang" and copies txtID1 and txtID2 onto every
    ''' live item line, so the details carry the header's keys. Save calls it after ID allocation,
    ''' so newly assigned IDs are the ones copied.
    ''' </summary>
    Private Sub GetDataForSave()
        Try
            dtInfo.Rows(0).Item("Huy") = 0
            dtInfo.Rows(0).Item("LoaiKMai") = "KMMaHang"
            For Each dr As DataRow In dtItem.Rows
                ' Deleted rows are skipped because reading or writing their fields throws.
                If Not dr.RowState = DataRowState.Deleted And Not dr.RowState = DataRowState.Detached Then
                    dr.Item("ID1") = txtID1.aaText
                    dr.Item("ID2") = txtID2.aaText
                    dr.Item("Huy") = 0
                End If
            Next
            txtGhiChu.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " GROUP FUNCTION FOR"

    ''' <summary>
    ''' Makes up to four attempts (intFor 0 to 3). Each attempt opens a transaction, assigns IDs for
    ''' a new record, writes the header and then the items through UpdateTable, advances the
    ''' counters and commits. A failure rolls back and, for a new record, waits 1.5 seconds before
    ''' the next attempt. The final failure is rethrown to btnF4_Click.
    ''' </summary>
    Private Sub Save()
        Try
            Dim intTotalCount As Integer = 3
            For intFor As Integer = 0 To intTotalCount
                Try
                    '---------------Thực hiện lưu dữ liệu-----------------
                    Md07.obj.BeginTransaction()

                    '---------------Cấp mã và số công tờ------------------
                    If mode = CStatus_Form.Status_Form.Nothing And Md07.sdCT = True Then
                        ' sdCT comes from NewMode. When the counter supplied ID2 it is fetched
                        ' again here; otherwise the typed ID2 is kept and only ID1 is assigned.
                        ' Each attempt reads the counters afresh.
                        dtInfo.Rows(0)("ID1") = aaGetMaDVCS()
                        dtInfo.Rows(0)("ID2") = aaGetCongTo()
                        txtID1.aaText = dtInfo.Rows(0)("ID1")
                        txtID2.aaText = dtInfo.Rows(0)("ID2")
                    ElseIf mode = CStatus_Form.Status_Form.Nothing And Md07.sdCT = False Then
                        dtInfo.Rows(0)("ID1") = aaGetMaDVCS()
                        txtID1.aaText = dtInfo.Rows(0)("ID1")
                    End If

                    '---------------Gọi hàm lấy dữ liệu ------------------
                    GetDataForSave()

                    '---------------Gọi hàm lưu dữ liệu ------------------
                    Md07.obj.Add_NewCommand("select * from S07T_KhuyenMai", sys_ConData.sys_ConData.cmdType.Text)
                    Md07.obj.UpdateTable(Md07.obj.Get_NewCommand, dtInfo)

                    'save detail
                    Md07.obj.Add_NewCommand("Select * from S07T_KhuyenMai_MaHang", sys_ConData.sys_ConData.cmdType.Text)
                    Md07.obj.UpdateTable(Md07.obj.Get_NewCommand, dtItem)

                    '---------------Tăng số công tờ----------------------
                    If mode = CStatus_Form.Status_Form.Nothing And Md07.sdCT = True Then
                        ' Counters advance only after both tables are written and before the
                        ' commit, and only for a new record.
                        aaTangMaDVCS()
                        aaTangCongTo()
                    ElseIf mode = CStatus_Form.Status_Form.Nothing And Md07.sdCT = False Then
                        aaTangMaDVCS()
                    End If

                    Md07.obj.CommitTransaction()
                    Exit For
                Catch ex As Exception
                    Md07.obj.RollBackTransaction()
                    If mode = CStatus_Form.Status_Form.Nothing Then
                        ' AcceptChanges puts every row into Unchanged, which SetAdded requires.
                        ' The rows that remain become Added again, so the next attempt inserts
                        ' them instead of skipping rows the failed attempt had already accepted.
                        dtInfo.AcceptChanges()
                        dtInfo.Rows(0).SetAdded()

                        dtItem.AcceptChanges()
                        For Each dr As DataRow In dtItem.Rows
                            If Not dr.RowState = DataRowState.Deleted And Not dr.RowState = DataRowState.Detached Then
                                dr.SetAdded()
                            End If
                        Next

                        Threading.Thread.Sleep(1500)
                    End If
                    ' Example: a failure at intFor 3 is rethrown, while failures at 0 to 2 loop to
                    ' another attempt.
                    If intFor = intTotalCount Then
                        Throw ex
                    End If

                End Try
            Next intFor
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Marks the item lines and then the header with Huy = 1, matching on ID1 in one transaction.
    ''' Single quotes are doubled inside the literal. A failure rolls back and rethrows to
    ''' btnF5_Click, which keeps the form open.
    ''' </summary>
    Private Sub Delete()
        Try
            Md07.obj.BeginTransaction()
            Md07.obj.Add_NewCommand("Update S07T_KhuyenMai_MaHang set Huy = 1 where ID1=N'" & txtID1.aaText.Replace("'", "''") & "'", sys_ConData.sys_ConData.cmdType.Text)
            Md07.obj.ExecCommand_NoReturn(Md07.obj.Get_NewCommand)
            Md07.obj.Add_NewCommand("Update S07T_KhuyenMai set Huy = 1 where ID1=N'" & txtID1.aaText.Replace("'", "''") & "'", sys_ConData.sys_ConData.cmdType.Text)
            Md07.obj.ExecCommand_NoReturn(Md07.obj.Get_NewCommand)
            Md07.obj.CommitTransaction()
        Catch ex As Exception
            Md07.obj.RollBackTransaction()
            Throw ex
        End Try
    End Sub

#End Region

#Region "Cap so cong to"
    Private Function aaGetCongTo() As String
        Try
            ' Reads the number without advancing it; aaTangCongTo advances it after a save. The
            ' key "KMMaHang" matches LoaiKMai.
            Return Md07.fCT.aaGetCounter("KMMaHang")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub aaTangCongTo()
        Try
            Md07.fCT.aaGhiTangCounter("KMMaHang")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Function aaGetMaDVCS() As String
        Try
            ' Reads ID1 the same way; aaTangMaDVCS advances it after a save.
            Return Md07.fCT.aaGetMaDVCS("KMMaHang")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub aaTangMaDVCS()
        Try
            Md07.fCT.aaGhiTangMaDVCS("KMMaHang")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " GRID "

    ''' <summary>
    ''' Keeps STCK in step with TienCK. Any cell text other than "0" sets it True, so 5000 gives
    ''' True and 0 gives False.
    ''' </summary>
    Private Sub g_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles g.AfterEdit
        Try
            If Me.g.Cols(e.Col).Name.ToLower = "TienCK".ToLower Then
                If ((g(g.Row, "TienCK").ToString).Trim() <> "0") Then
                    g(g.Row, "STCK") = True
                Else
                    g(g.Row, "STCK") = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ''' <summary>
    ''' Enter in the MaHang column opens sf over dtHangHoa and passes the text being typed. The
    ''' fourth column gets width 0.
    ''' </summary>
    Private Sub g_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles g.KeyDownEdit
        Try
            If e.KeyCode = Keys.Enter Then
                If Me.g.Cols(e.Col).Name.ToLower = "MaHang".ToLower Then
                    sf.A_LoadInfo(dtHangHoa, "Mã hàng|Tên hàng|DVT|Giá bán sỉ", "150|200|40|0", "Search Hang Hoa", g.Editor.Text, "Code|Name", "dd/MM/yyyy", "#,##0.##")
                    sf.ShowDialog()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' When the typed code is not a Code in dtHangHoa, clears the code, TenHang and DVT and
    ''' restarts editing one column left of MaHang. Single quotes are doubled for the filter.
    ''' </summary>
    Private Sub sf_aaFormClose() Handles sf.aaFormClose
        Try
            If dtHangHoa.Select("Code='" & Replace(g.Editor.Text, "'", "''") & "'").Length = 0 Then
                g.Editor.Text = ""
                g(g.Row, "TenHang") = ""
                g(g.Row, "DVT") = ""
                g.StartEditing(g.Row, g.Cols("MaHang").Index - 1)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub sf_aaItemSelected(ByVal dr As System.Data.DataRow, ByVal Multi As Boolean) Handles sf.aaItemSelected
        Try
            ' The code being typed is not yet in dtItem, so only other rows are compared.
            Dim foundRows As DataRow() = dtItem.Select("MaHang='" & dr.Item("Code") & "'")
            If foundRows.Length = 0 Then
                ' The code goes into the editor and reaches the cell when editing ends. Blank CK,
                ' TienCK and STCK get 0, 0 and False, and a blank SoLuong gets 1, while existing
                ' values such as SoLuong 3 are kept.
                g.Editor.Text = dr.Item("Code")
                g(g.Row, "TenHang") = dr.Item("Name")
                g(g.Row, "DVT") = dr.Item("DVT")
                g(g.Row, "CK") = IIf(g(g.Row, "CK").ToString.Trim.Length = 0, 0, g(g.Row, "CK"))
                g(g.Row, "SoLuong") = IIf(g(g.Row, "SoLuong").ToString.Trim.Length = 0, 1, g(g.Row, "SoLuong"))
                g(g.Row, "TienCK") = IIf(g(g.Row, "TienCK").ToString.Trim.Length = 0, 0, g(g.Row, "TienCK"))
                g(g.Row, "STCK") = IIf(g(g.Row, "STCK").ToString.Trim.Length = 0, False, g(g.Row, "STCK"))
                g(g.Row, "ID1") = txtID1.aaText
                g.StartEditing(g.Row, g.Cols("DVT").Index)
            Else
                MessageBox.Show("Hàng hóa vừa chọn đã tồn tại trong danh sách khuyến mãi.", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
                g.Editor.Text = ""
                g.StartEditing(g.Row, g.Cols("MaHang").Index - 1)
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region " FORM MODE "

    'Hàm trạng thái thêm
    Private Sub NewMode()
        Try
            RefreshDataControl()
            mode = CStatus_Form.Status_Form.Nothing
            ' Clears both tables so rows from the previous record do not mix with the new load.
            dtInfo.Rows.Clear()
            dtItem.Rows.Clear()
            SetEnableControl(True)

            ' If the key finds a header row, the else branch turns this into an edit of that
            ' record.
            LoadOneItem(strID1, Md07.lg)
            If dtInfo.Rows.Count = 0 Then
                drInfo = dtInfo.NewRow
                ' Shows the next values without advancing them. An empty ID2 means no counter
                ' applies, so the user types it and sdCT is set False for Save.
                txtID1.aaText = aaGetMaDVCS()
                txtID2.aaText = aaGetCongTo()
                If txtID2.aaText <> "" Then
                    txtID2.Enabled = False
                    dtpNgayBatDau.Focus()
                    Md07.sdCT = True
                Else
                    txtID2.Enabled = True
                    Md07.sdCT = False
                End If

                ' The new row is filled from the freshly reset controls before it is added, so row
                ' 0 exists for GetDataForSave.
                GetDataFromControl(drInfo, Me)
                dtInfo.Rows.Add(drInfo)

                EnableButton(False, True, True, False, False)
            ElseIf dtInfo.Rows.Count > 0 Then
                '-------------mã bảng chính--------
                drInfo = dtInfo.Rows(0)
                ' An existing header means the record is edited, not created.
                mode = CStatus_Form.Status_Form.Edit
                SetDataControl()
                SetEnableControl(True)
                EnableButton(False, True, True, False, True)
                '-----------so cong to ------------
                If txtID2.aaText <> "" Then
                    txtID2.Enabled = False
                    dtpNgayBatDau.Focus()
                Else
                    txtID2.Enabled = True
                    txtID2.Focus()
                End If
            End If
            txtTenKM_V.Focus()
            ' Runs in both branches, so an existing record also shows the current user's employee
            ' as its creator.
            cboMaNVLap.aaValueCode = Md07.GetEmpID_byUser(Md07.obj, Md07.strUser, Md07.lg)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Hàm trạng thái chọn dòng
    Private Sub ReadOnlyMode()
        Try
            LoadOneItem(strID1, Md07.lg)
            If dtInfo.Rows.Count > 0 Then
                drInfo = dtInfo.Rows(0)
                mode = CStatus_Form.Status_Form.ReadOnly
                SetDataControl()
                SetEnableControl(False)
                ' Edit, New and Delete are enabled and Save is disabled; if no header is found,
                ' nothing is changed.
                EnableButton(True, True, False, True, False)

                '------------------số công tờ------------------
                txtID2.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Hàm trạng thái hiệu chỉnh
    Private Sub EditMode()
        Try
            ' Set before the reload so later saves take the edit path and skip ID allocation.
            mode = CStatus_Form.Status_Form.Edit
            LoadOneItem(strID1, Md07.lg)
            SetDataControl()
            SetEnableControl(True)
            EnableButton(False, True, True, False, True)

            '------------------số công tờ------------------
            txtID2.Enabled = False

            txtTenKM_V.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Hàm trạng thái lưu dữ liệu
    Private Sub SaveMode()
        SetEnableControl(False)
        EnableButton(True, True, False, True, True)
        txtID2.Enabled = False

        ' Mode Save keeps FormClosing from asking for confirmation.
        mode = CStatus_Form.Status_Form.Save
    End Sub

#End Region

#Region "Frmsearch"

    Private Sub S07F_KhuyenMaiMaHang_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Asks only while a record is new or being edited. The message and title are chosen by
        ' whether Md07.lg is "v".
        If mode = CStatus_Form.Status_Form.Nothing Or mode = CStatus_Form.Status_Form.Edit Then
            If MessageBox.Show(IIf(Md07.lg.ToLower = "v", Md07.MsgCloseV, Md07.MsgCloseE), IIf(Md07.lg.ToLower = "v", Md07.MsgTitleV, Md07.MsgTitleE), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub lnkRefesh_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRefesh.LinkClicked
        ' Reloads the lookup lists without resetting the dates.
        Setupform(1)
    End Sub
#End Region

    Public Enum SetFocus
        SearchForm
        EditGrid
    End Enum

End Class
