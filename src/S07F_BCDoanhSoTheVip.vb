' Shows a VIP card sales report in grid g, driven by a filter dialog. Each constructor stores the
' shared data, security and language objects in Md07, then shows the filter dialog modally before
' the form loads. That dialog answers through the aaEventFinding event. A search (bFind 0) runs
' the stored procedure in GetList, and DoDLVaoLuoi appends a total row, binds the grid and formats
' it; a cancel (bFind 1) sets fClose so that Load closes the form. F6 reopens the filter, F8
' exports the grid, and double-clicking a row opens the detail form for that card.
Imports sys_Utility.sys_Utility
Public Class S07F_BCDoanhSoTheVip
#Region "khai bao bien local"
    ''' <summary>
    ''' WithEvents lets the dialog's aaEventFinding event reach the handler below, including after
    ''' F6 replaces the dialog.
    ''' </summary>
    Private WithEvents aaEventFinding As S07F_DKL_BCDoanhSoTheVip
    Dim strSoPhieu As String
    Dim strMaTheVip As String
    Dim strTenKH As String

    Dim dtFind As DataTable
    Dim dtExcel As DataTable
    Dim dtCompany As DataTable
#End Region

    ''' <summary>
    ''' Saves the column layout of g under the same key that FormatGrid reads back.
    ''' </summary>
    Private Sub S07F_BCDoanhSoTheVip_aaSaveFormatGrids(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.aaSaveFormatGrids
        SaveFormatGrid(g, "S07F_BCDoanhSoTheVip.g", Md07.obj)
    End Sub

    Private Sub S07F_BCDoanhSoTheVip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Security is rebuilt for the stored user with the fixed language "v", then applied to
            ' the form's controls and permissions.
            Md07.sec = New sg_Sercurity.sg_Sercurity(Md07.strUser, "v")
            Md07.sec.aaSet_Control(Me, Md07.lg)
            Md07.sec.aaSetPermission(Me)

            ' The filter dialog has already set fClose during the constructor, so a cancelled
            ' search closes the form as soon as it loads.
            If fClose = True Then Me.Close()

            Return
        Catch ex As Exception
            Me.Close()
            Return
        End Try
    End Sub
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Md07.sec = New sg_Sercurity.sg_Sercurity
        Md07.obj = New sys_ConData.sys_ConData

        aaEventFinding = New S07F_DKL_BCDoanhSoTheVip(Md07.obj, Md07.sec, Md07.lg)
        ' Blocks until the filter dialog closes, so its event handler runs inside the constructor
        ' and may fill the grid before Load.
        aaEventFinding.ShowDialog()
    End Sub
    Sub New(ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String, ByVal User As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Md07.sec = objSec
        Md07.lg = strLang
        Md07.obj = objData
        Md07.strUser = User

        aaEventFinding = New S07F_DKL_BCDoanhSoTheVip(Md07.obj, Md07.sec, Md07.lg)
        aaEventFinding.ShowDialog()
    End Sub
#Region "Form"

    ''' <summary>
    ''' Set to True when the filter dialog reports a cancel (bFind 1); only Load reads it.
    ''' </summary>
    Dim fClose As Boolean = False
    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' A key works only when its button is both enabled and visible, so a permission that hides
        ' a button also blocks its key.
        If e.KeyCode = Keys.F6 And btnF6.Enabled And btnF6.Visible Then btnF6_Click(Nothing, Nothing)
        If e.KeyCode = Keys.F8 And btnF8.Enabled And btnF8.Visible Then btnF8_Click(Nothing, Nothing)
    End Sub
    Private Sub btnF6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF6.Click
        ' The filter dialog is re-created with the argument 2 and shown through CheckFormIsLoad.
        aaEventFinding = New S07F_DKL_BCDoanhSoTheVip(2)
        CheckFormIsLoad(aaEventFinding)
    End Sub
    Private Sub btnF8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF8.Click
        Try
            ExportExcel(g)
        Catch ex As Exception
            MessageBox.Show("Lỗi: " + vbCrLf + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' bFind 1 means a cancel and bFind 0 a search; any other value changes nothing.
    ''' </summary>
    Private Sub aaEventFinding_aaEventFinding(ByVal MaThe As String, ByVal TenKH As String, ByVal bFind As Integer) Handles aaEventFinding.aaEventFinding
        Try
            If bFind = 1 Then
                fClose = True
            End If
            If bFind = 0 Then
                fClose = False
                strMaTheVip = MaThe
                strTenKH = TenKH
                GetList()
                DoDLVaoLuoi()

            End If
        Catch ex As Exception
            Me.Close()
            Return
        End Try
    End Sub

#End Region

#Region "Do Du Lieu Vao Luoi"
    Private Sub DoDLVaoLuoi()
        Try
            ' The total row is added only when rows came back; for example, TongTien values of 100
            ' and 250 give a last row of 350, labelled by language.
            If dtFind.Rows.Count > 0 Then
                Dim dr As DataRow
                dr = dtFind.NewRow
                If Md07.lg.ToLower = "v".ToLower Then dr.Item("MaTheVIP") = "TỔNG CỘNG:" Else dr.Item("MaTheVIP") = "TOTAL:"
                dr.Item("TongTien") = Sum_Col(dtFind, "TongTien")
                dtFind.Rows.Add(dr)
            End If
            ' Redraw stays off while the source is swapped and the columns are formatted, so the
            ' grid paints once.
            g.Redraw = False
            g.DataSource = dtFind
            FormatGrid()
            g.Redraw = True
            If dtFind.Rows.Count > 0 Then
                g.StartEditing(g.Rows.Fixed, g.Cols.Fixed)
            End If
        Catch ex As Exception
            MessageBox.Show("Lỗi: " + vbCrLf + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub GetList(Optional ByVal Type As Integer = 0)
        Try
            ' Parameters are added to the pending command in order, and Get_NewCommand then hands
            ' that command to the executor.
            Md07.obj.Add_NewCommand("S07S_BCDoanhSoTheVip", sys_ConData.sys_ConData.cmdType.Storeprocedure)
            Md07.obj.Add_MyParametersCommand("@MaTheVip", SqlDbType.NVarChar, strMaTheVip)
            Md07.obj.Add_MyParametersCommand("@TenKH", SqlDbType.NVarChar, strTenKH)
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
            Try
                SetFormatGrid(g, "S07F_BCDoanhSoTheVip.g", Md07.obj, Md07.lg)
            Catch ex As Exception

            End Try
            ' Columns with a saved width from 0 to 3 are hidden, so a saved layout can hide a
            ' column by narrowing it.
            For i As Integer = g.Cols.Fixed To g.Cols.Count - 1
                If g.Cols(i).Width >= 0 And g.Cols(i).Width <= 3 Then g.Cols(i).Visible = False
            Next
            ' The last grid row is the total row added in DoDLVaoLuoi, which is why it gets the
            ' bold highlighted style.
            If dtFind.Rows.Count > 0 Then
                Dim nStyle As C1.Win.C1FlexGrid.CellStyle
                nStyle = g.Styles.Add("st")
                nStyle.BackColor = Color.Moccasin
                nStyle.ForeColor = Color.Red
                nStyle.Font = New Font("Arial", 10, FontStyle.Bold)
                For i As Integer = g.Cols.Fixed To g.Cols.Count - 1
                    g.SetCellStyle(g.Rows.Count - 1, i, nStyle)
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("Không lấy được định dạng lưới." + vbCrLf + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "g"
    Private Sub g_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles g.DoubleClick
        Try
            ' Row 0 is the header row.
            If g.Row <= 0 Then Exit Sub
            ' A row with an empty card code has nothing to open.
            If g(g.Row, "MaTheVip") = "" Then Exit Sub

            Dim frm As S07F_BCDoanhSoTheVipChiTiet
            ' The detail form gets the same shared objects, plus the card code, name and address
            ' from this row.
            frm = New S07F_BCDoanhSoTheVipChiTiet(Md07.obj, Md07.sec, Md07.lg, Md07.strUser, g(g.Row, "MaTheVip") _
                                         , g(g.Row, "TenKH"), g(g.Row, "DiaChi"))
            CheckFormIsLoad(frm)
        Catch ex As Exception
            MessageBox.Show("Lỗi: " + vbCrLf + ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
