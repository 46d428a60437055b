''' <summary>
''' Shows the rows of S07T_LoaiTheVip through g and writes edits back to the database. LoadData
''' fills dtInfo with GetData, assigns it as g's DataSource, then applies the saved column layout.
''' F4 or btnF4 checks every live row's MaLoaiThe and, only if all pass, saves the whole table in
''' one transaction. F5 or btnF5 asks before removing the current row from g. On closing, any row
''' not in the Unchanged state makes the form ask before it closes.
''' </summary>
Public Class S07F_LoaiTheVip
    Dim sec As sg_Sercurity.sg_Sercurity
    ''' <summary>
    ''' Stays Nothing until GetData succeeds. It is filled, bound, validated, saved and checked on
    ''' close.
    ''' </summary>
    Private dtInfo As DataTable
    Private o As sys_ConData.sys_ConData
    ''' <summary>
    ''' "v" picks the Vietnamese close messages. Any other value picks the English ones.
    ''' </summary>
    Public lg As String = "v"
    Dim strUser As String = ""

    ''' <summary>
    ''' This constructor makes its own o and sec objects, so strUser stays empty.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        o = New sys_ConData.sys_ConData
        sec = New sg_Sercurity.sg_Sercurity
        lg = "v"
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String, ByVal User As String)
        InitializeComponent()
        sec = objSec
        o = objData
        lg = strLang
        strUser = User
    End Sub
    Private Sub S07F_LoaiTheVip_aaSaveFormatGrids(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.aaSaveFormatGrids
        sys_Utility.sys_Utility.SaveFormatGrid(g, "S07F_LoaiTheVip.g")
    End Sub

    Private Sub S07F_LoaiTheVip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadData()
            ' This replaces any sec passed to the second constructor and always uses "v", while
            ' aaSet_Control below receives lg.
            sec = New sg_Sercurity.sg_Sercurity(strUser, "v")
            sec.aaSet_Control(Me, lg)
            sec.aaSetPermission(Me)
        Catch ex As Exception
            ' Any failure in loading or permission setup closes the form; FormClosing then exits
            ' early if dtInfo is still Nothing.
            Me.Close()
        End Try
    End Sub

    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F4 Then
            ' The key acts only when btnF4 is both enabled and visible, so hiding or disabling the
            ' button also blocks F4.
            If btnF4.Enabled = True And btnF4.Visible = True Then
                btnF4.Focus()
                btnF4_Click(Nothing, Nothing)
            End If
        End If
        If e.KeyCode = Keys.F5 Then
            If btnF5.Enabled = True And btnF5.Visible = True Then btnF5_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnF4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF4.Click
        Try
            g.aaDeleteRowNull()
            Dim sError As String = ""
            For Each r As DataRow In dtInfo.Rows
                ' Deleted or detached rows are skipped because their current field values cannot
                ' be read.
                If (r.RowState <> DataRowState.Deleted) And (r.RowState <> DataRowState.Detached) Then
                    ' The first code that fails stops the check, and nothing is saved.
                    If sys_Utility.sys_Utility.KiemTraQuyTacNhapMaChuongTrinh(r("MaLoaiThe").ToString(), sError) = False Then
                        MsgBox("Mã loại thẻ " & sError, MsgBoxStyle.OkOnly, "Thong Bao")
                        Exit Sub
                    End If
                End If
            Next
            SaveData()
            MsgBox("Lưu thành công!", , "Thông Báo")
        Catch ex As Exception
            MsgBox("Lưu thất bại!" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Thông Báo")
        End Try
    End Sub

    Private Sub btnF5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF5.Click
        ' A g.Row of zero or below returns at once, with no prompt.
        If g.Row <= 0 Then Exit Sub
        Try
            If MsgBox("Bạn có chắc muốn xoá: " & g(g.Row, "MaLoaiThe") & " ?", MsgBoxStyle.YesNo, "Thông báo") = MsgBoxResult.Yes Then
                g.Rows.Remove(g.Row)
            End If
        Catch ex As Exception
            MsgBox("Lỗi:" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Thông Báo")
        End Try
    End Sub
#Region "Các hàm"
    Private Sub GetData()
        Try
            Dim strSQL As String = "select * from dbo.S07T_LoaiTheVip"
            dtInfo = o.ExecQuery_ReturnTable(strSQL)
        Catch ex As Exception
            MsgBox("Không lấy được dữ liệu." & vbCrLf & ex.Message, , "Thông Báo")
            Throw (ex)
        End Try
    End Sub
    Private Sub SaveData()
        Try
            ' Any error inside the transaction rolls it back and is rethrown, so btnF4 shows the
            ' failure message instead of the success one.
            o.BeginTransaction()
            o.Add_NewCommand("SELECT * FROM S07T_LoaiTheVip", sys_ConData.sys_ConData.cmdType.Text)
            o.UpdateTable(o.Get_NewCommand(), dtInfo)
            o.CommitTransaction()
        Catch ex As Exception
            o.RollBackTransaction()
            Throw (ex)
        End Try
    End Sub

    Private Sub FormatGrid()
        Try
            sys_Utility.sys_Utility.SetFormatGrid(g, "S07F_LoaiTheVip.g", o, lg)
            For i As Integer = g.Cols.Fixed To g.Cols.Count - 1
                ' Only widths from 0 to 2 hide a column: a width of 2 hides it, while 3 or a
                ' negative width leaves it visible.
                If (g.Cols(i).Width >= 0 And g.Cols(i).Width < 3) Then g.Cols(i).Visible = False
            Next
        Catch ex As Exception
            MsgBox("Không lấy được định dạng lưới." & vbCrLf & ex.Message, , "Thông Báo")
        End Try
    End Sub

    Private Sub LoadData()
        Try
            GetData()
            ' Binding must come before FormatGrid so the columns exist when the layout is applied.
            g.DataSource = dtInfo
            FormatGrid()
        Catch ex As Exception
            Throw (ex)
        End Try
    End Sub

#End Region

    Private Sub S07F_LoaiTheVip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If dtInfo Is Nothing Then Exit Sub
        ' GetChanges(Unchanged) gives Nothing when no row is unchanged. For example, with 5 rows
        ' and 1 edited it returns 4 rows, and 4 is not 5, so the prompt appears. An empty table
        ' also yields Nothing here.
        If dtInfo.GetChanges(DataRowState.Unchanged) Is Nothing OrElse _
            dtInfo.GetChanges(DataRowState.Unchanged).Rows.Count <> dtInfo.Rows.Count Then
            If MessageBox.Show(IIf(lg.ToLower = "v", Md07.MsgCloseV, Md07.MsgCloseE), IIf(lg.ToLower = "v", Md07.MsgTitleV, Md07.MsgTitleE), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                ' Answering No keeps the form open.
                e.Cancel = True
            End If
        End If
    End Sub
End Class
