' Stand-in for sg_TextBox of the host ERP's control library sg_Controls (not available here):
' a caption label (aaLabel, aaLabelWidth wide) followed by a text box.
Imports System.Globalization

Namespace sg_Controls
    Public Class sg_TextBox
        Inherits sg_LabeledControl

        Private WithEvents txt As New TextBox()
        Private mLabelSize As Single = 9
        Private mOnlyNumber As Boolean
        Private mFormatThousands As Boolean
        Private mCustomFormat As String = "##,##0.########"
        Private mSetting As Boolean

        ''' <summary>Raised for every key pressed in the text box, before Enter moves on.</summary>
        Public Event aaKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        Protected Overrides ReadOnly Property Input As Control
            Get
                Return txt
            End Get
        End Property

        Public Sub New()
            txt.Dock = DockStyle.Fill
            Controls.Add(txt)
            Controls.Add(lbl)
            lbl.TabIndex = 0
            txt.TabIndex = 1
            Size = New Size(250, 24)
        End Sub

        ''' <summary>The text; with aaFormatThousands the number without its thousands separators.</summary>
        Public Property aaText() As String
            Get
                If mOnlyNumber AndAlso mFormatThousands Then Return txt.Text.Replace(",", "")
                Return txt.Text
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                Dim d As Decimal
                ' Numbers given with trailing zeros (12.5000 from a DECIMAL column) are shown short.
                If mOnlyNumber AndAlso value.Contains(".") AndAlso Decimal.TryParse(value, NumberStyles.Number, CultureInfo.InvariantCulture, d) Then
                    value = d.ToString("0.############################", CultureInfo.InvariantCulture)
                End If
                mSetting = True
                txt.Text = value
                mSetting = False
                If Not txt.Focused Then ShowFormatted()
            End Set
        End Property

        ''' <summary>Font size of the caption label.</summary>
        Public Property aaLabelSize() As Single
            Get
                Return mLabelSize
            End Get
            Set(ByVal value As Single)
                If value > 0 Then mLabelSize = value
                lbl.Font = New Font(Font.FontFamily, mLabelSize)
            End Set
        End Property

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            lbl.Font = New Font(Font.FontFamily, mLabelSize)
        End Sub

        Public Property aaFontText() As Font
            Get
                Return txt.Font
            End Get
            Set(ByVal value As Font)
                txt.Font = value
            End Set
        End Property

        Public Property aaForeColor() As Color
            Get
                Return txt.ForeColor
            End Get
            Set(ByVal value As Color)
                txt.ForeColor = value
            End Set
        End Property

        ''' <summary>True: a flat single-line border around the text; False: the sunken 3D border.</summary>
        Public Property aaBorderLine() As Boolean
            Get
                Return txt.BorderStyle = BorderStyle.FixedSingle
            End Get
            Set(ByVal value As Boolean)
                txt.BorderStyle = If(value, BorderStyle.FixedSingle, BorderStyle.Fixed3D)
            End Set
        End Property

        ''' <summary>Display format of a number when aaFormatThousands is on.</summary>
        Public Property aaCustomFormat() As String
            Get
                Return mCustomFormat
            End Get
            Set(ByVal value As String)
                mCustomFormat = value
            End Set
        End Property

        ''' <summary>Kept as the designers set it; aaOnlyNumber always accepts one decimal point.</summary>
        Public Property aaDecimalPoint() As Boolean

        ''' <summary>With aaOnlyNumber: shows the number in aaCustomFormat while the box is not being edited.</summary>
        Public Property aaFormatThousands() As Boolean
            Get
                Return mFormatThousands
            End Get
            Set(ByVal value As Boolean)
                mFormatThousands = value
                If Not txt.Focused Then ShowFormatted()
            End Set
        End Property

        Public Property aaMultiline() As Boolean
            Get
                Return txt.Multiline
            End Get
            Set(ByVal value As Boolean)
                txt.Multiline = value
                txt.AcceptsReturn = value
                txt.ScrollBars = If(value, ScrollBars.Vertical, ScrollBars.None)
                lbl.TextAlign = If(value, ContentAlignment.TopLeft, ContentAlignment.MiddleLeft)
            End Set
        End Property

        ''' <summary>Only digits and one decimal point can be typed or pasted.</summary>
        Public Property aaOnlyNumber() As Boolean
            Get
                Return mOnlyNumber
            End Get
            Set(ByVal value As Boolean)
                mOnlyNumber = value
            End Set
        End Property

        Public Property aaReadOnly() As Boolean
            Get
                Return txt.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                txt.ReadOnly = value
            End Set
        End Property

        ''' <summary>Selects the whole text when the box gets the focus.</summary>
        Public Property aaSelectAllFocus() As Boolean

        Public Property aaTextAlign() As HorizontalAlignment
            Get
                Return txt.TextAlign
            End Get
            Set(ByVal value As HorizontalAlignment)
                txt.TextAlign = value
            End Set
        End Property

        Private Sub txt_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txt.Enter
            If mOnlyNumber AndAlso mFormatThousands Then
                mSetting = True
                txt.Text = txt.Text.Replace(",", "")
                mSetting = False
            End If
            If aaSelectAllFocus Then txt.SelectAll()
        End Sub

        Private Sub txt_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txt.Leave
            ShowFormatted()
        End Sub

        Private Sub ShowFormatted()
            Dim d As Decimal
            If mOnlyNumber AndAlso mFormatThousands AndAlso Decimal.TryParse(txt.Text.Replace(",", ""), NumberStyles.Number, CultureInfo.InvariantCulture, d) Then
                mSetting = True
                txt.Text = d.ToString(mCustomFormat, CultureInfo.InvariantCulture)
                mSetting = False
            End If
        End Sub

        Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt.KeyDown
            RaiseEvent aaKeyDown(Me, e)
            If e.Handled OrElse e.KeyCode <> Keys.Enter OrElse e.Modifiers <> Keys.None Then Exit Sub
            If Not txt.Focused Then
                ' The handler moved the focus on (e.g. into a grid): the Enter is used up.
                e.SuppressKeyPress = True
            ElseIf Not txt.Multiline AndAlso Not EnterMovesNext(e) Then
                e.SuppressKeyPress = True
            End If
        End Sub

        Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt.KeyPress
            If Not mOnlyNumber OrElse Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) Then Exit Sub
            If e.KeyChar = "."c AndAlso Not txt.Text.Remove(txt.SelectionStart, txt.SelectionLength).Contains(".") Then Exit Sub
            e.Handled = True
        End Sub

        Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt.TextChanged
            ' Pasted text in a number box keeps only its digits and first decimal point.
            If mSetting OrElse Not mOnlyNumber OrElse Not txt.Focused Then Exit Sub
            Dim sb As New System.Text.StringBuilder()
            For Each c As Char In txt.Text
                If Char.IsDigit(c) OrElse (c = "."c AndAlso Not sb.ToString().Contains(".")) Then sb.Append(c)
            Next
            If sb.ToString() <> txt.Text Then
                mSetting = True
                txt.Text = sb.ToString()
                txt.SelectionStart = txt.Text.Length
                mSetting = False
            End If
        End Sub
    End Class
End Namespace
