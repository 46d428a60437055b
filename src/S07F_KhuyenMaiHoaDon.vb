' Runs an editor form for one header record and its detail grid, which GetItemKhuyenMaiHoaDon
' loads together into dtInfo and dtItem by ID1 and language. The constructor chosen sets the
' starting mode: NewMode with no ID, ViewMode with one. Load turns that into NewMode or
' ReadOnlyMode, which fill the controls and enable the F2–F5 buttons for that state. Saving runs
' CheckDataBeforeSave, GetDataControl and then Save, which writes both tables in one transaction
' and retries on failure. Delete sets Huy = 1 on both tables instead of removing rows, and the
' shared mode field decides how Save assigns IDs and whether closing asks for confirmation.
Imports S00_DanhMuc.S00C_DanhMuc
Imports sys_ConData.sys_ConData

Imports sg_Sercurity.sg_Sercurity
Imports sys_COUNTER.sys_cCounter
Imports sys_ExportExcel.sys_ExportExcel
Imports sys_Utility.sys_Utility
Imports sys_InheritsForm
Public Class S07F_KhuyenMaiHoaDon
    Inherits sys_InheritsForm.Template_4
    ''' <summary>
    ''' Header table; only row 0 is read or written, and drInfo points at it once it exists.
    ''' </summary>
    Dim dtInfo As DataTable
    Dim dtItem As DataTable
    Dim drInfo As DataRow
    Dim dtKhachHang As DataTable
    Dim dtNV As DataTable
    ''' <summary>
    ''' ID1 of the record to load; an empty value makes LoadOneItem return no header, so NewMode
    ''' starts a blank record.
    ''' </summary>
    Dim strID1 As String = ""
    Dim dtHangHoa As DataTable
    ''' <summary>
    ''' Current form state, read by Save (ID generation, retry reset) and FormClosing (confirmation
    ''' prompt).
    ''' </summary>
    Dim mode As CStatus_Form.Status_Form
    Enum SetFocus
        SearchForm = 0
        EditGrid = 1
    End Enum
    ''' <summary>
    ''' Stores the grid layout under the same key that formatgrid reads back.
    ''' </summary>
    Private Sub S07F_KhuyenMaiHoaDon_aaSaveFormatGrids(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.aaSaveFormatGrids
        SaveFormatGrid(g, "S07F_KhuyenMaiHoaDon.g", obj)
    End Sub
    Public WithEvents sf As New sys_Utility.FormSearch
    Dim isChooseFirst As Boolean = False
#Region "  Khoi -Tao Form "
    ''' <summary>
    ''' Parameterless constructor builds its own connection and security object from Md07 values,
    ''' and binds the counter to Md07.obj instead of the form's connection.
    ''' </summary>
    Public Sub New()
        InitializeComponent()


        obj = New sys_ConData.sys_ConData
        sec = New sg_Sercurity.sg_Sercurity(Md07.obj, Md07.strUser, "v")
        objDanhMuc = New S00_DanhMuc.S00C_DanhMuc(obj, lg)
        dtInfo = New DataTable
        dtItem = New DataTable
        dtKhachHang = New DataTable
        dtNV = New DataTable
        dtHangHoa = New DataTable
        fCT = New sys_COUNTER.sys_cCounter(Md07.obj)
        mode = CStatus_Form.Status_Form.NewMode
        sf = New sys_Utility.FormSearch
    End Sub

    ''' <summary>
    ''' Opens the form on a new record: mode is NewMode and strID1 is empty.
    ''' </summary>
    Public Sub New(ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String, ByVal User As String)
        InitializeComponent()
        obj = objData
        sec = objSec
        objDanhMuc = New S00_DanhMuc.S00C_DanhMuc(obj, strLang)
        lg = strLang
        strUser = User
        mode = CStatus_Form.Status_Form.NewMode
        strID1 = ""
        fCT = New sys_COUNTER.sys_cCounter
        dtInfo = New DataTable
        dtItem = New DataTable
        dtKhachHang = New DataTable
        dtNV = New DataTable
        dtHangHoa = New DataTable
    End Sub
    ''' <summary>
    ''' Opens an existing record by ID1 in read-only mode.
    ''' </summary>
    Public Sub New(ByVal ID1 As String, ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String, ByVal User As String)
        InitializeComponent()
        strID1 = ID1
        obj = objData
        sec = objSec
        objDanhMuc = New S00_DanhMuc.S00C_DanhMuc(obj, strLang)
        lg = strLang
        strUser = User
        mode = CStatus_Form.Status_Form.ViewMode
        fCT = New sys_COUNTER.sys_cCounter
        dtInfo = New DataTable
        dtItem = New DataTable
        dtKhachHang = New DataTable
        dtNV = New DataTable
        dtHangHoa = New DataTable
    End Sub
    ''' <summary>
    ''' Setupform(0) fills the employee list and dates before security settings are applied and the
    ''' mode-specific loader runs; any failure here shows the error and closes the form.
    ''' </summary>
    Private Sub S07F_KhuyenMaiHoaDon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Setupform(0)
            sec.aaSet_Control(Me, lg)
            If mode = CStatus_Form.Status_Form.NewMode Then
                NewMode()
            ElseIf mode = CStatus_Form.Status_Form.ViewMode Then
                ReadOnlyMode()
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Function keys act only when the matching button is both enabled and visible, so shortcuts
    ''' follow the same permission and mode rules as the buttons.
    ''' </summary>
    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            If btnF2.Enabled And btnF2.Visible Then btnF2_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F3 Then
            If btnF3.Enabled And btnF3.Visible Then btnF3_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F4 Then
            ' Focus moves to the save button first, so the control being edited loses focus before
            ' its value is read.
            If btnF4.Enabled And btnF4.Visible Then btnF4.Focus() : btnF4_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F5 Then
            If btnF5.Enabled And btnF5.Visible Then btnF5_Click(Nothing, Nothing)
        End If
    End Sub
#End Region

#Region "  Xu ly man hinh "

    Private Sub btnF2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF2.Click
        EditMode()
    End Sub
    Private Sub btnF3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF3.Click
        ' NewMode loads with this ID; if no header comes back it builds a blank record, otherwise
        ' it opens the returned one for editing.
        strID1 = "Nothing"
        NewMode()
    End Sub
    ''' <summary>
    ''' Empty grid rows are removed before validation, so a grid holding only blank rows fails the
    ''' detail check. On any error the mode is left unchanged and the form stays editable.
    ''' </summary>
    Private Sub btnF4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF4.Click
        Try

            g.aaDeleteRowNull()
            Dim msg As String = CheckDataBeforeSave()
            If msg <> "" Then
                MessageBox.Show(msg, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            'save
            GetDataControl()
            Save()
            'done
            SaveMode()
            ' Remembered so a later F2 reloads the record just saved.
            strID1 = txtID1.aaText
            MessageBox.Show("Lưu thành công!", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Lưu thất bại!" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub btnF5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF5.Click
        Try
            Dim msg As String
            ' The confirmation shows ID2, while Delete selects rows by ID1.
            msg = "Bạn có chắc muốn xoá: " & txtID2.aaText & " ?"
            If MessageBox.Show(msg, "Thong Bao", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub

            Delete()
            MessageBox.Show("Xoá thành công!", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' F5 is enabled only in view and saved states, neither of which makes FormClosing ask
            ' for confirmation.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Xóa thất bại,lý do" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region


    Private Sub txtGhiChu_aaKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGhiChu.aaKeyDown
        ' Enter in the last header field moves into the first editable grid cell.
        If e.KeyCode = Keys.Enter Then g.StartEditing(g.Rows.Fixed, g.Cols.Fixed)
    End Sub
#Region "  Khai bao bien "

    ''' <summary>
    ''' Type 0 (form load) also resets both dates to today; type 1 (refresh link) only reloads the
    ''' employee list.
    ''' </summary>
    Private Sub Setupform(ByVal Type As Int32)
        Try
            dtNV = objDanhMuc.GetCodeName_NhanVien
            cboMaNVLap.aaDataSource = dtNV
            If Type = 0 Then
                Dim dtThue As New DataTable
                dtThue = objDanhMuc.GetCodeName_ThueSuat
                dtpNgayBatDau.aaValue = Date.Now
                dtpNgayKetThuc.aaValue = Date.Now
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "  khai bao nut chuc nang "

#Region " Doc,set ,getdata,focus "

    Private Sub LoadOneItem(ByVal ID1 As String, ByVal lang As String)
        Try

            ' Fills both tables for the given ID and language; an empty dtInfo afterwards means no
            ' record was found.
            GetItemKhuyenMaiHoaDon(dtInfo, dtItem, ID1, lang)

            ' Drawing is suspended while the grid is rebound and its layout applied.
            g.Redraw = False
            g.DataSource = dtItem
            formatgrid()
            g.Redraw = True
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub GetDataControl()

        ' If dtInfo is empty, drInfo keeps whatever row it referenced before.
        If dtInfo.Rows.Count > 0 Then drInfo = dtInfo.Rows(0)
        'Call  thu tucj getdatacotrol dung chung
        GetDataFromControl(drInfo, Me)

    End Sub

    Private Sub SetDataControl()

        If dtInfo.Rows.Count > 0 Then drInfo = dtInfo.Rows(0)
        'call  thu tuc setdatacontrol  dung chung
        SetDataToControl(drInfo, Me)

    End Sub

    ''' <summary>
    ''' Header controls and grid editing are switched together, so the grid is never editable while
    ''' the header is locked, or the reverse.
    ''' </summary>
    Private Sub SetEnableControl(ByVal IsEnable As Boolean)
        Enable_Control(IsEnable, Me)
        g.AllowEditing = IsEnable
        g.AllowDelete = IsEnable
        g.AllowAddNew = IsEnable
    End Sub

    ''' <summary>
    ''' Only name, dates and note are reset; NewMode fills the ID fields separately.
    ''' </summary>
    Private Sub RefreshDataControl()
        txtTenKM_V.aaText = ""
        dtpNgayBatDau.aaValue = Date.Now
        dtpNgayKetThuc.aaValue = Date.Now
        txtGhiChu.aaText = ""

    End Sub

    ''' <summary>
    ''' After the mode-based enabling, the security object applies its own permission settings to
    ''' the form.
    ''' </summary>
    Private Sub EnableButton(ByVal Edit As Boolean, ByVal addNew As Boolean, ByVal Save As Boolean, ByVal Del As Boolean, ByVal Print As Boolean)
        btnF2.Enabled = Edit
        btnF3.Enabled = addNew
        btnF4.Enabled = Save
        btnF5.Enabled = Del
        sec.aaSetPermission(Me)
    End Sub

    Private Sub formatgrid()
        Try
            ' The selection is cleared before the stored layout is applied.
            g.Row = -1 : SetFormatGrid(g, "S07F_KhuyenMaiHoaDon.g", obj, "v")
            For i As Int32 = g.Cols.Fixed To g.Cols.Count - 1
                ' A stored width from 0 to 5 hides the column: width 3 is hidden, width 6 stays
                ' visible, and a negative width is left visible.
                If g.Cols(i).Width <= 5 And g.Cols(i).Width >= 0 Then g.Cols(i).Visible = False
            Next
        Catch ex As Exception
            MessageBox.Show("Không lấy được định dạng lưới:" & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "  Kiem tra Luu xoa  "

    'kiem tra rang buoc nhap lieu khi save 
    Private Function CheckDataBeforeSave() As String
        ' msg collects one line per failed rule; iResult records the first failing header field so
        ' focus goes there (1 = ID2, 2 = name). A grid failure moves no focus.
        Dim msg As String = ""
        Dim iResult As Int32 = 0
        'Key
        If txtID2.aaText = "" Then msg = msg & "Chưa nhập mã khuyến mãi." & vbCrLf : If iResult = 0 Then iResult = 1
        Dim Err_code As String = ""

        ' The rule check returns the reason in Err_code, which is appended after the label.
        If KiemTraQuyTacNhapMaChuongTrinh(txtID2.aaText, Err_code) = False Then
            msg &= "Mã khuyến mãi " & Err_code & vbCrLf
            If iResult = 0 Then iResult = 1
        End If

        'name
        If txtTenKM_V.aaText = "" Then msg = msg & "Chưa nhập tên khuyến mãi." & vbCrLf : If iResult = 0 Then iResult = 2
        'grid
        If dtItem.Select().Length = 0 Then msg = msg & "Lưới dữ liệu không có chi tiết." & vbCrLf
        'checkfocus
        Select Case iResult
            Case 1
                txtID2.Focus()
            Case 2
                txtTenKM_V.Focus()
        End Select

        Return msg
    End Function

    ''' <summary>
    ''' Stamps the header as active with its type code, and copies both IDs into every live detail
    ''' row so details stay tied to the header. Deleted and detached rows are skipped because
    ''' writing their fields would throw.
    ''' </summary>
    Private Sub GetDataForSave()
        Try
            dtInfo.Rows(0).Item("Huy") = 0
            dtInfo.Rows(0).Item("LoaiKMai") = "KMHoaDon"
            For Each dr As DataRow In dtItem.Rows
                If dr.RowState <> DataRowState.Deleted And dr.RowState <> DataRowState.Detached Then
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

    ''' <summary>
    ''' Makes up to four attempts (iresult 0 to 3). In NewMode each attempt gets ID1, and ID2 when
    ''' sdCT is set, from the counters. It writes the header and then the details, advances the
    ''' counters, and commits only after all of that succeeds.
    ''' </summary>
    Private Sub Save()
        Try
            Dim icount, iresult As Int32
            icount = 3
            'save
            For iresult = 0 To icount
                Try

                    obj.BeginTransaction()
                    ' sdCT is set by NewMode when the counter produced an ID2, which then locks
                    ' txtID2.
                    If mode = CStatus_Form.Status_Form.NewMode And sdCT = True Then
                        dtInfo.Rows(0)("ID1") = aaGetMaDVCS()
                        dtInfo.Rows(0)("ID2") = aaGetCongTo()
                        txtID1.aaText = dtInfo.Rows(0)("ID1")
                        txtID2.aaText = dtInfo.Rows(0)("ID2")
                    ElseIf mode = CStatus_Form.Status_Form.NewMode And sdCT = False Then
                        dtInfo.Rows(0)("ID1") = aaGetMaDVCS()
                        txtID1.aaText = dtInfo.Rows(0)("ID1")
                    End If
                    GetDataForSave()
                    ' Header and detail updates run on the same connection inside the open
                    ' transaction, so a failure in either rolls back both.
                    obj.Add_NewCommand("select * from S07T_KhuyenMai", sys_ConData.sys_ConData.cmdType.Text)
                    obj.UpdateTable(obj.Get_NewCommand, dtInfo)
                    obj.Add_NewCommand("Select * from S07T_KhuyenMai_HoaDon", sys_ConData.sys_ConData.cmdType.Text)
                    obj.UpdateTable(obj.Get_NewCommand, dtItem)

                    ' Counters advance only after both tables were written, inside the same
                    ' transaction, so a rollback leaves them unchanged.
                    If mode = CStatus_Form.Status_Form.NewMode And sdCT = True Then
                        aaTangMaDVCS()
                        aaTangCongTo()
                    ElseIf mode = CStatus_Form.Status_Form.NewMode And sdCT = False Then
                        aaTangMaDVCS()
                    End If

                    obj.CommitTransaction()
                    Exit For
                Catch ex As Exception
                    ' After a rollback in NewMode, the header and every live detail row are marked
                    ' Added again so the next attempt re-inserts them instead of treating them as
                    ' existing. The pause gives the next attempt, which re-reads the counters, a
                    ' delay before retrying.
                    obj.RollBackTransaction()
                    If mode = CStatus_Form.Status_Form.NewMode Then
                        dtInfo.AcceptChanges()
                        dtInfo.Rows(0).SetAdded()
                        dtItem.AcceptChanges()
                        For Each dr As DataRow In dtItem.Rows
                            If dr.RowState <> DataRowState.Deleted And dr.RowState <> DataRowState.Detached Then
                                dr.SetAdded()
                            End If
                        Next
                        Threading.Thread.Sleep(1500)
                    End If
                    ' Only the last attempt rethrows, so btnF4 reports the failure after all four
                    ' attempts have failed.
                    If iresult = icount Then
                        Throw ex
                    End If
                End Try
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Soft delete: the details and then the header get Huy = 1 for the current ID1, inside one
    ''' transaction. Single quotes in the ID are doubled inside the literal.
    ''' </summary>
    Private Sub Delete()
        Try

            obj.BeginTransaction()
            'Delete save record into database.
            obj.Add_NewCommand("Update S07T_KhuyenMai_HoaDon set Huy = 1 where ID1=N'" & Replace(txtID1.aaText, "'", "''") & "'", sys_ConData.sys_ConData.cmdType.Text)
            obj.ExecCommand_NoReturn(obj.Get_NewCommand)
            obj.Add_NewCommand("Update S07T_KhuyenMai set Huy = 1 where ID1=N'" & Replace(txtID1.aaText, "'", "''") & "'", sys_ConData.sys_ConData.cmdType.Text)
            obj.ExecCommand_NoReturn(obj.Get_NewCommand)
            obj.CommitTransaction()

        Catch ex As Exception
            obj.RollBackTransaction()
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Reads the next ID2 from the counter keyed "KMHoaDon"; aaTangCongTo advances that same
    ''' counter after a successful insert.
    ''' </summary>
    Private Function aaGetCongTo() As String
        Try
            Return fCT.aaGetCounter("KMHoaDon")
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Private Sub aaTangCongTo()
        Try
            fCT.aaGhiTangCounter("KMHoaDon")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Reads ID1 from the counter keyed "KMHoaDon"; aaTangMaDVCS advances it once the save has
    ''' written both tables.
    ''' </summary>
    Private Function aaGetMaDVCS() As String
        Try
            Return fCT.aaGetMaDVCS("KMHoaDon")
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Private Sub aaTangMaDVCS()
        Try
            fCT.aaGhiTangMaDVCS("KMHoaDon")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region



#End Region

#Region " Xu ly luoi "


    ''' <summary>
    ''' Editing TienCK sets the STCK flag from its text: "50000" gives True and "0" gives False, and
    ''' any text other than exactly "0" gives True. Editing either value bound fills an empty CK or
    ''' TienCK with 0.
    ''' </summary>
    Private Sub g_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles g.AfterEdit
        Try
            If g.Cols(e.Col).Name.ToLower = "TienCK".ToLower Then
                If g.Item(g.Row, "TienCK").ToString.Trim <> "0" Then
                    g.Item(g.Row, "STCK") = True
                Else
                    g.Item(g.Row, "STCK") = False
                End If
            ElseIf g.Cols(e.Col).Name.ToLower = "TuGiaTri".ToLower Or g.Cols(e.Col).Name.ToLower = "DenGiaTri".ToLower Then
                g.Item(g.Row, "CK") = IIf(IsDBNull(g.Item(g.Row, "CK")) = True, 0, g.Item(g.Row, "CK"))
                g.Item(g.Row, "TienCK") = IIf(IsDBNull(g.Item(g.Row, "TienCK")) = True, 0, g.Item(g.Row, "TienCK"))
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Handlers for rows picked or unpicked in the shared search form.
    ''' </summary>
    Private Sub sf_aaItemSelected(ByVal dr As DataRow, ByVal Multi As Boolean) Handles sf.aaItemSelected
        Try
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub sf_aaItemUnSelected(ByVal dr As DataRow, ByVal Multi As Boolean) Handles sf.aaItemUnSelected
        Try
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " Change Mode "

    ''' <summary>
    ''' Clears both tables and loads by strID1. With no header returned, it creates a row from the
    ''' controls with counter-supplied IDs; an empty counter ID2 unlocks txtID2 for manual entry and
    ''' clears sdCT. If a record is returned, the form switches to EditMode on it.
    ''' </summary>
    Private Sub NewMode()
        Try

            'refesh
            RefreshDataControl()
            'new
            mode = CStatus_Form.Status_Form.NewMode
            dtInfo.Rows.Clear()
            dtItem.Rows.Clear()
            'enable
            SetEnableControl(True)
            LoadOneItem(strID1, lg)

            If dtInfo.Rows.Count = 0 Then
                drInfo = dtInfo.NewRow
                txtID1.aaText = aaGetMaDVCS()
                txtID2.aaText = aaGetCongTo()
                If txtID2.aaText <> "" Then
                    txtID2.Enabled = False
                    dtpNgayBatDau.Focus()
                    sdCT = True
                Else
                    txtID2.Enabled = True
                    sdCT = False
                End If
                ' The new header row takes its values from the freshly reset controls before it is
                ' added to dtInfo.
                GetDataFromControl(drInfo, Me)
                dtInfo.Rows.Add(drInfo)
                EnableButton(False, True, True, False, False)
            Else
                If dtInfo.Rows.Count > 0 Then
                    drInfo = dtInfo.Rows(0)
                    mode = CStatus_Form.Status_Form.EditMode
                    SetDataControl()
                    SetEnableControl(True)
                    EnableButton(False, True, True, False, True)
                    If txtID2.aaText <> "" Then
                        txtID2.Enabled = False
                        dtpNgayBatDau.Focus()
                    Else
                        txtID2.Enabled = True
                        txtID2.Focus()
                    End If
                End If
            End If
            txtTenKM_V.Focus()
            ' The creator combo defaults to the employee code linked to the logged-in user.
            cboMaNVLap.aaValueCode = GetEmpID_byUser(obj, strUser, lg)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' If no header is found, controls and buttons keep their designer state and mode stays
    ''' ViewMode.
    ''' </summary>
    Private Sub ReadOnlyMode()
        Try
            LoadOneItem(strID1, lg)
            If dtInfo.Rows.Count > 0 Then
                drInfo = dtInfo.Rows(0)
                mode = CStatus_Form.Status_Form.ViewMode
                SetDataControl()
                SetEnableControl(False)
                EnableButton(True, True, False, True, False)
                txtID2.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reloads from the database, so unsaved changes are discarded. ID2 is locked because it is
    ''' part of the saved key.
    ''' </summary>
    Private Sub EditMode()
        Try

            mode = CStatus_Form.Status_Form.EditMode
            LoadOneItem(strID1, lg)
            SetDataControl()
            SetEnableControl(True)
            EnableButton(False, True, True, False, True)
            txtID2.Enabled = False
            txtTenKM_V.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' SaveMode is neither New nor Edit, so closing the form after a save asks for no confirmation.
    ''' </summary>
    Private Sub SaveMode()
        SetEnableControl(False)
        EnableButton(True, True, False, True, True)
        txtID2.Enabled = False
        mode = CStatus_Form.Status_Form.SaveMode
    End Sub

    ''' <summary>
    ''' Unsaved work is possible only in New and Edit modes; the prompt text follows lg, with "v"
    ''' choosing the Vietnamese messages.
    ''' </summary>
    Private Sub S07F_KhuyenMaiHoaDon_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If mode = CStatus_Form.Status_Form.NewMode Or mode = CStatus_Form.Status_Form.EditMode Then
            If MessageBox.Show(IIf(lg.ToLower = "v", MsgCloseV, MsgCloseE), IIf(lg.ToLower = "v", MsgTitleV, MsgTitleE), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Reloads only the employee list, keeping the entered dates.
    ''' </summary>
    Private Sub lnkRefesh_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRefesh.LinkClicked
        Setupform(1)
    End Sub

End Class
