' Drives a Windows Forms screen for adding, viewing, editing and deleting one VIP card row of
' table S07T_TheVip. A constructor picks the start mode, and the Load handler loads the discount
' bands, then enters NewMode or ReadOnlyMode. The F2–F5 buttons move between EditMode, NewMode,
' save and delete, and Mode decides whether Save inserts and whether closing asks for
' confirmation. Field values travel from the controls into drInfo, a row of dtInfo, and dtInfo is
' then written back inside a transaction together with the "TheVip" counter increment.
Imports sys_utility.sys_Utility
Imports sys_InheritsForm.CStatus_Form
Imports sg_Sercurity.sg_Sercurity
Imports sys_ConData.sys_ConData
Imports sys_COUNTER.sys_cCounter
Imports sys_InheritsForm
Imports S00_DanhMuc

Public Class S07F_TheVip
    Private sec As sg_Sercurity.sg_Sercurity
    Private o As sys_ConData.sys_ConData
    ''' <summary>
    ''' Language code; lower-case "v" picks the Vietnamese closing prompt and any other value the
    ''' English one.
    ''' </summary>
    Public lg As String = "v"
    Private strUser As String = ""
    Private strMaThe As String

    Private dtInfo As DataTable
    Private Mode As CStatus_Form.Status_Form
    Private drInfo As DataRow
    Private fCT As sys_COUNTER.sys_cCounter
    ''' <summary>
    ''' True when the card code was filled from the "TheVip" counter, so Save takes a fresh counter
    ''' value instead of user input.
    ''' </summary>
    Private sdCT As Boolean = False
    ''' <summary>
    ''' Discount bands with TuGiaTri, DenGiaTri and ChietKhau columns, used by
    ''' txtSoDiemMacDinh_Validated.
    ''' </summary>
    Private dtMucChietKhau As DataTable

#Region " Khoi tao Form "

    ''' <summary>
    ''' Builds its own data and security objects and opens in add mode.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        o = New sys_ConData.sys_ConData
        sec = New sg_Sercurity.sg_Sercurity()
        lg = "v"
        Mode = CStatus_Form.Status_Form.aaAdd
        strMaThe = ""
        fCT = New sys_COUNTER.sys_cCounter
    End Sub
    Public Sub New(ByVal objData As sys_ConData.sys_ConData,
                   ByVal objSec As sg_Sercurity.sg_Sercurity,
                   ByVal strLang As String,
                   ByVal User As String)
        MyBase.New()
        InitializeComponent()
        sec = objSec
        o = objData
        lg = strLang
        strUser = User
        Mode = CStatus_Form.Status_Form.aaAdd
        strMaThe = ""
        fCT = New sys_COUNTER.sys_cCounter
    End Sub

    ''' <summary>
    ''' Opens the card with code MaThe in view mode.
    ''' </summary>
    Public Sub New(ByVal MaThe As String,
                   ByVal objData As sys_ConData.sys_ConData,
                   ByVal objSec As sg_Sercurity.sg_Sercurity,
                   ByVal strLang As String,
                   ByVal User As String)
        MyBase.New()
        InitializeComponent()
        strMaThe = MaThe
        sec = objSec
        o = objData
        lg = strLang
        strUser = User
        Mode = CStatus_Form.Status_Form.aaView
        fCT = New sys_COUNTER.sys_cCounter
    End Sub

    ''' <summary>
    ''' Any exception from loading or entering the first mode closes the form.
    ''' </summary>
    Private Sub S07F_TheVip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadData()
            If Mode = CStatus_Form.Status_Form.aaAdd Then
                NewMode()
            ElseIf Mode = CStatus_Form.Status_Form.aaView Then
                ReadOnlyMode()
            End If
            sec.aaSet_Control(Me, lg)
        Catch EX As Exception
            Me.Close()
        End Try
    End Sub

#End Region

