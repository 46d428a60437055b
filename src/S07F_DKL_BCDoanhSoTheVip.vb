''' <summary>
''' Lets the user pick a card in cboTheVip and type a name in txtTenKH, then hands both to the
''' caller through aaEventFinding, which is raised on every close together with the find flag. The
''' constructors fill the shared Md07 fields, either building new connection and security objects or
''' taking the caller's. Load then fills the combo from CKhuyenMai and applies the Md07.sec
''' settings. find starts at 0 or the caller's ifind; btnNhan sets it to 0, and btnBoQua turns 0
''' into 1.
''' </summary>
Public Class S07F_DKL_BCDoanhSoTheVip
    Public Event aaEventFinding(ByVal MaThe As String, ByVal TenKH As String, ByVal bFind As Integer)
    Private Sub btnNhan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNhan.Click
        find = 0
        Me.Close()
    End Sub
    Private Sub btnBoQua_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBoQua.Click
        ' If the form was opened with a nonzero ifind, that value is passed on unchanged instead
        ' of being replaced by 1.
        If find = 0 Then find = 1
        Me.Close()
    End Sub

    Private Sub S07F_DKL_BCDoanhSoTheVip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Cursor = Cursors.WaitCursor
        ' Raising the event here, not in the buttons, means closing from the title bar also
        ' reports, with whatever find holds.
        RaiseEvent aaEventFinding(cboTheVip.aaValueCode, txtTenKH.aaText, find)
        Me.Cursor = Cursors.Default
    End Sub

    Dim find As Integer
    Public Sub New()
        InitializeComponent()
        find = 0
        Md07.obj = New sys_ConData.sys_ConData()
        Md07.sec = New sg_Sercurity.sg_Sercurity(Md07.obj, Md07.strUser, "v")
    End Sub
    Public Sub New(ByVal ifind As Integer)
        InitializeComponent()
        find = ifind
        Md07.obj = New sys_ConData.sys_ConData()
        Md07.sec = New sg_Sercurity.sg_Sercurity(Md07.obj, Md07.strUser, "v")
    End Sub

    Public Sub New(ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String)
        InitializeComponent()
        find = 0
        Md07.sec = objSec
        Md07.lg = strLang
        Md07.obj = objData
    End Sub
    Public Sub New(ByVal ifind As Integer, ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String)
        InitializeComponent()

        find = ifind
        Md07.sec = objSec
        Md07.lg = strLang
        Md07.obj = objData
    End Sub
    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape acts as btnBoQua and Ctrl+N as btnNhan, but only while that button is enabled and
        ' visible.
        If e.KeyCode = Keys.Escape AndAlso (btnBoQua.Enabled And btnBoQua.Visible) Then btnBoQua_Click(Nothing, Nothing)
        If e.KeyCode = Keys.N And e.Control AndAlso (btnNhan.Enabled And btnNhan.Visible) Then btnNhan_Click(Nothing, Nothing)
    End Sub
    Private Sub LoadData()
        Try
            Dim cKM As CKhuyenMai = New CKhuyenMai(Md07.obj)
            cboTheVip.aaDataSource = cKM.GetCodeName_TheVip(0)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub S07F_DKL_BCDoanhSoTheVip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadData()
            ' Runs after LoadData, so a failed load skips it.
            Md07.sec.aaSet_Control(Me, Md07.lg)
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Closed the way Bỏ qua closes it, so the caller gets a cancel, not a search.
            btnBoQua_Click(Nothing, Nothing)
        End Try
    End Sub
End Class
