' Stand-in for sg_CheckBox of the host ERP's control library sg_Controls (not available here):
' a check box whose caption is aaLabel and whose Enter key moves on to the next control.
Namespace sg_Controls
    Public Class sg_CheckBox
        Inherits CheckBox

        Public Property aaChecked() As Boolean
            Get
                Return Checked
            End Get
            Set(ByVal value As Boolean)
                Checked = value
            End Set
        End Property

        Public Property aaLabel() As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        ''' <summary>Enter moves the focus to the next control.</summary>
        Public Property aaAcceptNextControl() As Boolean

        ''' <summary>Enter moves the focus to the next control (either switch turns it on).</summary>
        Public Property aaEnterNextControl() As Boolean

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse e.KeyCode <> Keys.Enter OrElse e.Modifiers <> Keys.None Then Exit Sub
            If aaAcceptNextControl OrElse aaEnterNextControl Then
                e.SuppressKeyPress = True
                Dim f As Form = FindForm()
                If f IsNot Nothing Then f.SelectNextControl(Me, True, True, True, True)
            End If
        End Sub
    End Class
End Namespace
