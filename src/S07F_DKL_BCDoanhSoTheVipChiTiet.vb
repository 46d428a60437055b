' Lets the user pick a VIP card code in a dialog and reports the choice to its owner through
' aaEventFinding when the form closes. The find field carries the outcome: the confirm button sets
' it to 0, the cancel path turns a 0 into 1, and FormClosing raises the event with the selected
' code and that value. Loading fills the card list and then applies sec.aaSet_Control.
Imports sys_ConData
Imports sg_Sercurity
Public Class S07F_DKL_BCDoanhSoTheVipChiTiet
    Public Event aaEventFinding(ByVal MaThe As String, ByVal bFind As Integer)
    ''' <summary>
    ''' Outcome flag sent with aaEventFinding: 0 after a confirmed pick, nonzero after a cancel; its
    ''' starting value comes from the constructor.
    ''' </summary>
    Dim find As Integer
    Private Sub btnNhan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNhan.Click
        ' With no card code selected the dialog stays open and no event is raised.
        If (cboTheVip.aaValueCode).ToString.Trim.Length = 0 Then
            MessageBox.Show("Mã thẻ không được để trống.", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        find = 0
        Me.Close()
    End Sub
    Private Sub btnBoQua_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBoQua.Click
        ' A nonzero starting value from the constructor is kept as it stands; only 0 becomes 1.
        If find = 0 Then find = 1
        Me.Close()
    End Sub
    Private Sub S07F_DKL_BCDoanhSoTheVipChiTiet_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Cursor = Cursors.WaitCursor
        ' FormClosing runs on any close, so the event carries whatever find holds at that moment.
        RaiseEvent aaEventFinding(cboTheVip.aaValueCode, find)
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub New()
        InitializeComponent()
        find = 0
        ' These two constructors build their own connection and security objects for strUser; the
        ' other two reuse the caller's.
        obj = New sys_ConData.sys_ConData
        sec = New sg_Sercurity.sg_Sercurity(obj, strUser, "v")
    End Sub
    Public Sub New(ByVal ifind As Integer)
        InitializeComponent()
        find = ifind
        obj = New sys_ConData.sys_ConData
        sec = New sg_Sercurity.sg_Sercurity(obj, strUser, "v")
    End Sub
    Public Sub New(ByVal objData As sys_ConData.sys_ConData, _
    ByVal objSec As sg_Sercurity.sg_Sercurity, _
    ByVal strLang As String)
        InitializeComponent()
        find = 0
        sec = objSec
        lg = strLang
        obj = objData
    End Sub
    Public Sub New(ByVal ifind As Integer, ByVal objData As sys_ConData.sys_ConData, _
ByVal objSec As sg_Sercurity.sg_Sercurity, _
ByVal strLang As String)
        InitializeComponent()
        find = ifind
        sec = objSec
        lg = strLang
        obj = objData
    End Sub
    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape and Ctrl+N act only through buttons that are both enabled and visible, matching
        ' what a click could do.
        If e.KeyCode = Keys.Escape Then
            If btnBoQua.Enabled Then
                If btnBoQua.Visible Then btnBoQua_Click(Nothing, Nothing)
            End If
        End If
        If (e.KeyCode = Keys.N And e.Control = True) Then
            If (btnNhan.Enabled) Then
                If (btnNhan.Visible) Then btnNhan_Click(Nothing, Nothing)
            End If
        End If
    End Sub
    Private Sub LoadData()
        Try
            ' Failures are rethrown for the Load handler to report.
            Dim cKM As New CKhuyenMai(obj)
            cboTheVip.aaDataSource = cKM.GetCodeName_TheVip(0)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Private Sub S07F_DKL_BCDoanhSoTheVipChiTiet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            LoadData()
            ' If filling the list fails, this step is skipped.
            sec.aaSet_Control(Me, lg)
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Closed the way Bỏ qua closes it, so the caller gets a cancel, not a search.
            btnBoQua_Click(Nothing, Nothing)
        End Try
    End Sub

End Class
