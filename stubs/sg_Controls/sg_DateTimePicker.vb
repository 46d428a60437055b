' Stand-in for sg_DateTimePicker of the host ERP's control library sg_Controls (not available here):
' a caption label (aaLabel, aaLabelWidth wide) followed by a dd/MM/yyyy date picker.
Namespace sg_Controls
    Public Class sg_DateTimePicker
        Inherits sg_LabeledControl

        Private WithEvents dtp As New DateTimePicker()

        Protected Overrides ReadOnly Property Input As Control
            Get
                Return dtp
            End Get
        End Property

        Public Sub New()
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

        ''' <summary>True: a flat single-line border around the control.</summary>
        Public Property aaBorderLine() As Boolean
            Get
                Return BorderStyle = BorderStyle.FixedSingle
            End Get
            Set(ByVal value As Boolean)
                BorderStyle = If(value, BorderStyle.FixedSingle, BorderStyle.None)
            End Set
        End Property

        Private Sub dtp_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dtp.KeyDown
            EnterMovesNext(e)
        End Sub
    End Class
End Namespace
