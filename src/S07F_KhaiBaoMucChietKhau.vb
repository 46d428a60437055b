' Form for editing the S07T_KhaiBaoMucChietKhau rows, each pairing a MaLoaiThe code with a
' ChietKhau value. Load runs LoadData, which fills dtInfo and the dtMaLoaiThe lookup, binds dtInfo
' to g and formats it; security is applied only after that. Pressing Enter in the MaLoaiThe column
' opens sf over dtMaLoaiThe; aaItemSelected fills the row, and aaFormClose clears any code that is
' not in the lookup. F4 writes every pending change in dtInfo back in one transaction, and
' FormClosing asks before discarding edits.
Imports C1.Win.C1FlexGrid
Public Class S07F_KhaiBaoMucChietKhau
    Dim sec As sg_Sercurity.sg_Sercurity
    ''' <summary>
    ''' Table bound to g; SaveData writes its pending row states back, so it must stay the same
    ''' instance after binding.
    ''' </summary>
    Dim dtInfo As DataTable
    Dim o As sys_ConData.sys_ConData
    Public lg As String = "v"
    Dim strUser As String = ""
    ''' <summary>
    ''' Lookup with Code and Name columns, used both as the search source and to validate typed
    ''' codes.
    ''' </summary>
    Dim dtMaLoaiThe As DataTable
    Private cKM As CKhuyenMai
    Public WithEvents sf As New sys_Utility.FormSearch

