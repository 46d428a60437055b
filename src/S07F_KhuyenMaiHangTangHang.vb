' Maintains one "KMTangHang" promotion, in which buying listed goods earns free goods. The record
' is a master row (dtInfo, table S07T_KhuyenMai) plus detail lines shown in grid g (dtItem, table
' S07T_KhuyenMai_TangHang). A constructor stores the connection, security, language and user in
' module Md07 and picks the starting mode. Load then calls Setupform and either NewMode or
' ReadOnlyMode. F2 edits, F3 starts a new record, F4 validates and saves, and F5 marks the record
' cancelled. The mode field drives how Save assigns IDs, which buttons are enabled, and whether
' closing asks for confirmation.
Imports sys_ConData
Imports sys_InheritsForm
Imports sys_ExportExcel
Imports sys_COUNTER
Imports sys_Utility
Imports COMExcel = Microsoft.Office.Interop.Excel
Imports VB = Microsoft.VisualBasic
Imports sg_Sercurity
Imports sg_Controls
Imports S00_DanhMuc
Public Class S07F_KhuyenMaiHangTangHang
    Inherits sys_InheritsForm.Template_4
    Enum SetFocus
        SearchForm
        EditGrid
    End Enum
    ''' <summary>
    ''' Dữ liệu Master,Detail
    ''' </summary>
    Dim dtInfo, dtItem As DataTable

    ''' <summary>
    '''  Dòng dữ liệu thể hiện trên form
    ''' </summary>
    Dim drInfo As DataRow

    ''' <summary>
    ''' Dữ liệu của combo
    ''' </summary>
    Dim dtKhachHang, dtNV As DataTable

    ''' <summary>
    ''' Mã Phiếu
    ''' </summary>
    Dim strID1 As String = ""
    Dim dtHangHoa As DataTable
    ''' <summary>
    ''' Current form state. Load reads it to choose the first screen, Save reads it to decide
    ''' whether to generate IDs and reset row states, and FormClosing reads it to decide whether to
    ''' ask before closing.
    ''' </summary>
    Private mode As CStatus_Form.Status_Form
    ''' <summary>
    ''' Tìm kiếm cho nghiệp vụ độc lập
    ''' </summary>
    Public WithEvents sf As New sys_Utility.FormSearch
    Dim isChooseFirst As Boolean = False

    ''' <summary>
    ''' Khởi tạo form
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Md07.obj = New sys_ConData.sys_ConData()
        Md07.sec = New sg_Sercurity.sg_Sercurity(Md07.obj, Md07.strUser, "v")
        Md07.objDanhMuc = New S00_DanhMuc.S00C_DanhMuc(Md07.obj, Md07.lg)
        dtInfo = New DataTable()
        dtItem = New DataTable()
        dtKhachHang = New DataTable()
        dtNV = New DataTable()
        dtHangHoa = New DataTable
        Md07.fCT = New sys_cCounter(Md07.obj)
        Me.mode = CStatus_Form.Status_Form.AddNew_Mode
        sf = New sys_Utility.FormSearch
    End Sub

    ''' <summary>
    ''' Khởi tạo form
    ''' </summary>
    Public Sub New(ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String, ByVal User As String)
        MyBase.New()
        InitializeComponent()
        Md07.obj = objData
        Md07.sec = objSec
        Md07.objDanhMuc = New S00_DanhMuc.S00C_DanhMuc(Md07.obj, strLang)
        Md07.lg = strLang
        Md07.strUser = User
        Me.mode = CStatus_Form.Status_Form.AddNew_Mode
        Me.strID1 = ""
        Md07.fCT = New sys_cCounter()
        dtInfo = New DataTable()
        dtItem = New DataTable()
        dtKhachHang = New DataTable()
        dtNV = New DataTable()
        dtHangHoa = New DataTable
    End Sub

    ''' <summary>
    ''' Khởi tạo form truyền vào id sửa dữ liệu
    ''' </summary>
    Public Sub New(ByVal ID1 As String, ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String, ByVal User As String)
        MyBase.New()
        InitializeComponent()
        Me.strID1 = ID1
        Md07.obj = objData
        Md07.sec = objSec
        Md07.objDanhMuc = New S00_DanhMuc.S00C_DanhMuc(Md07.obj, strLang)
        Md07.lg = strLang
        Md07.strUser = User
        Me.mode = CStatus_Form.Status_Form.ReadOnly_Mode
        Md07.fCT = New sys_cCounter()
        dtInfo = New DataTable()
        dtItem = New DataTable()
        dtKhachHang = New DataTable()
        dtNV = New DataTable()
        dtHangHoa = New DataTable
    End Sub

    ''' <summary>
    ''' Stores the grid layout under the same key that formatgrid reads, so column widths and
    ''' visibility persist between sessions.
    ''' </summary>
    Private Sub S07F_KhuyenMaiHangTangHang_aaSaveFormatGrids(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.aaSaveFormatGrids
        sys_Utility.sys_Utility.SaveFormatGrid(g, "S07F_KhuyenMaiHangTangHang.g", Md07.obj)
    End Sub

    ''' <summary>
    ''' Combos are filled before security adjusts controls, and the mode then picks the first
    ''' screen. Any exception shows a message and closes the form.
    ''' </summary>
    Private Sub S07F_KhuyenMaiHangTangHang_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Setupform(0)
            Md07.sec.aaSet_Control(Me, Md07.lg)
            If Me.mode = CStatus_Form.Status_Form.AddNew_Mode Then
                NewMode()
            ElseIf Me.mode = CStatus_Form.Status_Form.ReadOnly_Mode Then
                ReadOnlyMode()
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each key calls its button handler only when that button is enabled and visible, so
    ''' EnableButton and the security permissions govern keyboard shortcuts too. For F4, focus first
    ''' moves to the button, taking it off whichever control is being edited before the save reads
    ''' values.
    ''' </summary>
    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F2 Then
            If Me.btnF2.Enabled = True And Me.btnF2.Visible = True Then Me.btnF2_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F3 Then
            If Me.btnF3.Enabled = True And Me.btnF3.Visible = True Then Me.btnF3_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F4 Then
            If Me.btnF4.Enabled = True And Me.btnF4.Visible = True Then
                Me.btnF4.Focus()
                Me.btnF4_Click(Nothing, Nothing)
            End If
        End If
        If e.KeyCode = Keys.F5 Then
            If Me.btnF5.Enabled = True And Me.btnF5.Visible = True Then Me.btnF5_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnF2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF2.Click
        EditMode()
    End Sub

    ''' <summary>
    ''' strID1 becomes the literal text "Nothing", so LoadOneItem searches for that ID; when no
    ''' master row comes back, NewMode builds a blank record.
    ''' </summary>
    Private Sub btnF3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF3.Click
        strID1 = "Nothing"
        NewMode()
    End Sub

    ''' <summary>
    ''' Removes empty grid rows, then validates. If validation passes, it copies the controls into
    ''' drInfo, saves, locks the form and remembers ID1 so a later F2 reloads the saved record. On
    ''' failure the mode is unchanged, so closing still prompts.
    ''' </summary>
    Private Sub btnF4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF4.Click
        Try
            Me.g.aaDeleteRowNull()
            Dim ErrorString As String = CheckDataBeforeSave()
            If ErrorString <> "" Then
                MessageBox.Show(ErrorString, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                GetDataControl()
                Me.Save()
                SaveMode()
                Me.strID1 = Me.txtID1.aaText
                MessageBox.Show("Lưu thành công!", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("Lưu thất bại!" + vbCrLf + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' F5 is enabled only in read-only and saved states, so once the delete succeeds, Close runs
    ''' without the unsaved-changes prompt.
    ''' </summary>
    Private Sub btnF5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF5.Click
        Try
            If MessageBox.Show("Bạn có chắc muốn xoá: " + Me.txtID2.aaText + " ?", "Thong Bao", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            Delete()
            MessageBox.Show("Xoá thành công!", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show("Xóa thất bại,lý do" + vbCrLf + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Adds one detail line from the quick-entry controls with quantity 1. The promotion group is
    ''' required, and so is the item.
    ''' </summary>
    Private Sub btnChonNhanh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChonNhanh.Click
        Try
            If Me.txtNhomKM.aaText.Trim.Length = 0 Then
                MessageBox.Show("Nhóm khuyến mãi không được bỏ trống.", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtNhomKM.Focus()
                Exit Sub
            End If
            If Me.cboMaHang.aaValueCode.ToString.Trim.Length = 0 Then
                MessageBox.Show("Mã hàng không được bỏ trống.", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.cboMaHang.Focus()
                Exit Sub
            End If
            Dim loc As String
            ' NhomKM is concatenated without quotes, so the group text must be numeric for the
            ' filter to parse; otherwise Select throws and the catch shows the error. For example,
            ' group 2, item A01 and the checkbox ticked give MaHang = 'A01' and NhomKM = 2 and
            ' Kmai = True. A matching line already present is silently ignored rather than
            ' duplicated.
            loc = "MaHang = '" & Me.cboMaHang.aaValueCode & "' and NhomKM = " & Me.txtNhomKM.aaText & " and Kmai = " & Me.chkHangKM.aaChecked
            If Not Me.dtItem.Select(loc).Length > 0 Then
                Dim dr As DataRow = dtItem.NewRow
                dr("NhomKM") = Me.txtNhomKM.aaText
                dr("MaHang") = Me.cboMaHang.aaValueCode
                dr("TenHang") = Me.cboMaHang.aaValueName
                dr("SoLuong") = 1
                dr("KMai") = Me.chkHangKM.aaChecked
                Me.dtItem.Rows.Add(dr)
                ' Merging is re-applied just as formatgrid does, so adjacent equal values, such as
                ' the same group number, display as one merged cell.
                Me.g.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Nodes

                Dim c As Integer
                For c = Me.g.Cols.Fixed To Me.g.Cols.Count - 1
                    Me.g.Cols(c).AllowMerging = True
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in the note field moves straight into editing the first data cell of the grid.
    ''' </summary>
    Private Sub txtGhiChu_aaKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGhiChu.aaKeyDown
        If e.KeyCode = Keys.Enter Then
            Me.g.StartEditing(g.Rows.Fixed, g.Cols.Fixed, ControlChars.NullChar)
        End If
    End Sub
#Region "Function"
    ''' <summary>
    ''' Kích hoạt control
    ''' </summary>
    Private Sub Setupform(ByVal Type As Integer)
        Try
            dtNV = Md07.objDanhMuc.GetCodeName_NhanVien
            Me.cboMaNVLap.aaDataSource = dtNV
            Me.cboMaHang.aaDataSource = Md07.objDanhMuc.GetCodeName_HangHoa_ThanhPham
            If Type = 0 Then
                Dim dttmp As New DataTable
                dttmp = Md07.objDanhMuc.GetCodeName_ThueSuat()
                Me.dtpNgayBatDau.aaValue = Date.Now
                Me.dtpNgayKetThuc.aaValue = Date.Now
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' LoadOneItem: get and update
    ''' </summary>
    ''' <param name="ID1">
    ''' 	item identify
    ''' </param>
    Private Sub LoadOneItem(ByVal ID1 As String, ByVal lang As String)
        Try
            Md07.GetItemKhuyenMaiHangTangHang(Me.dtInfo, Me.dtItem, ID1, lang)
            g.Redraw = False
            g.DataSource = dtItem
            formatgrid()
            g.Redraw = True
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 	get Data from control
    ''' </summary>
    Private Sub GetDataControl()
        If dtInfo.Rows.Count > 0 Then
            drInfo = dtInfo.Rows(0)
        End If
        sys_Utility.sys_Utility.GetDataFromControl(drInfo, Me)
    End Sub

    ''' <summary>
    ''' 	put Data to Control
    ''' </summary>
    Private Sub SetDataControl()
        If dtInfo.Rows.Count > 0 Then
            drInfo = dtInfo.Rows(0)
        End If
        sys_Utility.sys_Utility.SetDataToControl(drInfo, Me)
    End Sub

    ''' <param name="IsEnable"> Enable or Disable Control</param>
    Private Sub SetEnableControl(ByVal IsEnable As Boolean)
        sys_Utility.sys_Utility.Enable_Control(IsEnable, Me)
        g.AllowEditing = IsEnable
        g.AllowDelete = IsEnable
        g.AllowAddNew = False
    End Sub

#Region "RefreshDataControl -Làm rỗng control trước khi thực hiện thêm mới"

    Private Sub RefreshDataControl()
        Me.txtTenKM_V.aaText = ""
        Me.dtpNgayBatDau.aaValue = Date.Now
        Me.dtpNgayKetThuc.aaValue = Date.Now
        Me.txtGhiChu.aaText = ""
    End Sub
#End Region

#Region " EnableButton "

    ''' <summary>
    ''' EnableButton
    ''' Cho phép button hoạt động
    ''' </summary>
    ''' <remarks></remarks>
    ''' <param name="Edit"> </param>
    ''' <param name="addNew"> </param>
    ''' <param name="Save"> </param>
    ''' <param name="Del"> </param>
    Private Sub EnableButton(ByVal Edit As Boolean, ByVal addNew As Boolean, ByVal Save As Boolean, ByVal Del As Boolean, ByVal Print As Boolean)
        Me.btnF2.Enabled = Edit
        Me.btnF3.Enabled = addNew
        Me.btnF4.Enabled = Save
        Me.btnF5.Enabled = Del
        Md07.sec.aaSetPermission(Me)
    End Sub

#End Region


    ''' <summary>
    ''' Row = -1 clears the current row before the saved layout is applied. Any column saved with a
    ''' width from 0 to 5 is hidden, so narrowing a column to 5 or less hides it on the next load.
    ''' Errors are shown, not thrown, so the form still opens without the layout.
    ''' </summary>
    Private Sub formatgrid()
        Dim c As Integer

        Try
            Me.g.Row = -1
            sys_Utility.sys_Utility.SetFormatGrid(Me.g, "S07F_KhuyenMaiHangTangHang.g", Md07.obj, "v")
            For c = Me.g.Cols.Fixed To Me.g.Cols.Count - 1
                If g.Cols(c).Width <= 5 And g.Cols(c).Width >= 0 Then
                    g.Cols(c).Visible = False
                End If
            Next
            Me.g.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Nodes
            For c = Me.g.Cols.Fixed To Me.g.Cols.Count - 1
                Me.g.Cols(c).AllowMerging = True
            Next

        Catch ex As Exception
            MessageBox.Show("Không lấy được định dạng lưới:" + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

#Region "CheckDataBeforeSave"
    ''' <summary>
    ''' Returns all problems joined by line breaks; an empty result means the data may be saved. i
    ''' records the first field that failed, and ID2 wins over the name. For example, an empty ID2
    ''' and an empty name yield several messages, and focus goes to txtID2. The code-format rule is
    ''' checked even when ID2 is empty.
    ''' </summary>
    Private Function CheckDataBeforeSave() As String
        Dim i As Integer
        Dim strMsg As String = ""
        i = 0
        If Me.txtID2.aaText = "" Then
            strMsg = strMsg & "Chưa nhập mã khuyến mãi." + vbCrLf
            If i = 0 Then
                i = 1
            End If
        End If
        Dim strResult As String = ""
        If Not sys_Utility.sys_Utility.KiemTraQuyTacNhapMaChuongTrinh(Me.txtID2.aaText, strResult) Then
            strMsg = strMsg & "Mã khuyến mãi " & strResult + vbCrLf
            If i = 0 Then
                i = 1
            End If
        End If
        If Me.txtTenKM_V.aaText = "" Then
            strMsg = strMsg & "Chưa nhập tên khuyến mãi." + vbCrLf
            If i = 0 Then
                i = 2
            End If
        End If
        ' At least one line is required. Select leaves out the rows the user deleted.
        If Me.dtItem.Select().Length = 0 Then
            strMsg = strMsg & "Lưới dữ liệu không có chi tiết." + vbCrLf
        End If

        Select Case i
            Case 1
                Me.txtID2.Focus()
            Case 2
                Me.txtTenKM_V.Focus()
        End Select
        Return strMsg
    End Function
#End Region

    ''' <summary>
    ''' Marks the master as not cancelled and of type KMTangHang. It copies ID1 and ID2 into every
    ''' live detail line so the lines carry the master's keys. Deleted and detached rows are skipped
    ''' because reading or writing their fields throws.
    ''' </summary>
    Private Sub GetDataForSave()
        Dim dr As DataRow
        Try
            dtInfo.Rows(0)("Huy") = 0
            dtInfo.Rows(0)("LoaiKMai") = "KMTangHang"
            For Each dr In dtItem.Rows
                If Not dr.RowState = DataRowState.Deleted And Not dr.RowState = DataRowState.Detached Then
                    dr("ID1") = Me.txtID1.aaText
                    dr("ID2") = Me.txtID2.aaText
                    dr("Huy") = 0
                End If
            Next
            Me.txtGhiChu.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Tries up to four times (i from 0 to 3). Each attempt runs in one transaction. In add mode it
    ''' first takes fresh IDs from the counters, then writes the master and the detail lines through
    ''' the select commands. The counters are increased only after both writes succeed, and then the
    ''' transaction commits. The exception from the last attempt is rethrown.
    ''' </summary>
    Private Sub Save()
        Dim i, j As Integer
        Dim dr As DataRow
        Try
            j = 3
            For i = 0 To j
                Try
                    Md07.obj.BeginTransaction()
                    ' sdCT is set by NewMode: True when the counter supplied ID2, in which case
                    ' both IDs are regenerated; False when the user typed ID2, in which case only
                    ' ID1 is generated.
                    If Me.mode = CStatus_Form.Status_Form.AddNew_Mode And Md07.sdCT Then
                        dtInfo.Rows(0)("ID1") = aaGetMaDVCS()
                        dtInfo.Rows(0)("ID2") = aaGetCongTo()
                        Me.txtID1.aaText = dtInfo.Rows(0)("ID1")
                        Me.txtID2.aaText = dtInfo.Rows(0)("ID2")
                    ElseIf mode = CStatus_Form.Status_Form.AddNew_Mode And Not Md07.sdCT Then
                        dtInfo.Rows(0)("ID1") = aaGetMaDVCS()
                        Me.txtID1.aaText = dtInfo.Rows(0)("ID1")
                    End If
                    GetDataForSave()
                    Md07.obj.Add_NewCommand("select * from S07T_KhuyenMai", sys_ConData.sys_ConData.cmdType.Commandtext)
                    Md07.obj.UpdateTable(Md07.obj.Get_NewCommand, dtInfo)
                    Md07.obj.Add_NewCommand("Select * from S07T_KhuyenMai_TangHang", sys_ConData.sys_ConData.cmdType.Commandtext)
                    Md07.obj.UpdateTable(Md07.obj.Get_NewCommand, dtItem)
                    If Me.mode = CStatus_Form.Status_Form.AddNew_Mode And Md07.sdCT Then
                        aaTangMaDVCS()
                        aaTangCongTo()
                    ElseIf Me.mode = CStatus_Form.Status_Form.AddNew_Mode And Not Md07.sdCT Then
                        aaTangMaDVCS()
                    End If
                    Md07.obj.CommitTransaction()
                    Exit For
                Catch ex As Exception
                    Md07.obj.RollBackTransaction()
                    ' A failed update may leave rows in any state. AcceptChanges makes every row
                    ' Unchanged, which SetAdded requires, so the next attempt inserts the master
                    ' and all live lines again. The 1.5 second pause is applied only to add-mode
                    ' retries; edit-mode retries run immediately without resetting row states.
                    If Me.mode = CStatus_Form.Status_Form.AddNew_Mode Then
                        Me.dtInfo.AcceptChanges()
                        Me.dtInfo.Rows(0).SetAdded()
                        dtItem.AcceptChanges()
                        For Each dr In dtItem.Rows
                            If Not dr.RowState = DataRowState.Deleted And Not dr.RowState = DataRowState.Detached Then
                                dr.SetAdded()
                            End If
                        Next
                        System.Threading.Thread.Sleep(1500)
                    End If
                    If i = j Then
                        Throw ex
                    End If
                End Try
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is removed from the database. Huy is set to 1 on the detail lines and then on the
    ''' master for this ID1, inside one transaction, with single quotes doubled in the value. On
    ''' error it rolls back and rethrows.
    ''' </summary>
    Private Sub Delete()
        Try
            Md07.obj.BeginTransaction()
            Md07.obj.Add_NewCommand("Update S07T_KhuyenMai_TangHang set Huy = 1 where ID1=N'" & Replace(Me.txtID1.aaText, "'", "''") & "'", sys_ConData.sys_ConData.cmdType.Commandtext)
            Md07.obj.ExecCommand_NoReturn(Md07.obj.Get_NewCommand)
            Md07.obj.Add_NewCommand("Update S07T_KhuyenMai set Huy = 1 where ID1=N'" & Replace(Me.txtID1.aaText, "'", "''") & "'", sys_ConData.sys_ConData.cmdType.Commandtext)
            Md07.obj.ExecCommand_NoReturn(Md07.obj.Get_NewCommand)
            Md07.obj.CommitTransaction()
        Catch ex As Exception
            Md07.obj.RollBackTransaction()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads the next promotion number for KMTangHang without consuming it; Save consumes it
    ''' through aaTangCongTo.
    ''' </summary>
    Private Function aaGetCongTo() As String
        Try
            Return Md07.fCT.aaGetCounter("KMTangHang")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Advances the KMTangHang number counter. Save calls it only after both tables were written.
    ''' </summary>
    Private Sub aaTangCongTo()
        Try
            Md07.fCT.aaGhiTangCounter("KMTangHang")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads the next ID1 for KMTangHang without consuming it. NewMode uses it for display, and
    ''' Save reads it again on every add-mode attempt.
    ''' </summary>
    Private Function aaGetMaDVCS() As String
        Try
            Return Md07.fCT.aaGetMaDVCS("KMTangHang")
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Advances the KMTangHang ID1 counter after a successful write in add mode.
    ''' </summary>
    Private Sub aaTangMaDVCS()
        Try
            Md07.fCT.aaGhiTangMaDVCS("KMTangHang")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub sf_aaItemSelected(ByVal dr As System.Data.DataRow, ByVal Multi As Boolean) Handles sf.aaItemSelected
        Try

        Catch ex As Exception
            MessageBox.Show("Lỗi:" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub sf_aaItemUnSelected(ByVal dr As System.Data.DataRow, ByVal Multi As Boolean) Handles sf.aaItemUnSelected
        Try
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Empties both tables and loads strID1. If no master row comes back, it builds a new row. If
    ''' one comes back, it switches to edit mode on that record. In both paths the creator combo is
    ''' finally set to the logged-in user's employee.
    ''' </summary>
    Private Sub NewMode()
        Try
            RefreshDataControl()
            Me.mode = CStatus_Form.Status_Form.AddNew_Mode
            dtInfo.Rows.Clear()
            dtItem.Rows.Clear()

            SetEnableControl(True)
            LoadOneItem(Me.strID1, Md07.lg)
            If dtInfo.Rows.Count = 0 Then
                drInfo = dtInfo.NewRow
                Me.txtID1.aaText = Me.aaGetMaDVCS
                Me.txtID2.aaText = Me.aaGetCongTo

                ' A non-empty counter value means automatic numbering: ID2 is locked, and Save
                ' regenerates it. An empty value lets the user type the code, and sdCT tells Save
                ' to keep it.
                If Me.txtID2.aaText <> "" Then
                    Me.txtID2.Enabled = False
                    Me.dtpNgayBatDau.Focus()
                    Md07.sdCT = True
                Else
                    Me.txtID2.Enabled = True
                    Md07.sdCT = False

                End If
                ' get Data from Control
                ' when the user entered data into them.
                sys_Utility.sys_Utility.GetDataFromControl(drInfo, Me)
                'Add drInfo to dtInfo
                dtInfo.Rows.Add(drInfo)

                ' Enable the correct buttons for add mode
                ' Disable Delete, Print
                ' allowEdit=false
                EnableButton(False, True, True, False, False)
            ElseIf dtInfo.Rows.Count > 0 Then


                ' The requested ID already exists, so this is treated as editing it. The Delete
                ' button stays disabled.
                drInfo = dtInfo.Rows(0)
                Me.mode = CStatus_Form.Status_Form.Edit_Mode
                SetDataControl()
                SetEnableControl(True)
                EnableButton(False, True, True, False, True)

                If Me.txtID2.aaText <> "" Then
                    Me.txtID2.Enabled = False
                    Me.dtpNgayBatDau.Focus()
                Else
                    Me.txtID2.Enabled = True
                    Me.txtID2.Focus()

                End If
            End If
            Me.txtTenKM_V.Focus()
            Me.cboMaNVLap.aaValueCode = Md07.GetEmpID_byUser(Md07.obj, Md07.strUser, Md07.lg)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Shows the stored record with all inputs locked, enabling Edit, New and Delete. If the ID is
    ''' not found, the controls and buttons are left as they were.
    ''' </summary>
    Private Sub ReadOnlyMode()
        Try
            LoadOneItem(Me.strID1, Md07.lg)
            If dtInfo.Rows.Count > 0 Then
                drInfo = dtInfo.Rows(0)

                Me.mode = CStatus_Form.Status_Form.ReadOnly_Mode
                SetDataControl()
                SetEnableControl(False)
                EnableButton(True, True, False, True, False)
                Me.txtID2.Enabled = False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sửa
    ''' </summary>
    Private Sub EditMode()
        Try
            Me.mode = CStatus_Form.Status_Form.Edit_Mode
            LoadOneItem(Me.strID1, Md07.lg)
            SetDataControl()
            SetEnableControl(True)
            EnableButton(False, True, True, False, True)
            Me.txtID2.Enabled = False

            Me.txtTenKM_V.Focus()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    '''  Lưu xong
    ''' </summary>
    Private Sub SaveMode()

        SetEnableControl(False)
        EnableButton(True, True, False, True, True)
        Me.txtID2.Enabled = False
        Me.mode = CStatus_Form.Status_Form.Saved_Mode
    End Sub
#End Region

    ''' <summary>
    ''' Asks only while a record is being added or edited. A language of "v", in any letter case,
    ''' selects the Vietnamese text. Answering No cancels the close.
    ''' </summary>
    Private Sub S07F_KhuyenMaiHangTangHang_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.mode = CStatus_Form.Status_Form.AddNew_Mode Or (Me.mode = CStatus_Form.Status_Form.Edit_Mode) Then
            If MessageBox.Show(IIf(Md07.lg.ToLower = "v", Md07.MsgCloseV, Md07.MsgCloseE), IIf(Md07.lg.ToLower = "v", Md07.MsgTitleV, Md07.MsgTitleE), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reloads the employee and item lists without touching the dates or the entered data.
    ''' </summary>
    Private Sub lnkRefesh_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkRefesh.LinkClicked
        Setupform(1)
    End Sub
End Class
