' Part of the stand-in for the host ERP's control library sg_Controls (not available here): the
' caption label (aaLabel, aaLabelWidth wide) and the focus and Enter behaviour that sg_TextBox,
' sg_DateTimePicker and sg_ComboTwoCol share.
Namespace sg_Controls
    Public MustInherit Class sg_LabeledControl
        Inherits UserControl

        Protected lbl As New Label()

        ''' <summary>The input control beside the label, which takes the focus.</summary>
        Protected MustOverride ReadOnly Property Input As Control

        Public Sub New()
            lbl.Dock = DockStyle.Left
            lbl.TextAlign = ContentAlignment.MiddleLeft
            lbl.Width = 100
        End Sub

        Public Property aaLabel() As String
            Get
                Return lbl.Text
            End Get
            Set(ByVal value As String)
                lbl.Text = value
            End Set
        End Property

        Public Property aaLabelWidth() As Integer
            Get
                Return lbl.Width
            End Get
            Set(ByVal value As Integer)
                lbl.Width = Math.Max(0, value)
            End Set
        End Property

        Public Property aaForeColorLabel() As Color
            Get
                Return lbl.ForeColor
            End Get
            Set(ByVal value As Color)
                lbl.ForeColor = value
            End Set
        End Property

        ''' <summary>Shows or hides the caption label.</summary>
        Public Property aaVisibleText() As Boolean
            Get
                Return lbl.Visible
            End Get
            Set(ByVal value As Boolean)
                lbl.Visible = value
            End Set
        End Property

        ''' <summary>Enter moves the focus to the next control.</summary>
        Public Property aaAcceptNextControl() As Boolean

        Public Shadows Function Focus() As Boolean
            Return Input.Focus()
        End Function

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Input.Focus()
        End Sub

        ''' <summary>With aaAcceptNextControl, a plain Enter moves the focus on; True when it did.</summary>
        Protected Function EnterMovesNext(ByVal e As KeyEventArgs) As Boolean
            If e.KeyCode <> Keys.Enter OrElse e.Modifiers <> Keys.None OrElse Not aaAcceptNextControl Then Return False
            e.SuppressKeyPress = True
            Dim f As Form = FindForm()
            If f IsNot Nothing Then f.SelectNextControl(Input, True, True, True, True)
            Return True
        End Function
    End Class
End Namespace
