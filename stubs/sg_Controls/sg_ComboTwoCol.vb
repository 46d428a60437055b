' Stand-in for sg_ComboTwoCol of the host ERP's control library sg_Controls (not available here):
' a caption label, a drop-down of codes (aaCodeWidth wide, the list shows code and name) and the
' chosen row's name, over a Code/Name DataTable. Delete or Backspace clears the choice.
Namespace sg_Controls
    Public Class sg_ComboTwoCol
        Inherits sg_LabeledControl

        Private WithEvents cbo As New ComboBox()
        Private txtName As New TextBox()
        Private mTable As DataTable
        Private mPendingCode As String = ""

        ''' <summary>One row of the list: its code and name.</summary>
        Private Class Item
            Public Code As String
            Public Name As String
            Public Overrides Function ToString() As String
                Return Code
            End Function
        End Class

        Protected Overrides ReadOnly Property Input As Control
            Get
                Return cbo
            End Get
        End Property

        Public Sub New()
            cbo.Dock = DockStyle.Left
            cbo.Width = 100
            cbo.DropDownStyle = ComboBoxStyle.DropDownList
            cbo.DrawMode = DrawMode.OwnerDrawFixed
            txtName.Dock = DockStyle.Fill
            txtName.ReadOnly = True
            txtName.TabStop = False
            Controls.Add(txtName)
            Controls.Add(cbo)
            Controls.Add(lbl)
            lbl.TabIndex = 0
            cbo.TabIndex = 1
            txtName.TabIndex = 2
            Size = New Size(350, 24)
        End Sub

        ''' <summary>The Code/Name table listed (the first two columns when there is no Code or Name column).</summary>
        Public Property aaDataSource() As DataTable
            Get
                Return mTable
            End Get
            Set(ByVal value As DataTable)
                Dim keep As String = mPendingCode
                mTable = value
                cbo.BeginUpdate()
                cbo.Items.Clear()
                If value IsNot Nothing AndAlso value.Columns.Count > 0 Then
                    Dim cc As Integer = If(value.Columns.Contains("Code"), value.Columns("Code").Ordinal, 0)
                    Dim cn As Integer = If(value.Columns.Contains("Name"), value.Columns("Name").Ordinal, Math.Min(1, value.Columns.Count - 1))
                    For Each r As DataRow In value.Rows
                        If r.RowState = DataRowState.Deleted Then Continue For
                        cbo.Items.Add(New Item With {.Code = r(cc).ToString(), .Name = r(cn).ToString()})
                    Next
                End If
                cbo.EndUpdate()
                aaValueCode = keep
            End Set
        End Property

        ''' <summary>The chosen row's code, "" when none; setting it chooses the row with that code.</summary>
        Public Property aaValueCode() As String
            Get
                If cbo.SelectedIndex < 0 Then Return ""
                Return CType(cbo.SelectedItem, Item).Code
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                mPendingCode = value
                Dim found As Integer = -1
                For i As Integer = 0 To cbo.Items.Count - 1
                    Dim c As String = CType(cbo.Items(i), Item).Code
                    If c = value Then found = i : Exit For
                    If found < 0 AndAlso String.Equals(c.Trim(), value.Trim(), StringComparison.OrdinalIgnoreCase) Then found = i
                Next
                If value = "" Then found = -1
                cbo.SelectedIndex = found
                ShowName()
            End Set
        End Property

        ''' <summary>The chosen row's name, "" when none; setting it chooses the first row with that name.</summary>
        Public Property aaValueName() As String
            Get
                If cbo.SelectedIndex < 0 Then Return ""
                Return CType(cbo.SelectedItem, Item).Name
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                Dim found As Integer = -1
                For i As Integer = 0 To cbo.Items.Count - 1
                    If value <> "" AndAlso CType(cbo.Items(i), Item).Name = value Then found = i : Exit For
                Next
                If cbo.Items.Count > 0 Then
                    cbo.SelectedIndex = found
                    mPendingCode = aaValueCode
                    ShowName()
                End If
            End Set
        End Property

        Public Property aaSelectIndex() As Integer
            Get
                Return cbo.SelectedIndex
            End Get
            Set(ByVal value As Integer)
                If value >= cbo.Items.Count Then value = cbo.Items.Count - 1
                cbo.SelectedIndex = Math.Max(-1, value)
                mPendingCode = aaValueCode
                ShowName()
            End Set
        End Property

        ''' <summary>Width of the code box; the name takes the rest.</summary>
        Public Property aaCodeWidth() As Integer
            Get
                Return cbo.Width
            End Get
            Set(ByVal value As Integer)
                cbo.Width = Math.Max(20, value)
            End Set
        End Property

        Public Property aaMaxDropDownItems() As Integer
            Get
                Return cbo.MaxDropDownItems
            End Get
            Set(ByVal value As Integer)
                cbo.MaxDropDownItems = Math.Max(1, value)
            End Set
        End Property

        ''' <summary>Kept as the designers set it (all False): this stand-in has no add-new button.</summary>
        Public Property aaVisibleAddNew() As Boolean

        ''' <summary>True: a flat single-line border around the name box.</summary>
        Public Property aaBorderLine() As Boolean
            Get
                Return txtName.BorderStyle = BorderStyle.FixedSingle
            End Get
            Set(ByVal value As Boolean)
                txtName.BorderStyle = If(value, BorderStyle.FixedSingle, BorderStyle.Fixed3D)
            End Set
        End Property

        Private Sub ShowName()
            txtName.Text = aaValueName
        End Sub

        Private Sub cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbo.SelectedIndexChanged
            If cbo.SelectedIndex >= 0 Then mPendingCode = aaValueCode
            ShowName()
        End Sub

        ' The drop-down list spans the code and name boxes, to show both columns.
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            cbo.DropDownWidth = Math.Max(cbo.Width, Width - If(lbl.Visible, lbl.Width, 0))
        End Sub

        Private Sub cbo_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles cbo.DrawItem
            e.DrawBackground()
            If e.Index >= 0 Then
                Dim it As Item = CType(cbo.Items(e.Index), Item)
                Dim r As Rectangle = e.Bounds
                Dim list As Boolean = (e.State And DrawItemState.ComboBoxEdit) = 0 AndAlso r.Width > cbo.Width + 10
                Using b As New SolidBrush(e.ForeColor)
                    If list Then
                        e.Graphics.DrawString(it.Code, e.Font, b, New RectangleF(r.X, r.Y, cbo.Width - 4, r.Height))
                        e.Graphics.DrawString(it.Name, e.Font, b, New RectangleF(r.X + cbo.Width, r.Y, Math.Max(0, r.Width - cbo.Width), r.Height))
                    Else
                        e.Graphics.DrawString(it.Code, e.Font, b, New RectangleF(r.X, r.Y, r.Width, r.Height))
                    End If
                End Using
            End If
            e.DrawFocusRectangle()
        End Sub

        Private Sub cbo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbo.KeyDown
            If (e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back) AndAlso e.Modifiers = Keys.None Then
                cbo.SelectedIndex = -1
                mPendingCode = ""
                ShowName()
                e.Handled = True
            ElseIf Not cbo.DroppedDown Then
                EnterMovesNext(e)
            End If
        End Sub
    End Class
End Namespace
