' Stand-in for Template_4 of the host ERP's form library sys_InheritsForm (not available here):
' the base form of every screen. It previews keys so the screens' KeyDown handlers see F2..F8,
' and owns the F1, save-grid-layout (F11) and close (ESC) buttons that the designers place.
Namespace sys_InheritsForm
    Public Class Template_4
        Inherits Form

        Public WithEvents btnF1 As Button
        Public WithEvents btnF11 As Button
        Public WithEvents btnESC As Button

        ''' <summary>Raised by btnF11 and the F11 key: the grid screens save their grid layouts.</summary>
        Public Event aaSaveFormatGrids(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
            MyBase.New()
            KeyPreview = True
            StartPosition = FormStartPosition.CenterScreen
            ' The size and places that the screens whose designers leave them unset (784 x 562) rely on.
            ClientSize = New Size(784, 562)
            btnF1 = MakeButton("btnF1", "?", New Point(759, 2), New Size(22, 22))
            btnF11 = MakeButton("btnF11", "#", New Point(737, 2), New Size(22, 22))
            btnESC = MakeButton("btnESC", "Thoát", New Point(714, 533), New Size(64, 25))
        End Sub

        Private Function MakeButton(ByVal name As String, ByVal text As String, ByVal loc As Point, ByVal sz As Size) As Button
            Dim b As New Button()
            b.Name = name
            b.Text = text
            b.Location = loc
            b.Size = sz
            b.TabStop = False
            b.Padding = Padding.Empty
            If sz.Width < 30 Then b.Font = New Font("Microsoft Sans Serif", 7.0!)
            b.UseVisualStyleBackColor = True
            Controls.Add(b)
            Return b
        End Function

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' Anchored only now, after the designer has placed the buttons and sized the form.
            btnF1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            btnF11.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            btnESC.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            MyBase.OnLoad(e)
        End Sub

        ' A screen whose criteria dialog was cancelled closes itself in Load; under Mono that
        ' disposes it while Show is still running, and Show then has nothing left to show.
        Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
            Try
                MyBase.SetVisibleCore(value)
            Catch ex As ObjectDisposedException When IsDisposed
            End Try
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.KeyCode = Keys.F11 AndAlso Not e.Handled AndAlso e.Modifiers = Keys.None Then
                e.Handled = True
                RaiseEvent aaSaveFormatGrids(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub btnF11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnF11.Click
            RaiseEvent aaSaveFormatGrids(Me, EventArgs.Empty)
        End Sub

        Private Sub btnESC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnESC.Click
            Close()
        End Sub
    End Class
End Namespace