#Region " Cac ham xu ly "
    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            If btnF2.Enabled And btnF2.Visible Then btnF2_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F3 Then
            If btnF3.Enabled And btnF3.Visible Then btnF3_Click(Nothing, Nothing)
        End If
        ' Moving focus to btnF4 first makes the control being edited lose focus, so its Validated
        ' handler can update related fields before the save reads them.
        If e.KeyCode = Keys.F4 Then
            If btnF4.Enabled And btnF4.Visible Then
                btnF4.Focus()
                btnF4_Click(Nothing, Nothing)
            End If

        End If
        If e.KeyCode = Keys.F5 Then
            If btnF5.Enabled And btnF5.Visible Then btnF5_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub btnF2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF2.Click
        EditMode()
    End Sub

    Private Sub btnF3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF3.Click
        ' GetData then looks up the literal code "Nothing", and NewMode takes the add branch only
        ' if no card has that code.
        strMaThe = "Nothing"
        NewMode()
    End Sub

    ''' <summary>
    ''' The order matters: validation first, then copying the controls into drInfo, then Save pushes
    ''' dtInfo to the database. strMaThe is updated only after a successful save, so later reloads
    ''' find the saved card.
    ''' </summary>
    Private Sub btnF4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF4.Click
        Try
            Dim msg As String = CheckDataBeforeSave()
            If msg <> "" Then
                MsgBox(msg, MsgBoxStyle.OkOnly, "Thong Bao")
                Exit Sub
            End If
            GetDataControl()
            Save()
            SaveMode()
            strMaThe = txtMaThe.aaText
            MsgBox("Lưu thành công!", MsgBoxStyle.OkOnly, "Thong Bao")
        Catch ex As Exception
            MsgBox("Lưu thất bại!" & ControlChars.CrLf & ex.Message, MsgBoxStyle.OkOnly, "Thong Bao")
        End Try
    End Sub

    Private Sub btnF5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF5.Click
        Try
            If MsgBox("Bạn có chắc muốn xoá: " & txtMaThe.aaText & " ?", MsgBoxStyle.YesNo, "Thong Bao") = MsgBoxResult.No Then Exit Sub
            Delete()
            MsgBox("Xoá thành công!", MsgBoxStyle.OkOnly, "Thong Bao")
            Me.Close()
        Catch ex As Exception
            MsgBox("Xoá thất bại, lý do:" & ControlChars.CrLf & ex.Message, MsgBoxStyle.OkOnly, "Thong Bao")
        End Try
    End Sub

    Private Function GetCongTo() As String
        Return fCT.aaGetCounter("TheVip")
    End Function

    Private Sub TangCongTo()
        fCT.aaGhiTangCounter("TheVip")
    End Sub


    ''' <summary>
    ''' Type 0 also resets the three date pickers. If the current year is N, the expiry date becomes
    ''' 31 December of year N+5. Errors are shown and rethrown to the caller.
    ''' </summary>
    Private Sub LoadData(Optional ByVal Type As Integer = 0)
        Try
            Dim cKM As New CKhuyenMai(o)
            'Type = 0: Load du lieu control, load du lieu bang
            'Type = 1: Load du lieu bang
            If Type = 0 Then
                dtpNgayPhatHanh.aaValue = Now
                dtpNgayTao.aaValue = Now
                dtpNgayHetHan.aaValue = New Date(Date.Now.Year + 5, 12, 31)
                dtMucChietKhau = Md07.GetDataMucChietKhau(o)
            Else
                dtMucChietKhau = Md07.GetDataMucChietKhau(o)
            End If
        Catch ex As Exception
            MsgBox("Không lấy được dữ liệu.", MsgBoxStyle.OkOnly, "Thong bao")
            Throw ex
        End Try
    End Sub

    Private Sub GetData()
        Try
            ' Doubling single quotes keeps the code inside the N'...' literal. The table holds the
            ' matching rows, and the rest of the form uses only row 0.
            dtInfo = o.ExecQuery_ReturnTable("select * from dbo.S07T_TheVip where MaThe=N'" & Replace(strMaThe, "'", "''") & "'")
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub GetDataControl()
        GetDataFromControl(drInfo, Me)
    End Sub

    Private Sub SetDataControl()
        SetDataToControl(drInfo, Me)
    End Sub

    Private Sub SetEnableControl(ByVal IsEnable As Boolean)
        Enable_Control(IsEnable, Me)
    End Sub

    ''' <summary>
    ''' The arguments map to F2 edit, F3 add, F4 save and F5 delete, in that order, and
    ''' sec.aaSetPermission is applied after they are set.
    ''' </summary>
    Private Sub EnableButton(ByVal Sua As Boolean, ByVal Them As Boolean, ByVal Luu As Boolean, ByVal Xoa As Boolean)
        btnF2.Enabled = Sua
        btnF3.Enabled = Them
        btnF4.Enabled = Luu
        btnF5.Enabled = Xoa
        sec.aaSetPermission(Me)
    End Sub

    ''' <summary>
    ''' Every failing check adds a line to the message, but flag keeps only the first failure so
    ''' that its control gets focus. For example, an empty name plus an empty issue date gives flag
    ''' 2, which focuses txtTenThe_V. An empty return means the data may be saved.
    ''' </summary>
    Private Function CheckDataBeforeSave() As String
        Dim flag As Integer
        Dim message As String = ""
        flag = 0
        If txtMaThe.aaText = "" Then
            message = "Chưa nhập mã thẻ." & ControlChars.CrLf
            If flag = 0 Then flag = 1
        End If

        Dim msg As String = ""
        If KiemTraQuyTacNhapMaChuongTrinh(txtMaThe.aaText, msg) = False Then
            message &= "Mã thẻ " & msg & ControlChars.CrLf
            If flag = 0 Then flag = 1
        End If

        If txtTenThe_V.aaText = "" Then
            message = message & "Tên thẻ không được bỏ trống." & ControlChars.CrLf
            If flag = 0 Then flag = 2
        End If

        ' The date 1900-01-01 is treated as an empty issue date.
        If dtpNgayPhatHanh.aaValue = CDate("01/01/1900") Then
            message = message & "Ngày phát hành không được bỏ trống."
            If flag = 0 Then flag = 4
        End If
        Select Case flag
            Case 1
                txtMaThe.Focus()
            Case 2
                txtTenThe_V.Focus()
            Case 4
                dtpNgayPhatHanh.Focus()
        End Select

        Return message
    End Function

    Private Sub Save()
        Try
            ' For an auto-coded new card, the counter is read again at save time, and
            ' drInfo("MaThe") is overwritten after GetDataControl has already copied the controls.
            If ((Mode = CStatus_Form.Status_Form.aaAdd) And sdCT) Then
                txtMaThe.aaText = GetCongTo()
                drInfo("MaThe") = txtMaThe.aaText
            End If
            o.BeginTransaction()
            o.Add_NewCommand("select * from S07T_TheVip", sys_ConData.sys_ConData.cmdType.Text)
            o.UpdateTable(o.Get_NewCommand, dtInfo)
            ' The counter increment shares the transaction with the insert, so a rollback undoes
            ' both.
            If Mode = CStatus_Form.Status_Form.aaAdd Then TangCongTo()
            o.CommitTransaction()
        Catch ex As Exception
            o.RollBackTransaction()
            If Mode = CStatus_Form.Status_Form.aaAdd Then
                ' These calls put row 0 back into the Added state, so the next save sends it as an
                ' insert again.
                dtInfo.AcceptChanges()
                dtInfo.Rows(0).SetAdded()
            End If
            Throw ex
        End Try
    End Sub

    Private Sub Delete()
        Try
            o.BeginTransaction()
            ' Deletes by the code shown in txtMaThe, not by strMaThe.
            o.Add_NewCommand("delete S07T_TheVip where MaThe=N'" & Replace(txtMaThe.aaText, "'", "''") & "'", sys_ConData.sys_ConData.cmdType.Text)
            o.ExecCommand_NoReturn(o.Get_NewCommand())
            o.CommitTransaction()
        Catch ex As Exception
            o.RollBackTransaction()
            Throw ex
        End Try
    End Sub

