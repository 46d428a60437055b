''' <summary>
''' A Windows Forms list screen for VIP cards. Each constructor sets the shared Md07 data, security,
''' language and user fields, then opens the S07F_DKL_TheVip search dialog modally, and that
''' dialog's aaEventFinding event either flags the form to close or stores the criteria and runs one
''' stored procedure twice. The first run gives the card list bound to grid g, and the second gives
''' item rows kept in dtFindItem. Moving or clicking in g filters dtFindItem by the row's MaThe into
''' grid g1. The name text box narrows g by name or phone, and F2, F3 and F6 open the card editor, a
''' new card or a new search.
''' </summary>
Public Class S07F_BK_TheVip
    Private WithEvents aaEventFinding As S07F_DKL_TheVip
    Private strSoPhieu As String
    Private strLoaiThe As String
    Private strTenKH As String
    Private strDienThoai As String
    Private bSuDung As Boolean
    Private strID1 As String
    Private dTuNgay As Date
    Private dDenNgay As Date
    Private dtFind As DataTable
    Private dtExcel As DataTable
    Private dtFindItem As DataTable
    Private dtCompany As DataTable
    ''' <summary>
    ''' Set during the constructor by the search event, before the form is shown; Load reads it and
    ''' closes the form when the dialog raised bFind = 1.
    ''' </summary>
    Private fClose As Boolean = False
    ''' <summary>
    ''' The layout keys match the ones read back by FormatGrid and by the g1 formatting in the row
    ''' handlers, so saved widths come back on the next load.
    ''' </summary>
    Private Sub S07F_BK_TheVip_aaSaveFormatGrids(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.aaSaveFormatGrids
        sys_Utility.sys_Utility.SaveFormatGrid(g, "S07F_BK_TheVip.g", Md07.obj)
        sys_Utility.sys_Utility.SaveFormatGrid(g1, "S07F_BK_TheVip.g1", Md07.obj)
    End Sub

    Private Sub S07F_BK_TheVip_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Load replaces Md07.sec with an object built from Md07.strUser, then applies control
            ' text for the language and permissions to this form.
            Md07.sec = New sg_Sercurity.sg_Sercurity(Md07.strUser, "v")
            Md07.sec.aaSet_Control(Me, Md07.lg)
            Md07.sec.aaSetPermission(Me)
            If fClose = True Then
                Me.Close()

            End If
        Catch ex As Exception
            ' Any failure during setup closes the form without a message.
            Me.Close()
        End Try
    End Sub
    ''' <summary>
    ''' This constructor creates fresh security and data objects but leaves Md07.lg and Md07.strUser
    ''' as they already were.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Md07.sec = New sg_Sercurity.sg_Sercurity
        Md07.obj = New sys_ConData.sys_ConData
        aaEventFinding = New S07F_DKL_TheVip(Md07.obj, Md07.sec, Md07.lg)
        ' Assigning the WithEvents field wires the aaEventFinding handler, so while ShowDialog
        ' blocks, the search results fill the grids before the form is first shown.
        aaEventFinding.ShowDialog()
    End Sub
    Public Sub New(ByVal objData As sys_ConData.sys_ConData, ByVal objSec As sg_Sercurity.sg_Sercurity, ByVal strLang As String, ByVal User As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Md07.sec = objSec
        Md07.lg = strLang
        Md07.obj = objData
        Md07.strUser = User
        aaEventFinding = New S07F_DKL_TheVip(Md07.obj, Md07.sec, Md07.lg)
        aaEventFinding.ShowDialog()

    End Sub
    Private Sub MyFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each key works only while its button is enabled and visible; the click handlers ignore
        ' sender and e, so passing Nothing is fine.
        If e.KeyCode = Keys.F2 And btnF2.Enabled = True And btnF2.Visible = True Then btnF2_Click(Nothing, Nothing)
        If e.KeyCode = Keys.F3 And btnF3.Enabled = True And btnF3.Visible = True Then btnF3_Click(Nothing, Nothing)
        If e.KeyCode = Keys.F6 And btnF6.Enabled = True And btnF6.Visible = True Then btnF6_Click(Nothing, Nothing)
    End Sub
    Private Sub btnF2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF2.Click
        Try

            ' A blank MaThe means no card is selected, so no editor opens.
            If g.Item(g.Row, "MaThe") = "" Then Exit Sub
            Dim frm As New S07F_TheVip(g.Item(g.Row, "MaThe"), Md07.obj, _
                                                Md07.sec, Md07.lg, Md07.strUser)
            Md07.CheckFormIsLoad(frm)
        Catch ex As Exception
            MessageBox.Show("Lỗi: " & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub btnF3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF3.Click
        Try
            ' The editor is built without a card code here, unlike F2 and double-click.
            Dim frm As New S07F_TheVip(Md07.obj, _
                                              Md07.sec, Md07.lg, Md07.strUser)
            Md07.CheckFormIsLoad(frm)
        Catch ex As Exception
            MessageBox.Show("Lỗi: " & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub aaEventFinding_aaEventFinding(ByVal TuNgay As Date, ByVal DenNgay As Date, ByVal LoaiThe As String, ByVal TenKH As String, ByVal DienThoai As String, ByVal SuDung As Boolean, ByVal bFind As Integer) Handles aaEventFinding.aaEventFinding
        Try
            ' Only 0 and 1 are handled; any other bFind value leaves fClose and the grids
            ' unchanged.
            If bFind = 1 Then
                fClose = True
            End If
            If bFind = 0 Then
                fClose = False

                strLoaiThe = LoaiThe
                strTenKH = TenKH
                strDienThoai = DienThoai
                bSuDung = SuDung
                dTuNgay = TuNgay
                dDenNgay = DenNgay

                ' Both calls use the criteria just stored; Type 0 returns the card list and Type 1
                ' the item rows that the row handlers later match by MaThe.
                dtFind = GetList
                dtFindItem = GetList(1)
                g.Redraw = False
                g.DataSource = dtFind

                FormatGrid()
                ' Editing starts in the first data cell, at the first non-fixed row and column,
                ' only when the search returned rows.
                If dtFind.Rows.Count > 0 Then g.StartEditing(g.Rows.Fixed, g.Cols.Fixed)

                g.Redraw = True
            End If
        Catch ex As Exception
            ' A failed search closes the form silently.
            Me.Close()
        End Try
    End Sub

    Private Sub btnF6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF6.Click
        ' Because the field is WithEvents, the new dialog replaces the old one as the event
        ' source, and its results refill both grids through the same handler.
        aaEventFinding = New S07F_DKL_TheVip(2)
        Md07.CheckFormIsLoad(aaEventFinding)
    End Sub

    ''' <summary>
    ''' Parameters go onto the pending command of Md07.obj, so they must be added after
    ''' Add_NewCommand and before Get_NewCommand takes it for execution.
    ''' </summary>
    Private Function GetList(Optional ByVal Type As Integer = 0) As DataTable
        Try
            Md07.obj.Add_NewCommand("S07S_GetList_TheVip_InfoItem", sys_ConData.sys_ConData.cmdType.StoredProcedure)
            ' Dates are sent as text produced by DateForSQL, not as date parameters.
            Md07.obj.Add_MyParametersCommand("@TuNgay", SqlDbType.NVarChar, sys_Utility.sys_Utility.DateForSQL(dTuNgay))
            Md07.obj.Add_MyParametersCommand("@DenNgay", SqlDbType.NVarChar, sys_Utility.sys_Utility.DateForSQL(dDenNgay))
            Md07.obj.Add_MyParametersCommand("@LoaiThe", SqlDbType.NVarChar, strLoaiThe)
            Md07.obj.Add_MyParametersCommand("@TenKH", SqlDbType.NVarChar, strTenKH)
            Md07.obj.Add_MyParametersCommand("@DienThoai", SqlDbType.NVarChar, strDienThoai)
            ' The Boolean is turned into 1 or 0 for the bit parameter.
            Md07.obj.Add_MyParametersCommand("@SuDung", SqlDbType.Bit, IIf(bSuDung = True, 1, 0))
            Md07.obj.Add_MyParametersCommand("@Type", SqlDbType.Int, Type)

            Return Md07.obj.ExecCommand_ReturnTable(Md07.obj.Get_NewCommand)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Sub FormatGrid()
        Try
            g.Redraw = False
            Try
                ' If the saved layout can't be applied, the grid keeps its default columns and the
                ' width check below still runs.
                sys_Utility.sys_Utility.SetFormatGrid(g, "S07F_BK_TheVip.g", Md07.obj, Md07.lg)
            Catch ex As Exception

            End Try

            For i As Integer = g.Cols.Fixed To g.Cols.Count - 1
                ' A saved width from 0 to 3 hides the column; for example, width 2 is hidden and
                ' width 4 stays visible.
                If g.Cols(i).Width >= 0 And g.Cols(i).Width <= 3 Then
                    g.Cols(i).Visible = False

                End If
            Next

            g.Redraw = True

        Catch ex As Exception
            MessageBox.Show("Không lấy được định dạng lưới." & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    Private Sub FormatGrid_Item()
        Try
            g1.Redraw = False
            Try
                sys_Utility.sys_Utility.SetFormatGrid(g1, "S07F_BK_TheVip.g1", Md07.obj, Md07.lg)
            Catch ex As Exception

            End Try

            For i As Integer = g1.Cols.Fixed To g1.Cols.Count - 1
                ' The row handlers use a limit of 2 for g1 instead, so a width of 3 stays visible
                ' when g1 is filled from a row change.
                If g1.Cols(i).Width >= 0 And g1.Cols(i).Width <= 3 Then
                    g1.Cols(i).Visible = False

                End If
            Next

            g1.Redraw = True

        Catch ex As Exception
            MessageBox.Show("Không lấy được định dạng lưới." & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    Private Sub g_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles g.DoubleClick
        Try

            If g.Row <= 0 Then Exit Sub
            If g.Item(g.Row, "MaThe") = "" Then Exit Sub
            Dim frm As New S07F_TheVip(g.Item(g.Row, "MaThe"), Md07.obj, _
                                                Md07.sec, Md07.lg, Md07.strUser)
            Md07.CheckFormIsLoad(frm)
        Catch ex As Exception
            MessageBox.Show("Lỗi: " & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    Private Sub txtTenKM_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenKM.Validated
        Try
            g.Redraw = False
            ' Single quotes are doubled so the text stays inside the filter's string literal;
            ' O'Neil becomes O''Neil, and an empty box gives like '%%'.
            Dim strText As String = Replace(txtTenKM.aaText, "'", "''")
            dtFind.DefaultView.RowFilter = "TenKH like '%" & strText & "%' or DienThoai like '%" & strText & "%'"
            ' The saved layout is applied again after the view changes.
            FormatGrid()
            g.Redraw = True
        Catch ex As Exception
            ' The grid draws again, and the filter's error is shown once a search has filled the list.
            g.Redraw = True
            If Not dtFind Is Nothing Then MessageBox.Show("Lỗi: " & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnMoRong_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoRong.Click
        ' Each click flips the detail panel between shown and hidden.
        panChiTiet.Visible = Not panChiTiet.Visible
    End Sub

    Private Sub g_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles g.Click
        Try

            ' Before any search dtFind is Nothing, so this line throws and the error is shown by
            ' the catch below.
            If dtFind.Rows.Count <= 0 Then Exit Sub
            Cursor = Cursors.WaitCursor
            g1.Redraw = False
            ' The filter is set on the shared item view, and ToTable copies the matching rows, so
            ' g1 is bound to its own table rather than to dtFindItem.
            dtFindItem.DefaultView.RowFilter = "MaThe = '" & g.Item(g.Row, "MaThe") & "'"

            ' strID1 holds the card code of the row last selected.
            strID1 = g.Item(g.Row, "MaThe")
            Dim dt As DataTable = dtFindItem.DefaultView.ToTable
            g1.DataSource = dt
            ' Layout errors for g1 are ignored here, so the filtered rows still appear
            ' unformatted.
            Try
                sys_Utility.sys_Utility.SetFormatGrid(g1, "S07F_BK_TheVip.g1", Md07.obj, Md07.lg)
                For i As Integer = g1.Cols.Fixed To g1.Cols.Count - 1
                    If g1.Cols(i).Width >= 0 And g1.Cols(i).Width <= 2 Then
                        g1.Cols(i).Visible = False

                    End If
                Next
            Catch ex As Exception

            End Try

            g1.Redraw = True
            Cursor = Cursors.Default
        Catch ex As Exception
            ' Redraw and the cursor are restored before the message so the form doesn't stay
            ' frozen or busy.
            g1.Redraw = True
            Cursor = Cursors.Default
            MessageBox.Show("Lỗi: " & vbCrLf & ex.Message, "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Also fires when only the column changes, so the detail grid is reloaded for the same card;
    ''' errors here are silent, unlike g_Click, and the detail grid draws again.
    ''' </summary>
    Private Sub g_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles g.RowColChange
        Try

            ' As in g_Click, a missing dtFind throws here, but the catch below restores drawing
            ' without a message.
            If dtFind.Rows.Count <= 0 Then Exit Sub
            Cursor = Cursors.WaitCursor
            g1.Redraw = False
            dtFindItem.DefaultView.RowFilter = "MaThe = '" & g.Item(g.Row, "MaThe") & "'"
            strID1 = g.Item(g.Row, "MaThe")
            Dim dt As DataTable = dtFindItem.DefaultView.ToTable
            g1.DataSource = dt
            sys_Utility.sys_Utility.SetFormatGrid(g1, "S07F_BK_TheVip.g1", Md07.obj, Md07.lg)
            For i As Integer = g1.Cols.Fixed To g1.Cols.Count - 1
                If g1.Cols(i).Width >= 0 And g1.Cols(i).Width <= 2 Then
                    g1.Cols(i).Visible = False

                End If
            Next
            g1.Redraw = True
            Cursor = Cursors.Default
        Catch ex As Exception
            g1.Redraw = True
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
