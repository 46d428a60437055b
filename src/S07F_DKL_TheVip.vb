Public Class S07F_DKL_TheVip
    '-------------Khai bao bien cuc bo---------------
    Private find As Integer
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        find = 0
        ' This overwrites the shared Md07 connection and security objects used by every other Md07
        ' caller.
        Md07.obj = New sys_ConData.sys_ConData
        Md07.sec = New sg_Sercurity.sg_Sercurity(Md07.obj, Md07.strUser, "v")
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public Sub New(ByVal ifind As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        find = ifind
        Md07.obj = New sys_ConData.sys_ConData
        Md07.sec = New sg_Sercurity.sg_Sercurity(Md07.obj, Md07.strUser, "v")
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public Sub New(ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        find = 0
        Md07.sec = objSec
        Md07.lg = strLang
        Md07.obj = objData
    End Sub
    Public Sub New(ByVal ifind As Integer, ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        find = ifind
        Md07.sec = objSec
        Md07.lg = strLang
        Md07.obj = objData
    End Sub
    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' The click handlers ignore sender and e, so Nothing is passed to both.
            If btnBoQua.Enabled And btnBoQua.Visible Then btnBoQua_Click(Nothing, Nothing)
        End If
        If e.KeyCode = Keys.N And e.Control Then
            If btnNhan.Enabled And btnNhan.Visible Then btnNhan_Click(Nothing, Nothing)
        End If
    End Sub
    Private Sub LoadData()
        Try
            Dim cKM As New CKhuyenMai(Md07.obj)
            ' Từ ngày keeps its designer value of 1 Jan 1900, so the default range runs from then
            ' to now.
            dtpDenNgay.aaValue = Now
            cboLoaiThe.aaDataSource = cKM.GetCodeName_LoaiTheVip()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Public Event aaEventFinding(ByVal TuNgay As Date, ByVal DenNgay As Date, ByVal LoaiThe As String, ByVal TenKH As String, ByVal DienThoai As String, ByVal SuDung As Boolean, ByVal bFind As Integer)
    Private Sub btnNhan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNhan.Click
        ' 0 tells the listener to apply the chosen filter.
        find = 0
        Me.Close()
    End Sub
    Private Sub btnBoQua_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBoQua.Click
        ' A nonzero value from the constructor is kept, and only 0 becomes 1, so cancelling never
        ' reports 0.
        If find = 0 Then find = 1
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs on every close: Nhận, Bỏ qua, Escape, and the close after a load error. Listeners must
    ''' check bFind, which is 0 only after Nhận.
    ''' </summary>
    Private Sub S07F_DKL_TheVip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Cursor = Cursors.WaitCursor
        RaiseEvent aaEventFinding(dtpTuNgay.aaValue, dtpDenNgay.aaValue, cboLoaiThe.aaValueCode, txtTenKH.aaText, txtDienThoai.aaText, chkSuDung.aaChecked, find)
        Cursor = Cursors.Default
    End Sub
    Private Sub S07F_DKL_TheVip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadData()
            Md07.sec.aaSet_Control(Me, Md07.lg)
        Catch ex As Exception
            MessageBox.Show("Lỗi:" + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Closed the way Bỏ qua closes it, so the caller gets a cancel, not a search.
            btnBoQua_Click(Nothing, Nothing)
            Exit Sub
        End Try
    End Sub
   
End Class