#End Region

#Region " Khai bao cac trang thai "

    ''' <summary>
    ''' With no matching row, a new row is added to dtInfo and the code comes from the counter. A
    ''' non-empty counter value locks txtMaThe, while an empty one lets the user type the code. With
    ''' an existing row, the form switches to modify mode on that row. Either way, the fields below
    ''' are then reset to their defaults.
    ''' </summary>
    Private Sub NewMode()
        Try
            GetData()
            If dtInfo.Rows.Count = 0 Then
                drInfo = dtInfo.NewRow
                Mode = CStatus_Form.Status_Form.aaAdd
                dtInfo.Rows.Add(drInfo)
                txtMaThe.aaText = GetCongTo()
                SetEnableControl(True)
                EnableButton(False, False, True, False)
                If txtMaThe.aaText <> "" Then
                    txtMaThe.Enabled = False
                    sdCT = True
                    txtTenThe_V.Focus()
                Else
                    txtMaThe.Enabled = True
                    sdCT = False
                    txtMaThe.Focus()
                End If
            ElseIf dtInfo.Rows.Count > 0 Then
                drInfo = dtInfo.Rows(0)
                Mode = CStatus_Form.Status_Form.aaModify

                SetDataControl()
                SetEnableControl(True)
                EnableButton(False, True, True, False)
                If txtMaThe.aaText <> "" Then
                    txtMaThe.Enabled = False
                    txtTenThe_V.Focus()
                Else
                    txtMaThe.Enabled = True
                    txtMaThe.Focus()
                End If

            End If
            dtpNgayTao.aaValue = Date.Now
            ' Calling LoadData again resets the dates and reloads the discount bands.
            LoadData()
            txtMaThe2.aaText = ""
            txtTenThe_V.aaText = ""
            txtTenThe_E.aaText = ""
            txtDiemTichLuy.aaText = 0
            txtHeSoQuyDoiDiem.aaText = 1
            txtHeSoQuyDoiDiem_SoDiem.aaText = 1
            txtSoDiemMacDinh.aaText = 0
            txtMucChietKhau.aaText = 0
        Catch ex As Exception
            MsgBox("Lỗi:" & ControlChars.CrLf & ex.Message, MsgBoxStyle.OkOnly, "Thong Bao")
            Throw ex
        End Try
    End Sub

    Private Sub ReadOnlyMode()
        Try
            GetData()
            ' When the code is not found, the mode, controls and buttons stay as they were.
            If dtInfo.Rows.Count > 0 Then
                drInfo = dtInfo.Rows(0)
                Mode = CStatus_Form.Status_Form.aaView
                SetDataControl()
                SetEnableControl(False)
                EnableButton(True, True, False, True)
                txtMaThe.Enabled = False
                ' Recomputes the discount level from the points just loaded.
                txtSoDiemMacDinh_Validated(Nothing, Nothing)
            End If
        Catch ex As Exception
            MsgBox("Lỗi:" & ControlChars.CrLf & ex.Message, MsgBoxStyle.OkOnly, "Thong Bao")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Only the mode, controls and buttons change; drInfo keeps the row that was loaded or saved.
    ''' </summary>
    Private Sub EditMode()
        Try
            Mode = CStatus_Form.Status_Form.aaModify
            SetEnableControl(True)
            txtMaThe.Enabled = False
            EnableButton(False, True, True, True)
            txtTenThe_V.Focus()
        Catch ex As Exception
            MsgBox("Lỗi:" & ControlChars.CrLf & ex.Message, MsgBoxStyle.OkOnly, "Thong Bao")
            Throw ex
        End Try
    End Sub

    Private Sub SaveMode()
        SetEnableControl(False)
        EnableButton(True, True, False, True)
        txtMaThe.Enabled = False
        ' aaSave stops FormClosing from asking for confirmation.
        Mode = CStatus_Form.Status_Form.aaSave
    End Sub
#End Region

    Private Sub S07F_TheVip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only unsaved add or modify states ask before closing, and answering No cancels the
        ' close.
        If Mode = CStatus_Form.Status_Form.aaAdd Or Mode = CStatus_Form.Status_Form.aaModify Then
            If MessageBox.Show(IIf(lg.ToLower = "v", Md07.MsgCloseV, Md07.MsgCloseE), IIf(lg.ToLower = "v", Md07.MsgTitleV, Md07.MsgTitleE), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If

    End Sub


    Private Sub txtTenThe_V_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTenThe_V.Validated
        ' Copies the Vietnamese name into the English name only while the English name is empty.
        If txtTenThe_E.aaText = "" Then
            txtTenThe_E.aaText = txtTenThe_V.aaText
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Reloads just the discount bands, leaving the date fields untouched.
        LoadData(1)
    End Sub

    Private Sub txtSoDiemMacDinh_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSoDiemMacDinh.Validated
        Try
            ' An empty band table leaves txtMucChietKhau unchanged.
            If dtMucChietKhau.Rows.Count = 0 Then Exit Sub
            Dim foundRows() As DataRow
            ' The total is default points plus accumulated points, matched against bands where
            ' TuGiaTri <= total < DenGiaTri. For example, with bands 100–200 and 200–500, a total
            ' of 200 falls in the second band because the upper bound is exclusive.
            ' Str writes the total with a "." whatever the culture, as the filter expression reads it.
            foundRows = dtMucChietKhau.Select(Str(CDbl(txtSoDiemMacDinh.aaText) + CDbl(txtDiemTichLuy.aaText)) & " >= TuGiaTri and " & Str(CDbl(txtSoDiemMacDinh.aaText) + CDbl(txtDiemTichLuy.aaText)) & " < DenGiaTri")
            ' The discount is set only when exactly one band matches. No match or overlapping
            ' bands give 0. Non-numeric points make CDbl throw, and the error is shown in the
            ' Catch.
            If foundRows.Length = 1 Then
                txtMucChietKhau.aaText = foundRows(0)("ChietKhau")
            Else
                txtMucChietKhau.aaText = 0
            End If

        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
End Class