#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' strUser stays empty with this constructor, and it builds its own connection and security
    ''' objects.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        o = New sys_ConData.sys_ConData
        sec = New sg_Sercurity.sg_Sercurity
        lg = "v"
        cKM = New CKhuyenMai(o)
    End Sub
    ''' <summary>
    ''' Takes the caller's connection, security object, language and user, so data goes through the
    ''' caller's connection.
    ''' </summary>
    Public Sub New(ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String, ByVal User As String)
        MyBase.New()
        InitializeComponent()
        sec = objSec
        o = objData
        lg = strLang
        strUser = User
        cKM = New CKhuyenMai(o)
    End Sub

#End Region
    ''' <summary>
    ''' Saves g's layout under the same key that FormatGrid passes to SetFormatGrid.
    ''' </summary>
    Private Sub S07F_KhaiBaoMucChietKhau_aaSaveFormatGrids(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.aaSaveFormatGrids
        sys_Utility.sys_Utility.SaveFormatGrid(g, "S07F_KhaiBaoMucChietKhau.g")
    End Sub
    Private Sub S07F_KhaiBaoMucChietKhau_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadData()
            '--- Load Sercurity 
            sec = New sg_Sercurity.sg_Sercurity(strUser, "v")
            sec.aaSet_Control(Me, lg)
            sec.aaSetPermission(Me)
        Catch ex As Exception
            ' GetData has already shown why loading failed when it left dtMaLoaiThe empty; other
            ' failures are shown here. The form closes rather than showing an empty grid.
            If Not dtMaLoaiThe Is Nothing Then MsgBox("Lỗi:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Thông Báo")
            Me.Close()
        End Try


    End Sub

#Region "Khai bao su kien"
    ''' <summary>
    ''' Xu ly phim nong tren man hinh
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F4 And btnF4.Enabled And btnF4.Visible = True Then
            btnF4.Focus()
            Call btnF4_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.F5 And btnF5.Enabled And btnF5.Visible = True Then
            Call btnF5_Click(Nothing, Nothing)
        End If
    End Sub
    Private Sub btnF4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF4.Click
        Try
            Me.g.aaDeleteRowNull()
            SaveData()
            MsgBox("Lưu thành công!", MsgBoxStyle.OkOnly, "Thông Báo")
        Catch ex As Exception
            MsgBox("Lưu thất bại!" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Thông Báo")
            Exit Sub
        End Try
    End Sub
    Private Sub btnF5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF5.Click
        ' Nothing is deleted unless g.Row is 1 or higher, so the values 0 and -1 are skipped.
        If g.Row <= 0 Then Exit Sub
        Try
            If MsgBox("Bạn có chắc muốn xoá: " & g.Item(g.Row, "MaLoaiThe") & " ?", MsgBoxStyle.YesNo, "Thông báo") = MsgBoxResult.Yes Then
                g.Rows.Remove(g.Row)
            End If
        Catch ex As Exception
            MsgBox("Lỗi:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Thông Báo")
        End Try
    End Sub
#End Region
#Region "Xu ly lay du lieu tu bang  va dien du lieu vao luoi"
    ''' <summary>
    ''' The rows are loaded before the lookup, so if either call fails dtMaLoaiThe stays Nothing.
    ''' </summary>
    Private Sub GetData()
        Try
            dtInfo = Md07.GetDataMucChietKhau(o)
            dtMaLoaiThe = cKM.GetCodeName_LoaiTheVip()
        Catch ex As Exception
            MsgBox("Không lấy được dữ liệu." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Thông Báo")
            ' Rethrowing lets LoadData and then Load close the form.
            Throw ex
        End Try

    End Sub
    Private Sub SaveData()
        Try
            ' Both statements run in one transaction, so a failed row update rolls back all of
            ' them, and the exception goes on to btnF4_Click's failure message.
            o.BeginTransaction()
            o.Add_NewCommand("SELECT * FROM S07T_KhaiBaoMucChietKhau", sys_ConData.sys_ConData.cmdType.ActionAssignPara)
            o.UpdateTable(o.Get_NewCommand, dtInfo)
            o.CommitTransaction()
        Catch ex As Exception
            o.RollBackTransaction()
            Throw ex
        End Try

    End Sub

#Region "Xu ly dinh dang hien thi tren luoi"
    Private Sub FormatGrid()
        Try
            sys_Utility.sys_Utility.SetFormatGrid(g, "S07F_KhaiBaoMucChietKhau.g", o, lg)
            For i As Integer = g.Cols.Fixed To g.Cols.Count - 1
                ' A width of -1 means the default width in C1FlexGrid and keeps the column
                ' visible; widths 0, 1 and 2 are treated as hidden columns.
                If g.Cols(i).Width >= 0 And g.Cols(i).Width < 3 Then
                    g.Cols(i).Visible = False
                End If
            Next

        Catch ex As Exception
            MsgBox("Không lấy được định dạng lưới." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Thông Báo")

        End Try
    End Sub

#End Region

    Private Sub LoadData()
        Try
            GetData()
            ' Binding has to come before FormatGrid, because FormatGrid loops over the columns
            ' that binding creates.
            g.DataSource = dtInfo
            FormatGrid()
        Catch ex As Exception

            Throw ex
        End Try
    End Sub

    Private Sub S07F_KhaiBaoMucChietKhau_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If dtInfo Is Nothing Then Exit Sub
        ' GetChanges(Unchanged) returns only the untouched rows, so any added, modified or deleted
        ' row makes the counts differ; for example, with 5 rows and one edited, 4 <> 5 and the
        ' user is asked.
        If dtInfo.GetChanges(System.Data.DataRowState.Unchanged) Is Nothing OrElse dtInfo.GetChanges(System.Data.DataRowState.Unchanged).Rows.Count <> dtInfo.Rows.Count Then
            ' Answering No cancels the close, which keeps the form and the unsaved rows.
            If MessageBox.Show(IIf(lg.ToLower = "v", Md07.MsgCloseV, Md07.MsgCloseE), IIf(lg.ToLower = "v", Md07.MsgTitleV, Md07.MsgTitleE), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

#End Region

    Private Sub g_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles g.KeyDownEdit
        Try
            If e.KeyCode = Keys.Enter Then
                ' The editor's current text is passed as the starting search value; the caption
                ' and width lists match "Code|Name" by position.
                If Me.g.Cols(e.Col).Name.ToLower() = ("MaLoaiThe").ToLower() Then

                    sf.A_LoadInfo(dtMaLoaiThe, _
                                "Mã loại thẻ|Tên loại thẻ", "120|250", _
                                "Search thẻ vip", g.Editor.Text, _
                                 "Code|Name", _
                                "dd/MM/yyyy", "#,##0.##")
                    sf.ShowDialog()
                    Exit Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub sf_aaFormClose() Handles sf.aaFormClose
        Try
            ' Single quotes are doubled so the text is a valid Select literal, for example O'B
            ' becomes O''B; if no Code matches, the code and TenLoaiThe are cleared.
            If dtMaLoaiThe.Select("Code='" & Replace(g.Editor.Text, "'", "''") & "'").Length = 0 Then
                g.Editor.Text = ""
                g.Item(g.Row, "TenLoaiThe") = ""
                g.StartEditing(g.Row, g.Cols("MaLoaiThe").Index - 1)
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub sf_aaItemSelected(ByVal dr As System.Data.DataRow, ByVal Multi As Boolean) Handles sf.aaItemSelected
        Try
            ' The chosen code is checked against every row of dtInfo, so one card type cannot get
            ' two discount rows.
            Dim foundRows() As DataRow = dtInfo.Select("MaLoaiThe='" & dr("Code") & "'")
            If foundRows.Length = 0 Then
                g.Editor.Text = dr("Code")
                g.Item(g.Row, "TenLoaiThe") = dr("Name")
                ' A new code moves editing on to the ChietKhau side of the row.
                g.StartEditing(g.Row, g.Cols("ChietKhau").Index - 1)
            Else
                MessageBox.Show("Loại thẻ Vip vừa chọn đã tồn tại trong danh sách.", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
                g.Editor.Text = ""
                g.StartEditing(g.Row, g.Cols("MaLoaiThe").Index - 1)
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
