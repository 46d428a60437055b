' Stand-in for ComponentOne's C1FlexGrid (C1.Win.C1FlexGrid.dll), the commercial grid the S07 forms use.
' A working grid: a DataGridView in virtual mode over a DataTable's DataView, numbered the C1 way (row 0 is the
' header row, column 0 the row-header column, so data rows and columns start at 1). Cells are edited in a
' TextBox laid over the cell; the DataGridView itself stays read-only.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    Public Enum BorderStyleEnum
        Flat
        FixedSingle
        FlatSingle
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid
    Public Enum KeyActionEnum
        None
        MoveDown
        MoveAcross
    End Enum
    Public Enum SelectionModeEnum
        [Default]
        Row
    End Enum
    Public Enum DragModeEnum
        Automatic
    End Enum
    Public Enum AllowMergingEnum
        Nodes
    End Enum

    Public Class RowColEventArgs
        Inherits EventArgs
        Public Col As Integer
        Public Sub New(ByVal col As Integer)
            Me.Col = col
        End Sub
    End Class

    Public Class KeyEditEventArgs
        Inherits KeyEventArgs
        Public Col As Integer
        Public Sub New(ByVal col As Integer, ByVal keyData As Keys)
            MyBase.New(keyData)
            Me.Col = col
        End Sub
    End Class

    Public Class CellStyle
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property Font As Font
    End Class

    Public Class CellStyleCollection
        Public Function Add(ByVal name As String) As CellStyle
            Return New CellStyle
        End Function
    End Class

    Public Class Column
        Private ReadOnly grid As C1FlexGrid, dgvCol As DataGridViewColumn ' dgvCol is Nothing for column 0
        Private mWidth As Integer = -1
        Public ReadOnly Property Index As Integer
        Public Property AllowMerging As Boolean
        Friend Sub New(ByVal g As C1FlexGrid, ByVal i As Integer, ByVal c As DataGridViewColumn)
            grid = g : Index = i : dgvCol = c
        End Sub
        Public ReadOnly Property Name As String
            Get
                Return IIf(dgvCol Is Nothing, "", dgvCol?.Name)
            End Get
        End Property
        Public Property Caption As String
            Get
                Return IIf(dgvCol Is Nothing, "", dgvCol?.HeaderText)
            End Get
            Set(ByVal value As String)
                If dgvCol IsNot Nothing Then dgvCol.HeaderText = value
            End Set
        End Property
        ''' <summary>-1 until a width is set; then the value set, even 0..5 (shown at least 2 pixels wide).</summary>
        Public Property Width As Integer
            Get
                Return mWidth
            End Get
            Set(ByVal value As Integer)
                mWidth = value
                If dgvCol Is Nothing Then
                    If value >= 4 Then grid.dgv.RowHeadersWidth = value
                Else
                    dgvCol.Width = IIf(value < 0, 100, Math.Max(value, 2))
                    grid.ApplyLayout()
                End If
            End Set
        End Property
        ''' <summary>The width shown on screen.</summary>
        Public ReadOnly Property WidthDisplay As Integer
            Get
                Return IIf(dgvCol Is Nothing, grid.dgv.RowHeadersWidth, dgvCol?.Width)
            End Get
        End Property
        Public Property Visible As Boolean
            Get
                Return IIf(dgvCol Is Nothing, grid.dgv.RowHeadersVisible, dgvCol?.Visible)
            End Get
            Set(ByVal value As Boolean)
                If dgvCol Is Nothing Then grid.dgv.RowHeadersVisible = value : Return
                If Not value And grid.Col = Index Then grid.FinishEditing()
                dgvCol.Visible = value
                grid.ApplyLayout()
            End Set
        End Property
    End Class

    Public Class ColumnCollection
        Friend ReadOnly list As New List(Of Column)
        Public ReadOnly Property Fixed As Integer = 1
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return list(index)
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal name As String) As Column
            Get
                Dim c As Column = list.Find(Function(x) x.Index > 0 AndAlso String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If c Is Nothing Then Throw New ArgumentException("Column not found: " & name)
                Return c
            End Get
        End Property
    End Class

    Public Class RowCollection
        Private ReadOnly grid As C1FlexGrid
        Public ReadOnly Property Fixed As Integer = 1
        Friend Sub New(ByVal g As C1FlexGrid)
            grid = g
        End Sub
        ''' <summary>Header row + data rows (+ the blank new row while AllowAddNew is on).</summary>
        Public ReadOnly Property Count As Integer
            Get
                If grid.view Is Nothing Then Return 1
                Return 1 + grid.view.Count + IIf(grid.AllowAddNew, 1, 0)
            End Get
        End Property
        Public Property DefaultSize As Integer
            Get
                Return grid.dgv.RowTemplate.Height
            End Get
            Set(ByVal value As Integer)
                grid.dgv.RowTemplate.Height = value
                grid.dgv.ColumnHeadersHeight = Math.Max(value, 4)
            End Set
        End Property
        ''' <summary>Deletes the row's DataRow (DataRow.Delete: an Unchanged row becomes Deleted).</summary>
        Public Sub Remove(ByVal index As Integer)
            If grid.view Is Nothing OrElse index < 1 OrElse index > grid.view.Count Then Return
            grid.CancelEditing()
            grid.view(index - 1).Row.Delete()
        End Sub
    End Class

    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Public Event AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs)
        Public Event KeyDownEdit(ByVal sender As Object, ByVal e As KeyEditEventArgs)
        Public Event RowColChange(ByVal sender As Object, ByVal e As EventArgs)

        Public Property AllowEditing As Boolean = True
        Public Property AllowDelete As Boolean
        Public Property AllowMerging As AllowMergingEnum
        Public Property DragMode As DragModeEnum
        Public Property KeyActionEnter As KeyActionEnum = KeyActionEnum.MoveDown
        Public Property KeyActionTab As KeyActionEnum = KeyActionEnum.None
        Public Property ColumnInfo As String = ""
        Public Property StyleInfo As String = ""
        Public Property Redraw As Boolean = True
        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Cols As New ColumnCollection
        Public ReadOnly Property Styles As New CellStyleCollection

        Friend WithEvents dgv As New GridView
        Private WithEvents tb As New EditBox
        Friend view As DataView
        Friend mRow As Integer = -1, mCol As Integer = -1, clickedCurrent As Boolean
        Private mSource As Object, cellStyles As New Dictionary(Of String, CellStyle)
        Private editing As Boolean, editRow As Integer, editCol As Integer, origText As String
        Private inKeyEdit As Integer, syncing As Boolean
        ' StartEditing asked for inside a KeyDownEdit handler: done when the handler returns (see EditorKey).
        Private deferPending As Boolean, deferRow As Integer, deferCol As Integer, deferKey As Char
        Private mAllowAddNew As Boolean, mExtendLastCol As Boolean
        Private mSelMode As SelectionModeEnum

        Public Sub New()
            Rows = New RowCollection(Me)
            dgv.Owner = Me : tb.Owner = Me
            dgv.Dock = DockStyle.Fill
            dgv.VirtualMode = True : dgv.ReadOnly = True : dgv.MultiSelect = False
            dgv.AllowUserToAddRows = False : dgv.AllowUserToDeleteRows = False : dgv.AllowUserToResizeRows = False
            dgv.RowHeadersWidth = 24
            dgv.BackgroundColor = SystemColors.Window
            dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            tb.Visible = False : tb.BorderStyle = Windows.Forms.BorderStyle.None : tb.AutoSize = False
            Controls.Add(tb)
            Controls.Add(dgv)
            Cols.list.Add(New Column(Me, 0, Nothing))
            Size = New Size(240, 150)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Shadows Property BorderStyle As Util.BaseControls.BorderStyleEnum
        Public Property SelectionMode As SelectionModeEnum
            Get
                Return mSelMode
            End Get
            Set(ByVal value As SelectionModeEnum)
                mSelMode = value
                dgv.SelectionMode = IIf(IsRowSelect(), DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.CellSelect)
            End Set
        End Property
        Public Property ExtendLastCol As Boolean
            Get
                Return mExtendLastCol
            End Get
            Set(ByVal value As Boolean)
                mExtendLastCol = value : ApplyLayout()
            End Set
        End Property

        ''' <summary>A DataTable (shown through its DefaultView, so RowFilter applies) or a DataView.</summary>
        Public Property DataSource As Object
            Get
                Return mSource
            End Get
            Set(ByVal value As Object)
                CancelEditing()
                If view IsNot Nothing Then RemoveHandler view.ListChanged, AddressOf View_ListChanged
                mSource = value : view = Nothing : cellStyles.Clear()
                If TypeOf value Is DataTable Then view = CType(value, DataTable).DefaultView
                If TypeOf value Is DataView Then view = value
                syncing = True
                dgv.Rows.Clear() : dgv.Columns.Clear()
                Cols.list.RemoveRange(1, Cols.list.Count - 1)
                If view IsNot Nothing Then
                    For Each dc As DataColumn In view.Table.Columns
                        Dim c As DataGridViewColumn = If(dc.DataType Is GetType(Boolean), CType(New DataGridViewCheckBoxColumn, DataGridViewColumn), New DataGridViewTextBoxColumn)
                        c.Name = dc.ColumnName : c.HeaderText = dc.ColumnName : c.ValueType = dc.DataType
                        c.MinimumWidth = 2 : c.SortMode = DataGridViewColumnSortMode.NotSortable
                        dgv.Columns.Add(c)
                        Cols.list.Add(New Column(Me, Cols.list.Count, c))
                    Next
                    AddHandler view.ListChanged, AddressOf View_ListChanged
                End If
                syncing = False
                mRow = -1 : mCol = -1
                SyncRows()
                ApplyLayout()
                If Rows.Count > 1 And Cols.Count > 1 Then SetCurrent(1, FirstVisibleCol()) Else RaiseEvent RowColChange(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property AllowAddNew As Boolean
            Get
                Return mAllowAddNew
            End Get
            Set(ByVal value As Boolean)
                If value = mAllowAddNew Then Return
                If editing And editRow = Rows.Count - 1 Then CancelEditing()
                mAllowAddNew = value
                SyncRows()
            End Set
        End Property

        ''' <summary>Row 0 holds the captions; data rows read/write the bound DataRow (DBNull for a null).
        ''' The blank new row reads Nothing, and writing to it adds a DataRow to the table.</summary>
        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                If row = 0 Then Return Cols(col).Caption
                If view Is Nothing Or col < 0 Or col >= Cols.Count Then Throw New IndexOutOfRangeException("Bad column " & col)
                If col = 0 Then Return Nothing
                If row >= 1 And row <= view.Count Then Return view(row - 1).Row(col - 1)
                If row = view.Count + 1 And mAllowAddNew Then Return Nothing
                Throw New IndexOutOfRangeException("Bad row " & row)
            End Get
            Set(ByVal value As Object)
                If row = 0 Then Cols(col).Caption = CStr(value) : Return
                If view Is Nothing Or col < 1 Or col >= Cols.Count Then Throw New IndexOutOfRangeException("Bad column " & col)
                Dim v As Object = ToColumnValue(value, view.Table.Columns(col - 1), False)
                If row >= 1 And row <= view.Count Then
                    view(row - 1).Row(col - 1) = v
                ElseIf row = view.Count + 1 And mAllowAddNew Then
                    Dim dr As DataRow = view.Table.NewRow()
                    dr(col - 1) = v
                    view.Table.Rows.Add(dr)
                Else
                    Throw New IndexOutOfRangeException("Bad row " & row)
                End If
                dgv.InvalidateRow(row - 1)
            End Set
        End Property
        Default Public Property Item(ByVal row As Integer, ByVal colName As String) As Object
            Get
                Return Item(row, Cols(colName).Index)
            End Get
            Set(ByVal value As Object)
                Item(row, Cols(colName).Index) = value
            End Set
        End Property

        ' Text converted to the column's type (editor text: empty -> DBNull; other writes: "" -> DBNull unless a text column).
        Private Shared Function ToColumnValue(ByVal value As Object, ByVal dc As DataColumn, ByVal fromEditor As Boolean) As Object
            If value Is Nothing OrElse IsDBNull(value) Then Return DBNull.Value
            If Not TypeOf value Is String Then Return value
            Dim s As String = value
            If dc.DataType Is GetType(String) Then Return IIf(fromEditor And s = "", DBNull.Value, s)
            s = s.Trim()
            If s = "" Then Return DBNull.Value
            If dc.DataType Is GetType(Boolean) Then Return s = "1" Or s.ToLower() = "true" Or s.ToLower() = "yes"
            If dc.DataType Is GetType(DateTime) Then Return DateTime.Parse(s, CultureInfo.CurrentCulture)
            If dc.DataType.IsPrimitive Or dc.DataType Is GetType(Decimal) Then
                Return Convert.ChangeType(Decimal.Parse(s, NumberStyles.Any, CultureInfo.CurrentCulture), dc.DataType)
            End If
            Return Convert.ChangeType(s, dc.DataType)
        End Function

        Private Sub View_ListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            SyncRows()
            dgv.Invalidate()
        End Sub

        ' Keeps the DataGridView's row count (data rows + new row) and the current row in step with the view.
        Private Sub SyncRows()
            Dim n As Integer = Rows.Count - 1
            If dgv.Columns.Count = 0 Then Return
            syncing = True
            If dgv.RowCount <> n Then dgv.RowCount = n
            syncing = False
            If editing And editRow > n Then CancelEditing()
            If mRow > n Then SetCurrent(IIf(n >= 1, n, -1), mCol) Else SyncCurrent()
        End Sub

        Private Sub Dgv_CellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs) Handles dgv.CellValueNeeded
            If view Is Nothing OrElse e.RowIndex >= view.Count OrElse e.ColumnIndex >= view.Table.Columns.Count Then Return
            Dim v As Object = view(e.RowIndex).Row(e.ColumnIndex)
            e.Value = IIf(IsDBNull(v), Nothing, v)
        End Sub

        ''' <summary>The current row (-1 = none) and column.</summary>
        Public Property Row As Integer
            Get
                Return mRow
            End Get
            Set(ByVal value As Integer)
                FinishEditing()
                SetCurrent(value, mCol)
            End Set
        End Property
        Public Property Col As Integer
            Get
                Return mCol
            End Get
            Set(ByVal value As Integer)
                FinishEditing()
                SetCurrent(mRow, value)
            End Set
        End Property

        Private Function IsRowSelect() As Boolean
            Return mSelMode = SelectionModeEnum.Row
        End Function

        Private Function FirstVisibleCol() As Integer
            For i As Integer = 1 To Cols.Count - 1
                If Cols(i).Visible Then Return i
            Next
            Return IIf(Cols.Count > 1, 1, -1)
        End Function

        Private Sub SetCurrent(ByVal r As Integer, ByVal c As Integer)
            If r < 1 Or r >= Rows.Count Then r = -1
            If c < 1 Or c >= Cols.Count Then c = FirstVisibleCol()
            Dim changed As Boolean = (r <> mRow Or c <> mCol)
            mRow = r : mCol = c
            SyncCurrent()
            If changed Then RaiseEvent RowColChange(Me, EventArgs.Empty)
        End Sub

        ' Shows the current cell in the DataGridView (which refuses hidden columns, hence the fallback).
        Private Sub SyncCurrent()
            If syncing Then Return
            syncing = True
            Try
                If mRow < 1 Or mCol < 1 Then
                    dgv.CurrentCell = Nothing : dgv.ClearSelection()
                Else
                    Dim c As Integer = IIf(Cols(mCol).Visible, mCol, FirstVisibleCol())
                    If Cols(c).Visible Then dgv.CurrentCell = dgv.Rows(mRow - 1).Cells(c - 1)
                End If
            Catch
            End Try
            syncing = False
        End Sub

        Private Sub Dgv_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgv.CurrentCellChanged
            If syncing OrElse dgv.CurrentCell Is Nothing Then Return
            Dim r As Integer = dgv.CurrentCell.RowIndex + 1, c As Integer = dgv.CurrentCell.ColumnIndex + 1
            If r = mRow And c = mCol Then Return
            FinishEditing()
            SetCurrent(r, c)
        End Sub

        ' One step as KeyActionEnter/KeyActionTab say; MoveAcross wraps to the next row's first visible column.
        Friend Sub MoveBy(ByVal action As KeyActionEnum, ByVal back As Boolean)
            If mRow < 1 Or action = KeyActionEnum.None Then Return
            Dim r As Integer = mRow, c As Integer = mCol, stp As Integer = IIf(back, -1, 1)
            If action = KeyActionEnum.MoveDown Then r += stp
            If action = KeyActionEnum.MoveAcross Then
                Do
                    c += stp
                    If c >= Cols.Count Then c = 1 : r += 1
                    If c < 1 Then c = Cols.Count - 1 : r -= 1
                Loop Until r < 1 Or r >= Rows.Count OrElse Cols(c).Visible
            End If
            If r >= 1 And r < Rows.Count Then SetCurrent(r, c)
        End Sub

        ''' <summary>The cell editor (a TextBox); its Text is what FinishEditing commits.</summary>
        Public ReadOnly Property Editor As Control
            Get
                Return tb
            End Get
        End Property

        ''' <summary>Ends any open edit (committing it), makes (row, col) current and, when AllowEditing is on,
        ''' opens its editor; a printable key replaces the text. Returns False (never throws) when it cannot edit.
        ''' Inside a KeyDownEdit handler nothing happens yet: the last (row, col) asked for is remembered and the
        ''' open editor stays as it is (Editor.Text still the edited cell's) until the handler returns.</summary>
        Public Function StartEditing(ByVal row As Integer, ByVal col As Integer, Optional ByVal key As Char = ChrW(0)) As Boolean
            If inKeyEdit > 0 Then
                deferPending = True : deferRow = row : deferCol = col : deferKey = key
                Return CanEditCell(row, col)
            End If
            Try
                FinishEditing()
                If row < 1 Or row >= Rows.Count Or col < 1 Or col >= Cols.Count Then Return False
                SetCurrent(row, col)
                If Not AllowEditing Or Not Cols(col).Visible Then Return False
                If view.Table.Columns(col - 1).DataType Is GetType(Boolean) Then Return False
                Dim v As Object = Item(row, col)
                origText = IIf(v Is Nothing OrElse IsDBNull(v), "", Convert.ToString(v))
                editRow = row : editCol = col : editing = True
                tb.Text = IIf(AscW(key) >= 32, key.ToString(), origText)
                PlaceEditor()
                tb.Visible = True : tb.BringToFront()
                If tb.CanFocus And inKeyEdit = 0 Then tb.Focus() ' inside KeyDownEdit (a dialog may be up): focused after it
                If AscW(key) >= 32 Then tb.Select(tb.Text.Length, 0) Else tb.SelectAll()
                Return True
            Catch
                Return False
            End Try
        End Function

        Private Function CanEditCell(ByVal row As Integer, ByVal col As Integer) As Boolean
            Try
                If view Is Nothing Or row < 1 Or row >= Rows.Count Or col < 1 Or col >= Cols.Count Then Return False
                Return AllowEditing AndAlso Cols(col).Visible AndAlso view.Table.Columns(col - 1).DataType IsNot GetType(Boolean)
            Catch
                Return False
            End Try
        End Function

        ' The StartEditing deferred during KeyDownEdit: column 0 (fixed) is only made current, so that the key's
        ' MoveAcross then lands on column 1; a data column goes through StartEditing (editor if editable).
        Private Sub RunDeferredStartEditing(ByVal r As Integer, ByVal c As Integer, ByVal key As Char)
            If r < 1 Or r >= Rows.Count Or c < 0 Or c >= Cols.Count Then Return
            If c >= 1 Then StartEditing(r, c, key) : Return
            Dim changed As Boolean = (r <> mRow Or c <> mCol)
            mRow = r : mCol = 0
            SyncCurrent()
            If changed Then RaiseEvent RowColChange(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Commits the open editor (if any) to its cell, converted to the column's type, and raises AfterEdit.</summary>
        Public Sub FinishEditing()
            If Not editing Then Return
            editing = False
            Dim r As Integer = editRow, c As Integer = editCol, txt As String = tb.Text
            If tb.Focused Then dgv.Focus()
            tb.Visible = False
            If txt <> origText Then
                Try
                    Item(r, c) = ToColumnValue(txt, view.Table.Columns(c - 1), True)
                Catch
                    Beep() : Return ' not valid for the column's type: the cell keeps its value
                End Try
            ElseIf r > view.Count Then
                Return ' nothing typed on the blank new row
            End If
            RaiseEvent AfterEdit(Me, New RowColEventArgs(c))
        End Sub

        Friend Sub CancelEditing()
            If Not editing Then Return
            editing = False
            If tb.Focused Then dgv.Focus()
            tb.Visible = False
        End Sub

        Private Sub PlaceEditor() Handles dgv.Scroll, dgv.ColumnWidthChanged, dgv.SizeChanged, dgv.Layout
            If Not editing Then Return
            Dim rc As Rectangle = dgv.GetCellDisplayRectangle(editCol - 1, editRow - 1, False)
            If rc.Width = 0 Then tb.Bounds = New Rectangle(-200, -200, 100, 20) : Return
            tb.Bounds = New Rectangle(dgv.Left + rc.Left + 1, dgv.Top + rc.Top + 1, rc.Width - 2, rc.Height - 2)
        End Sub

        Private Sub Tb_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles tb.Leave
            If inKeyEdit = 0 Then FinishEditing()
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            If editing Then tb.Focus() Else dgv.Focus()
        End Sub

        ' A key in the editor: KeyDownEdit first (a handler may open a dialog, set Editor.Text, write cells and
        ' ask for StartEditing elsewhere, which waits until the handler returns); then, unless Handled, Enter/Tab
        ' commit the edit that is open now and move. E.g. StartEditing(r, c - 1) in the handler + Enter
        ' (MoveAcross) lands on column c.
        Friend Function EditorKey(ByVal keyData As Keys, ByVal onlyRaise As Boolean) As Boolean
            If Not editing Then Return False
            Dim ev As New KeyEditEventArgs(editCol, keyData)
            If inKeyEdit = 0 Then deferPending = False
            inKeyEdit += 1
            Try
                RaiseEvent KeyDownEdit(Me, ev)
            Finally
                inKeyEdit -= 1
            End Try
            ' A StartEditing asked for by the handler: commit the edit still open (the cell it was opened on),
            ' then go to the cell asked for; the key's own action below then starts from there.
            Dim moved As Boolean
            If inKeyEdit = 0 And deferPending Then
                deferPending = False : moved = True
                FinishEditing()
                RunDeferredStartEditing(deferRow, deferCol, deferKey)
            End If
            If onlyRaise Then Return ev.Handled Or moved ' a plain key that moved the edit is not typed as well
            If ev.Handled Then Return True
            Dim back As Boolean = (keyData And Keys.Shift) = Keys.Shift
            Select Case keyData And Keys.KeyCode
                Case Keys.Escape
                    CancelEditing()
                Case Keys.Enter
                    FinishEditing() : MoveBy(KeyActionEnter, False)
                Case Keys.Tab
                    FinishEditing() : MoveBy(IIf(KeyActionTab = KeyActionEnum.None, KeyActionEnum.MoveAcross, KeyActionTab), back)
                Case Keys.Up, Keys.Down
                    FinishEditing() : MoveBy(KeyActionEnum.MoveDown, (keyData And Keys.KeyCode) = Keys.Up)
            End Select
            If editing And tb.CanFocus Then tb.Focus() Else If CanFocus Then dgv.Focus()
            Return True
        End Function

        ' A key on the grid itself (no editor open).
        Friend Function GridKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Enter
                    MoveBy(KeyActionEnter, False) : Return True
                Case Keys.Tab
                    If KeyActionTab = KeyActionEnum.None Then Return False
                    MoveBy(KeyActionTab, (keyData And Keys.Shift) = Keys.Shift) : Return True
                Case Keys.F2
                    StartEditing(mRow, mCol) : Return True
                Case Keys.Space
                    Return ToggleCheck(mRow, mCol)
                Case Keys.Delete
                    If AllowDelete And IsRowSelect() And mRow >= 1 Then Rows.Remove(mRow) : Return True
            End Select
            Return False
        End Function

        ' Typing on the grid opens the editor with that character.
        Friend Sub GridChar(ByVal ch As Char)
            If AscW(ch) < 32 Or ch = " "c Then Return
            If editing Then tb.SelectedText = ch : Return ' a key queued before the editor opened
            If AllowEditing And mRow >= 1 Then StartEditing(mRow, mCol, ch)
        End Sub

        Private Function ToggleCheck(ByVal r As Integer, ByVal c As Integer) As Boolean
            If Not AllowEditing Or r < 1 Or c < 1 OrElse view.Table.Columns(c - 1).DataType IsNot GetType(Boolean) Then Return False
            Dim v As Object = Item(r, c)
            Item(r, c) = Not (v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso CBool(v))
            RaiseEvent AfterEdit(Me, New RowColEventArgs(c))
            Return True
        End Function

        Private Sub Dgv_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles dgv.CellMouseDown
            If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Return
            FinishEditing()
            SetCurrent(e.RowIndex + 1, e.ColumnIndex + 1)
        End Sub
        ' A click on a check box toggles it; a second click on the current cell opens its editor.
        Private Sub Dgv_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgv.CellClick
            If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Return
            If Not ToggleCheck(e.RowIndex + 1, e.ColumnIndex + 1) And clickedCurrent And AllowEditing Then
                StartEditing(e.RowIndex + 1, e.ColumnIndex + 1)
            End If
        End Sub

        ''' <summary>Gives one cell the style's BackColor/ForeColor/Font (kept by row/column number). Mono draws
        ''' no text whose line is taller than the row less 2 pixels (accented capitals in bold are): the row grows to it.</summary>
        Public Sub SetCellStyle(ByVal row As Integer, ByVal col As Integer, ByVal style As CellStyle)
            cellStyles(row & "," & col) = style
            If row < 1 Or col < 1 Or row > dgv.RowCount Then Return
            If style.Font IsNot Nothing Then
                Dim h As Integer = TextRenderer.MeasureText(Convert.ToString(Item(row, col)), style.Font).Height + 2
                If dgv.Rows(row - 1).Height < h Then dgv.Rows(row - 1).Height = h
            End If
            dgv.InvalidateCell(col - 1, row - 1)
        End Sub

        Private Sub Dgv_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles dgv.CellFormatting
            Dim s As CellStyle = Nothing
            If Not cellStyles.TryGetValue((e.RowIndex + 1) & "," & (e.ColumnIndex + 1), s) Then Return
            If Not s.BackColor.IsEmpty Then e.CellStyle.BackColor = s.BackColor
            If Not s.ForeColor.IsEmpty Then e.CellStyle.ForeColor = s.ForeColor
            If s.Font IsNot Nothing Then e.CellStyle.Font = s.Font
        End Sub

        ' ExtendLastCol: the last visible column fills the remaining width.
        Friend Sub ApplyLayout()
            Dim last As DataGridViewColumn = Nothing
            For Each c As DataGridViewColumn In dgv.Columns
                c.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                If c.Visible Then last = c
            Next
            If mExtendLastCol And last IsNot Nothing Then last.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            PlaceEditor()
        End Sub

        ' The inner DataGridView: Enter/Tab/F2/typing go to the grid; its clicks and keys are the grid's.
        Friend Class GridView
            Inherits DataGridView
            Friend Owner As C1FlexGrid
            Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
                Return Owner.GridKey(keyData) OrElse MyBase.ProcessCmdKey(msg, keyData)
            End Function
            Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
                MyBase.OnKeyPress(e)
                Owner.GridChar(e.KeyChar)
            End Sub
            Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
                Owner.OnKeyDown(e)
                If Not e.Handled Then MyBase.OnKeyDown(e)
            End Sub
            Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
                Dim h As HitTestInfo = HitTest(e.X, e.Y) ' before the DataGridView moves its current cell
                Owner.clickedCurrent = (h.RowIndex + 1 = Owner.mRow And h.ColumnIndex + 1 = Owner.mCol And e.Clicks = 1)
                MyBase.OnMouseDown(e)
            End Sub
            Protected Overrides Sub OnClick(ByVal e As EventArgs)
                MyBase.OnClick(e)
                Owner.OnClick(e)
            End Sub
            Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
                MyBase.OnDoubleClick(e)
                Owner.OnDoubleClick(e)
            End Sub
        End Class

        ' The cell editor: Enter/Tab/Escape/Up/Down reach the grid before the TextBox or the form act on them
        ' (through ProcessCmdKey where the toolkit calls it, else through KeyDown, as Mono does for SendKeys).
        Friend Class EditBox
            Inherits TextBox
            Friend Owner As C1FlexGrid
            Private Shared Function IsNavKey(ByVal keyData As Keys) As Boolean
                Dim k As Keys = keyData And Keys.KeyCode
                Return k = Keys.Enter Or k = Keys.Tab Or k = Keys.Escape Or k = Keys.Up Or k = Keys.Down
            End Function
            Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
                If IsNavKey(keyData) AndAlso Owner.EditorKey(keyData, False) Then Return True
                Return MyBase.ProcessCmdKey(msg, keyData)
            End Function
            Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
                If Owner.EditorKey(e.KeyData, Not IsNavKey(e.KeyData)) Or IsNavKey(e.KeyData) Then
                    e.Handled = True : e.SuppressKeyPress = True : Return
                End If
                MyBase.OnKeyDown(e)
            End Sub
        End Class
    End Class
End Namespace
