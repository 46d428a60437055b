' Shows a per-ticket sales report for one VIP card: a stored procedure returns the rows, a total
' row is appended, and the result is bound to the grid with that total row highlighted. Two
' constructors open the criteria dialog modally, and its aaEventFinding event either loads the
' grid (flag 0) or marks the form for closing (flag 1). The constructor that takes card and
' customer details skips the dialog and sets Type so that Load fetches the data itself.
' Connection, security, language and user are kept in shared Md07 fields, which every constructor
' overwrites. Each load runs GetList, then DoDLVaoLuoi, which calls FormatGrid.
Imports sys_ConData
Imports sg_Sercurity
Imports sg_Controls
Imports System.Data.SqlClient
Public Class S07F_BCDoanhSoTheVipChiTiet

#Region "Variables"
    ''' <summary>
    ''' Declared WithEvents so the dialog's aaEventFinding event reaches the handler below;
    ''' btnF6_Click replaces it with a new dialog whose events arrive the same way.
    ''' </summary>
    Private WithEvents aaEventFinding As S07F_DKL_BCDoanhSoTheVipChiTiet
    Private strSoPhieu As String
    Private strMaTheVip As String
    Private strTenKH As String
    Private strDiaChi As String

    Dim dtFind, dtExcel, dtCompany As DataTable

    ''' <summary>
    ''' Set by the dialog event while a constructor is still running, and acted on later when Load
    ''' runs.
    ''' </summary>
    Private fClose As Boolean = False

    ''' <summary>
    ''' Load fetches data only when this is 1, then resets it to 0 so the fetch happens once.
    ''' </summary>
    Dim Type As Integer = 0    '1: Goi tu form cha kieu Show

#End Region

#Region "Form Event"

    Private Sub S07F_BCDoanhSoTheVipChiTiet_aaSaveFormatGrids(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.aaSaveFormatGrids
        sys_Utility.sys_Utility.SaveFormatGrid(g, "S07F_BCDoanhSoTheVipChiTiet.g", Md07.obj)
    End Sub


    Private Sub S07F_BCDoanhSoTheVipChiTiet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '
            Md07.sec = New sg_Sercurity.sg_Sercurity(Md07.strUser, "v")
            Md07.sec.aaSet_Control(Me, Md07.lg)
            Md07.sec.aaSetPermission(Me)

            '
            If fClose = True Then
                Me.Close()
            End If
            '

            If Type = 1 Then
                lblThongTinTheVip.Text = strMaTheVip & " - " & strTenKH & " - " & strDiaChi
                GetList(0)
                DoDLVaoLuoi()
                Type = 0
            End If

        Catch ex As Exception
            Me.Close()
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Creates new security and data objects but leaves Md07.lg and Md07.strUser as they
        ' already were.
        Md07.sec = New sg_Sercurity.sg_Sercurity
        Md07.obj = New sys_ConData.sys_ConData

        aaEventFinding = New S07F_DKL_BCDoanhSoTheVipChiTiet(Md07.obj, Md07.sec, Md07.lg)
        aaEventFinding.ShowDialog()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String, ByVal User As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Md07.sec = objSec
        Md07.lg = strLang
        Md07.obj = objData
        Md07.strUser = User

        aaEventFinding = New S07F_DKL_BCDoanhSoTheVipChiTiet(Md07.obj, Md07.sec, Md07.lg)
        aaEventFinding.ShowDialog()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub New(ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String, ByVal User As String, ByVal MaTheVip As String, ByVal TenKH As String, ByVal DiaChi As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Md07.sec = objSec
        Md07.lg = strLang
        Md07.obj = objData
        Md07.strUser = User
        strMaTheVip = MaTheVip
        strTenKH = TenKH
        strDiaChi = DiaChi

        Type = 1
        ' Add any initialization after the InitializeComponent() call.
    End Sub


    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F6 Then
            ' The handler is called directly, and only when the button is enabled and visible, so
            ' a hidden or disabled button cannot be triggered from the keyboard.
            If btnF6.Enabled And btnF6.Visible Then btnF6_Click(Nothing, Nothing)
        End If

        If e.KeyCode = Keys.F8 Then
            If btnF8.Enabled And btnF8.Visible Then btnF8_Click(Nothing, Nothing)
        End If
    End Sub
#End Region

#Region "Button Event"
    Private Sub btnF6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF6.Click
        ' The new dialog is assigned to the WithEvents field, so its search result is handled by
        ' aaEventFinding_aaEventFinding.
        aaEventFinding = New S07F_DKL_BCDoanhSoTheVipChiTiet(2)
        CheckFormIsLoad(aaEventFinding)
    End Sub

    Private Sub btnF8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF8.Click
        Try
            ExportExcel(g)
        Catch ex As Exception
            MessageBox.Show("Lỗi: " + vbCrLf + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Other Event"
    'MaThe, bFind
    Private Sub aaEventFinding_aaEventFinding(ByVal MaThe As String, ByVal bFind As Integer) Handles aaEventFinding.aaEventFinding
        Try
            ' Any bFind value other than 0 or 1 leaves both the close flag and the grid unchanged.
            If bFind = 1 Then Me.fClose = True

            If bFind = 0 Then 'Load data
                Me.fClose = False
                'Ket noi  database lay dư liệu tu DKL load du lieu vao luoi
                strMaTheVip = MaThe
                GetList(0)
                DoDLVaoLuoi()
                lblThongTinTheVip.Text = strMaTheVip & " - " & strTenKH & " - " & strDiaChi
            End If

        Catch ex As Exception
            Me.Close()
        End Try
    End Sub

#End Region
#Region "Methods"
    Private Sub DoDLVaoLuoi()
        Try
            ' The total row becomes the last row of dtFind, which FormatGrid relies on to style
            ' it. For example, TongTien values 100, 200 and 50 give a total of 350 and four rows
            ' in all.
            If dtFind.Rows.Count > 0 Then
                Dim Row As DataRow = dtFind.NewRow
                ' The language code is compared with "v" without regard to case.
                If Md07.lg.ToLower = "v".ToLower Then
                    Row("MaPhieu") = "TỔNG CỘNG:"
                Else
                    Row("MaPhieu") = "TOTAL:"
                End If
                Row("TienHang") = sys_Utility.sys_Utility.Sum_Col(dtFind, "TienHang")
                Row("TienThue") = sys_Utility.sys_Utility.Sum_Col(dtFind, "TienThue")
                Row("TienCK") = sys_Utility.sys_Utility.Sum_Col(dtFind, "TienCK")
                Row("PhiPhucVu") = sys_Utility.sys_Utility.Sum_Col(dtFind, "PhiPhucVu")
                Row("TongTien") = sys_Utility.sys_Utility.Sum_Col(dtFind, "TongTien")
                dtFind.Rows.Add(Row)
            End If

            ' Redraw is turned off during binding and formatting and turned back on afterwards.
            g.Redraw = False
            g.DataSource = dtFind
            FormatGrid()
            g.Redraw = True
            ' Puts the cursor into the first non-fixed cell, but only when there are rows.
            If dtFind.Rows.Count > 0 Then g.StartEditing(g.Rows.Fixed, g.Cols.Fixed)
        Catch ex As Exception
            MessageBox.Show("Lỗi: " + vbCrLf + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub GetList(Optional ByVal Type As Integer = 0)
        Try
            Md07.obj.Add_NewCommand("S07S_BCDoanhSoTheVipChiTiet", Md07.obj.cmdType.StoredProcedure)
            ' The procedure is filtered by the card code and given the language code, probably for
            ' localized text.
            Md07.obj.Add_MyParametersCommand("@MaTheVip", SqlDbType.NVarChar, Me.strMaTheVip)
            Md07.obj.Add_MyParametersCommand("@lang", SqlDbType.NVarChar, Md07.lg)
            dtFind = Md07.obj.ExecCommand_ReturnTable(Md07.obj.Get_NewCommand)
        Catch ex As Exception
            ' A failed search shows no rows rather than the previous ones with a second total.
            dtFind = New DataTable
            MessageBox.Show("Không lấy được định dạng lưới." + vbCrLf + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub FormatGrid()
        Try
            ' Errors while applying the saved layout are ignored, so the column-hiding and styling
            ' below still run.
            Try
                sys_Utility.sys_Utility.SetFormatGrid(g, "S07F_BCDoanhSoTheVipChiTiet.g", Md07.obj, Md07.lg)
            Catch ex As Exception
            End Try

            For i As Integer = g.Cols.Fixed To g.Cols.Count - 1
                ' Columns whose width is 0 to 3 are hidden, so a width of 2 hides the column while
                ' a width of 4 keeps it visible.
                If g.Cols(i).Width >= 0 And g.Cols(i).Width <= 3 Then
                    g.Cols(i).Visible = False
                End If
            Next

            ' A non-empty dtFind means DoDLVaoLuoi has appended the total row, so the last grid
            ' row is that total.
            If dtFind.Rows.Count > 0 Then
                Dim style As C1.Win.C1FlexGrid.CellStyle
                style = g.Styles.Add("st")
                style.BackColor = Color.Moccasin
                style.ForeColor = Color.Red
                style.Font = New Font("Arial", 10, FontStyle.Bold)
                For i As Integer = g.Cols.Fixed To g.Cols.Count - 1
                    g.SetCellStyle(g.Rows.Count - 1, i, style)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("Không lấy được định dạng lưới." + vbCrLf + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region
End Class
