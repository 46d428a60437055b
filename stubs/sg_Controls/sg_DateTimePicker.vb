' Stand-in for sg_DateTimePicker of the host ERP's control library sg_Controls (not available here):
' a caption label (aaLabel, aaLabelWidth wide) followed by a dd/MM/yyyy date picker.
Namespace sg_Controls
    Public Class sg_DateTimePicker
        Inherits UserControl

        Private lbl As New Label()
        Private WithEvents dtp As New DateTimePicker()

        Public Sub New()
            lbl.Dock = DockStyle.Left
            lbl.TextAlign = ContentAlignment.MiddleLeft
            lbl.Width = 100
            dtp.Dock = DockStyle.Fill
            dtp.Format = DateTimePickerFormat.Custom
            dtp.CustomFormat = "dd/MM/yyyy"
            Controls.Add(dtp)
            Controls.Add(lbl)
            lbl.TabIndex = 0
            dtp.TabIndex = 1
            Size = New Size(250, 24)
        End Sub

        ''' <summary>The date shown, without time of day (a date before the picker's minimum shows the minimum).</summary>
        Public Property aaValue() As Date
            Get
                Return dtp.Value.Date
            End Get
            Set(ByVal value As Date)
                If value < dtp.MinDate Then value = dtp.MinDate
                If value > dtp.MaxDate Then value = dtp.MaxDate
                dtp.Value = value
            End Set
        End Property

        ''' <summary>The picked date as a one-day range; setting it shows the range's first day.</summary>
        Public Property aaSeSelectionRange() As SelectionRange
            Get
                Return New SelectionRange(dtp.Value.Date, dtp.Value.Date)
            End Get
            Set(ByVal value As SelectionRange)
                If value IsNot Nothing Then aaValue = value.Start
            End Set
        End Property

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

        ''' <summary>True: a flat single-line border around the control.</summary>
        Public Property aaBorderLine() As Boolean
            Get
                Return BorderStyle = BorderStyle.FixedSingle
            End Get
            Set(ByVal value As Boolean)
                BorderStyle = If(value, BorderStyle.FixedSingle, BorderStyle.None)
            End Set
        End Property

        ''' <summary>Enter moves the focus to the next control.</summary>
        Public Property aaAcceptNextControl() As Boolean

        ''' <summary>Shows or hides the caption label.</summary>
        Public Property aaVisibleText() As Boolean
            Get
                Return lbl.Visible
            End Get
            Set(ByVal value As Boolean)
                lbl.Visible = value
            End Set
        End Property

        Public Shadows Function Focus() As Boolean
            Return dtp.Focus()
        End Function

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            dtp.Focus()
        End Sub

        Private Sub dtp_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dtp.KeyDown
            If e.KeyCode = Keys.Enter AndAlso e.Modifiers = Keys.None AndAlso aaAcceptNextControl Then
                e.SuppressKeyPress = True
                Dim f As Form = FindForm()
                If f IsNot Nothing Then f.SelectNextControl(dtp, True, True, True, True)
            End If
        End Sub
    End Class
End Namespace
