''' <summary>
''' A search-criteria dialog for promotions: it collects a date range, a code, a name and four
''' flags, and hands them with the find value to listeners through aaEventFinding when the form
''' closes. Constructors set find and fill Md07's shared connection, security object and language.
''' The Load handler uses these to apply control settings. Nhận sets find to 0 and Bỏ qua turns 0
''' into 1, so listeners can tell a search from a cancel.
''' </summary>
Public Class S07F_DKL_KhuyenMai

#Region "Khai bao bien"
    Public Event aaEventFinding(ByVal TuNgay As Date, ByVal DenNgay As Date, ByVal MaKM As String, ByVal TenKM As String, ByVal CKHoaDon As Boolean, ByVal CKHangHoa As Boolean, ByVal CKHangTangHang As Boolean, ByVal KetThuc As Boolean, ByVal bFind As Integer)
    ''' <summary>
    ''' Bỏ qua only changes 0 to 1, so a nonzero constructor value survives it, e.g. New(2) then Bỏ
    ''' qua raises 2.
    ''' </summary>
    Dim find As Integer
#End Region

#Region "Constructor"
    Public Sub New()

        InitializeComponent()
        find = 0

        ' Builds a fresh connection and security object for Md07.strUser, replacing whatever Md07
        ' held before.
        Md07.obj = New sys_ConData.sys_ConData
        Md07.sec = New sg_Sercurity.sg_Sercurity(Md07.obj, Md07.strUser, "v")

    End Sub

    Public Sub New(ByVal ifind As Integer)

        InitializeComponent()
        find = ifind

        Md07.obj = New sys_ConData.sys_ConData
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
#End Region

#Region "Su kien"

    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys only act when the matching button is enabled and visible, the same state a mouse
        ' click needs.
        If e.KeyCode = Keys.Escape AndAlso btnBoQua.Enabled And btnBoQua.Visible Then btnBoQua_Click(Nothing, Nothing)
        If e.KeyCode = Keys.N And e.Control AndAlso btnNhan.Enabled And btnNhan.Visible Then btnNhan_Click(Nothing, Nothing)
    End Sub

    Private Sub btnNhan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNhan.Click
        find = 0
        Me.Close()
    End Sub

    Private Sub btnBoQua_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBoQua.Click
        If find = 0 Then find = 1
        Me.Close()
    End Sub

    Private Sub S07F_DKL_KhuyenMai_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Cursor = Cursors.WaitCursor
        ' Raised on every close, including the window's own close box, which reports find
        ' unchanged.
        RaiseEvent aaEventFinding(dtpTuNgay.aaValue, dtpDenNgay.aaValue, txtMaKM.aaText, txtTenKM.aaText, chkCK_HoaDon.aaChecked, chkCK_HangHoa.aaChecked, chkCK_TangHang.aaChecked, chkKetThuc.aaChecked, find)
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "Chuc nang"

    Private Sub LoadData()
        Try
            ' The default range runs from the first of the current month to the current moment.
            dtpTuNgay.aaValue = New Date(Now.Year, Now.Month, 1)
            dtpDenNgay.aaValue = Now
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub S07F_DKL_KhuyenMai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call LoadData()
            Md07.sec.aaSet_Control(Me, Md07.lg)

        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            ' Closed the way Bỏ qua closes it, so the caller gets a cancel, not a search.
            btnBoQua_Click(Nothing, Nothing)
        End Try
    End Sub

#End Region

End Class
