' Stand-in for FormSearch of the host ERP's utility library sys_Utility (not available here): the
' lookup dialog. A_LoadInfo gives it a table and the text to look for; it lists the rows whose
' search columns contain the text, and a pick raises aaItemSelected with the chosen source row.
Imports System.Globalization

Namespace sys_Utility
    Public Class FormSearch
        Inherits Form

        Friend WithEvents txtFind As New TextBox()
        Friend WithEvents dgvList As New DataGridView()
        Friend WithEvents btnChon As New Button()
        Friend WithEvents btnBoQua As New Button()
        Private lblFind As New Label()

        Private mTable As DataTable
        Private mSearchCols As String() = New String() {}

        ''' <summary>Raised on a pick with the chosen row of the table given to A_LoadInfo (Multi = False).</summary>
        Public Event aaItemSelected(ByVal dr As DataRow, ByVal Multi As Boolean)
        ''' <summary>For a row taken out of a multiple choice; a single pick never raises it.</summary>
        Public Event aaItemUnSelected(ByVal dr As DataRow, ByVal Multi As Boolean)
        ''' <summary>Raised every time the dialog closes, after any aaItemSelected.</summary>
        Public Event aaFormClose()

        Public Sub New()
            Name = "FormSearch"
            Text = "Tìm kiếm"
            txtFind.Name = "txtFind"
            dgvList.Name = "dgvList"
            btnChon.Name = "btnChon"
            btnBoQua.Name = "btnBoQua"
            ClientSize = New Size(600, 400)
            StartPosition = FormStartPosition.CenterParent
            KeyPreview = True
            MinimizeBox = False
            ShowInTaskbar = False

            ' The panels start at the dialog's width so the anchored boxes and buttons keep their places.
            Dim top As New Panel With {.Dock = DockStyle.Top, .Size = New Size(600, 32)}
            lblFind.Text = "Tìm:"
            lblFind.AutoSize = True
            lblFind.Location = New Point(8, 8)
            txtFind.Location = New Point(50, 5)
            txtFind.Width = 540
            txtFind.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            top.Controls.Add(lblFind)
            top.Controls.Add(txtFind)

            Dim bottom As New Panel With {.Dock = DockStyle.Bottom, .Size = New Size(600, 40)}
            btnChon.Text = "Chọn"
            btnChon.Size = New Size(80, 27)
            btnChon.Location = New Point(420, 6)
            btnChon.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            btnBoQua.Text = "Bỏ qua"
            btnBoQua.Size = New Size(80, 27)
            btnBoQua.Location = New Point(508, 6)
            btnBoQua.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            bottom.Controls.Add(btnChon)
            bottom.Controls.Add(btnBoQua)

            dgvList.Dock = DockStyle.Fill
            dgvList.ReadOnly = True
            dgvList.AllowUserToAddRows = False
            dgvList.AllowUserToDeleteRows = False
            dgvList.MultiSelect = False
            dgvList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgvList.RowHeadersVisible = False

            Controls.Add(dgvList)
            Controls.Add(bottom)
            Controls.Add(top)
            txtFind.TabIndex = 0
            dgvList.TabIndex = 1
        End Sub

        ''' <summary>Loads the rows to choose from. captions and widths ("A|B", "120|250") go to the
        ''' table's columns in order (a width of 0, or no caption, hides a column); the rows shown are
        ''' those whose searchColumns ("Code|Name") contain text, ignoring case.</summary>
        Public Sub A_LoadInfo(ByVal table As DataTable, ByVal captions As String, ByVal widths As String, ByVal title As String,
                              ByVal text As String, ByVal searchColumns As String, ByVal dateFormat As String, ByVal numberFormat As String)
            mTable = table
            Me.Text = If(String.IsNullOrEmpty(title), "Tìm kiếm", title)
            mSearchCols = If(searchColumns, "").Split("|"c)
            Dim caps() As String = If(captions, "").Split("|"c)
            Dim ws() As String = If(widths, "").Split("|"c)
            dgvList.Rows.Clear()
            dgvList.Columns.Clear()
            If table IsNot Nothing Then
                For i As Integer = 0 To table.Columns.Count - 1
                    Dim dc As DataColumn = table.Columns(i)
                    Dim col As New DataGridViewTextBoxColumn()
                    col.Name = dc.ColumnName
                    col.ValueType = dc.DataType
                    col.HeaderText = If(i < caps.Length AndAlso caps(i) <> "", caps(i), dc.ColumnName)
                    Dim w As Integer = 100
                    If i < ws.Length Then Integer.TryParse(ws(i).Trim(), w)
                    col.Visible = i < caps.Length AndAlso caps(i) <> "" AndAlso w > 0
                    If w > 0 Then col.Width = w
                    If dc.DataType Is GetType(Date) Then
                        col.DefaultCellStyle.Format = dateFormat
                    ElseIf IsNumber(dc.DataType) Then
                        col.DefaultCellStyle.Format = numberFormat
                        col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                    dgvList.Columns.Add(col)
                Next
            End If
            If txtFind.Text = If(text, "") Then Fill() Else txtFind.Text = If(text, "")
        End Sub

        Private Shared Function IsNumber(ByVal t As Type) As Boolean
            Select Case Type.GetTypeCode(t)
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.UInt16,
                     TypeCode.UInt32, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function

        ' Lists the table's rows whose search columns contain the typed text (all rows for no text).
        Private Sub Fill()
            dgvList.Rows.Clear()
            If mTable Is Nothing Then Exit Sub
            Dim find As String = txtFind.Text.Trim()
            For Each r As DataRow In mTable.Rows
                If r.RowState = DataRowState.Deleted Then Continue For
                Dim ok As Boolean = find = ""
                For Each sc As String In mSearchCols
                    If ok Then Exit For
                    If mTable.Columns.Contains(sc) Then ok = r(sc).ToString().IndexOf(find, StringComparison.OrdinalIgnoreCase) >= 0
                Next
                If Not ok Then Continue For
                Dim n As Integer = dgvList.Rows.Add(r.ItemArray)
                dgvList.Rows(n).Tag = r
            Next
            If dgvList.Rows.Count > 0 Then
                For Each col As DataGridViewColumn In dgvList.Columns
                    If col.Visible Then dgvList.CurrentCell = dgvList.Rows(0).Cells(col.Index) : Exit For
                Next
            End If
        End Sub

        Private Sub txtFind_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFind.TextChanged
            Fill()
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            If dgvList.Rows.Count > 0 Then dgvList.Focus() Else txtFind.Focus()
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Enter
                    If btnBoQua.Focused Then btnBoQua.PerformClick() Else Pick()
                    Return True
                Case Keys.Escape
                    btnBoQua.PerformClick()
                    Return True
                Case Keys.Down
                    If txtFind.Focused AndAlso dgvList.Rows.Count > 0 Then dgvList.Focus() : Return True
            End Select
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        ' Typing in the list goes on into the filter box.
        Private Sub dgvList_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles dgvList.KeyPress
            If Char.IsControl(e.KeyChar) Then Exit Sub
            txtFind.Focus()
            txtFind.Text &= e.KeyChar
            txtFind.SelectionStart = txtFind.Text.Length
            e.Handled = True
        End Sub

        Private Sub dgvList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
            If e.RowIndex >= 0 Then Pick()
        End Sub

        Private Sub btnChon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChon.Click
            Pick()
        End Sub

        Private Sub btnBoQua_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBoQua.Click
            DialogResult = DialogResult.Cancel
            Close()
        End Sub

        Private Sub Pick()
            If dgvList.CurrentRow Is Nothing OrElse dgvList.CurrentRow.Tag Is Nothing Then Exit Sub
            RaiseEvent aaItemSelected(CType(dgvList.CurrentRow.Tag, DataRow), False)
            DialogResult = DialogResult.OK
            Close()
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            RaiseEvent aaFormClose()
        End Sub
    End Class
End Namespace
