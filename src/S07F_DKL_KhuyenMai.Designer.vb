<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S07F_DKL_KhuyenMai
    Inherits sys_InheritsForm.Template_4

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(S07F_DKL_KhuyenMai))
        Me.dtpTuNgay = New sg_Controls.sg_DateTimePicker()
        Me.dtpDenNgay = New sg_Controls.sg_DateTimePicker()
        Me.chkCK_HoaDon = New sg_Controls.sg_CheckBox()
        Me.txtMaKM = New sg_Controls.sg_TextBox()
        Me.chkCK_HangHoa = New sg_Controls.sg_CheckBox()
        Me.chkCK_TangHang = New sg_Controls.sg_CheckBox()
        Me.txtTenKM = New sg_Controls.sg_TextBox()
        Me.chkKetThuc = New sg_Controls.sg_CheckBox()
        Me.btnBoQua = New System.Windows.Forms.Button()
        Me.btnNhan = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnF1
        '
        Me.btnF1.Location = New System.Drawing.Point(383, 0)
        Me.btnF1.TabIndex = 11
        '
        'btnF11
        '
        Me.btnF11.Location = New System.Drawing.Point(361, 0)
        Me.btnF11.TabIndex = 12
        '
        'btnESC
        '
        Me.btnESC.Location = New System.Drawing.Point(336, 209)
        Me.btnESC.TabIndex = 10
        Me.btnESC.Visible = False
        '
        'dtpTuNgay
        '
        Me.dtpTuNgay.aaAcceptNextControl = True
        Me.dtpTuNgay.aaBorderLine = False
        Me.dtpTuNgay.aaForeColorLabel = System.Drawing.Color.Black
        Me.dtpTuNgay.aaLabel = "Từ ngày"
        Me.dtpTuNgay.aaLabelWidth = 100
        Me.dtpTuNgay.aaSeSelectionRange = New System.Windows.Forms.SelectionRange(New Date(2012, 12, 13, 0, 0, 0, 0), New Date(2012, 12, 13, 0, 0, 0, 0))
        Me.dtpTuNgay.aaValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpTuNgay.aaVisibleText = True
        Me.dtpTuNgay.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dtpTuNgay.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.dtpTuNgay.Location = New System.Drawing.Point(9, 8)
        Me.dtpTuNgay.Name = "dtpTuNgay"
        Me.dtpTuNgay.Size = New System.Drawing.Size(207, 24)
        Me.dtpTuNgay.TabIndex = 0
        '
        'dtpDenNgay
        '
        Me.dtpDenNgay.aaAcceptNextControl = True
        Me.dtpDenNgay.aaBorderLine = False
        Me.dtpDenNgay.aaForeColorLabel = System.Drawing.Color.Black
        Me.dtpDenNgay.aaLabel = "Đến ngày"
        Me.dtpDenNgay.aaLabelWidth = 100
        Me.dtpDenNgay.aaSeSelectionRange = New System.Windows.Forms.SelectionRange(New Date(2012, 12, 13, 0, 0, 0, 0), New Date(2012, 12, 13, 0, 0, 0, 0))
        Me.dtpDenNgay.aaValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpDenNgay.aaVisibleText = True
        Me.dtpDenNgay.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dtpDenNgay.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.dtpDenNgay.Location = New System.Drawing.Point(9, 31)
        Me.dtpDenNgay.Name = "dtpDenNgay"
        Me.dtpDenNgay.Size = New System.Drawing.Size(207, 24)
        Me.dtpDenNgay.TabIndex = 1
        '
        'chkCK_HoaDon
        '
        Me.chkCK_HoaDon.aaAcceptNextControl = True
        Me.chkCK_HoaDon.aaChecked = True
        Me.chkCK_HoaDon.aaEnterNextControl = True
        Me.chkCK_HoaDon.aaLabel = "CK Hóa đơn"
        Me.chkCK_HoaDon.AutoSize = True
        Me.chkCK_HoaDon.Checked = True
        Me.chkCK_HoaDon.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCK_HoaDon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCK_HoaDon.Location = New System.Drawing.Point(26, 110)
        Me.chkCK_HoaDon.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCK_HoaDon.Name = "chkCK_HoaDon"
        Me.chkCK_HoaDon.Size = New System.Drawing.Size(99, 20)
        Me.chkCK_HoaDon.TabIndex = 4
        Me.chkCK_HoaDon.Text = "CK Hóa đơn"
        Me.chkCK_HoaDon.UseVisualStyleBackColor = True
        '
        'txtMaKM
        '
        Me.txtMaKM.aaAcceptNextControl = True
        Me.txtMaKM.aaBorderLine = False
        Me.txtMaKM.aaCustomFormat = "##,##0.########"
        Me.txtMaKM.aaDecimalPoint = False
        Me.txtMaKM.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtMaKM.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaKM.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtMaKM.aaFormatThousands = False
        Me.txtMaKM.aaLabel = "Mã K.Mãi"
        Me.txtMaKM.aaLabelSize = 9
        Me.txtMaKM.aaLabelWidth = 100
        Me.txtMaKM.aaMultiline = False
        Me.txtMaKM.aaOnlyNumber = False
        Me.txtMaKM.aaReadOnly = False
        Me.txtMaKM.aaSelectAllFocus = True
        Me.txtMaKM.aaText = ""
        Me.txtMaKM.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMaKM.aaVisibleText = True
        Me.txtMaKM.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMaKM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtMaKM.Location = New System.Drawing.Point(9, 54)
        Me.txtMaKM.Name = "txtMaKM"
        Me.txtMaKM.Size = New System.Drawing.Size(385, 24)
        Me.txtMaKM.TabIndex = 2
        '
        'chkCK_HangHoa
        '
        Me.chkCK_HangHoa.aaAcceptNextControl = True
        Me.chkCK_HangHoa.aaChecked = True
        Me.chkCK_HangHoa.aaEnterNextControl = True
        Me.chkCK_HangHoa.aaLabel = "CK Hàng hóa"
        Me.chkCK_HangHoa.AutoSize = True
        Me.chkCK_HangHoa.Checked = True
        Me.chkCK_HangHoa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCK_HangHoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCK_HangHoa.Location = New System.Drawing.Point(133, 110)
        Me.chkCK_HangHoa.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCK_HangHoa.Name = "chkCK_HangHoa"
        Me.chkCK_HangHoa.Size = New System.Drawing.Size(106, 20)
        Me.chkCK_HangHoa.TabIndex = 5
        Me.chkCK_HangHoa.Text = "CK Hàng hóa"
        Me.chkCK_HangHoa.UseVisualStyleBackColor = True
        '
        'chkCK_TangHang
        '
        Me.chkCK_TangHang.aaAcceptNextControl = True
        Me.chkCK_TangHang.aaChecked = True
        Me.chkCK_TangHang.aaEnterNextControl = True
        Me.chkCK_TangHang.aaLabel = "CK Hàng tặng hàng"
        Me.chkCK_TangHang.AutoSize = True
        Me.chkCK_TangHang.Checked = True
        Me.chkCK_TangHang.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCK_TangHang.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCK_TangHang.Location = New System.Drawing.Point(252, 110)
        Me.chkCK_TangHang.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCK_TangHang.Name = "chkCK_TangHang"
        Me.chkCK_TangHang.Size = New System.Drawing.Size(142, 20)
        Me.chkCK_TangHang.TabIndex = 6
        Me.chkCK_TangHang.Text = "CK Hàng tặng hàng"
        Me.chkCK_TangHang.UseVisualStyleBackColor = True
        '
        'txtTenKM
        '
        Me.txtTenKM.aaAcceptNextControl = True
        Me.txtTenKM.aaBorderLine = False
        Me.txtTenKM.aaCustomFormat = "##,##0.########"
        Me.txtTenKM.aaDecimalPoint = False
        Me.txtTenKM.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtTenKM.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTenKM.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtTenKM.aaFormatThousands = False
        Me.txtTenKM.aaLabel = "Tên K.Mãi"
        Me.txtTenKM.aaLabelSize = 9
        Me.txtTenKM.aaLabelWidth = 100
        Me.txtTenKM.aaMultiline = False
        Me.txtTenKM.aaOnlyNumber = False
        Me.txtTenKM.aaReadOnly = False
        Me.txtTenKM.aaSelectAllFocus = True
        Me.txtTenKM.aaText = ""
        Me.txtTenKM.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTenKM.aaVisibleText = True
        Me.txtTenKM.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTenKM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtTenKM.Location = New System.Drawing.Point(9, 77)
        Me.txtTenKM.Name = "txtTenKM"
        Me.txtTenKM.Size = New System.Drawing.Size(385, 24)
        Me.txtTenKM.TabIndex = 3
        '
        'chkKetThuc
        '
        Me.chkKetThuc.aaAcceptNextControl = True
        Me.chkKetThuc.aaChecked = False
        Me.chkKetThuc.aaEnterNextControl = True
        Me.chkKetThuc.aaLabel = "Khuyến mãi kết thúc"
        Me.chkKetThuc.AutoSize = True
        Me.chkKetThuc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkKetThuc.Location = New System.Drawing.Point(26, 138)
        Me.chkKetThuc.Margin = New System.Windows.Forms.Padding(4)
        Me.chkKetThuc.Name = "chkKetThuc"
        Me.chkKetThuc.Size = New System.Drawing.Size(144, 20)
        Me.chkKetThuc.TabIndex = 7
        Me.chkKetThuc.Text = "Khuyến mãi kết thúc"
        Me.chkKetThuc.UseVisualStyleBackColor = True
        '
        'btnBoQua
        '
        Me.btnBoQua.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBoQua.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBoQua.Image = CType(resources.GetObject("btnBoQua.Image"), System.Drawing.Image)
        Me.btnBoQua.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBoQua.Location = New System.Drawing.Point(76, 209)
        Me.btnBoQua.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBoQua.Name = "btnBoQua"
        Me.btnBoQua.Size = New System.Drawing.Size(64, 25)
        Me.btnBoQua.TabIndex = 9
        Me.btnBoQua.Tag = "s"
        Me.btnBoQua.Text = "Bỏ qua"
        Me.btnBoQua.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBoQua.UseVisualStyleBackColor = True
        '
        'btnNhan
        '
        Me.btnNhan.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNhan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNhan.Image = CType(resources.GetObject("btnNhan.Image"), System.Drawing.Image)
        Me.btnNhan.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNhan.Location = New System.Drawing.Point(10, 209)
        Me.btnNhan.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNhan.Name = "btnNhan"
        Me.btnNhan.Size = New System.Drawing.Size(64, 25)
        Me.btnNhan.TabIndex = 8
        Me.btnNhan.Tag = "s"
        Me.btnNhan.Text = "Nhận"
        Me.btnNhan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNhan.UseVisualStyleBackColor = True
        '
        'S07F_DKL_KhuyenMai
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 239)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnBoQua)
        Me.Controls.Add(Me.btnNhan)
        Me.Controls.Add(Me.chkKetThuc)
        Me.Controls.Add(Me.txtTenKM)
        Me.Controls.Add(Me.chkCK_TangHang)
        Me.Controls.Add(Me.chkCK_HangHoa)
        Me.Controls.Add(Me.dtpTuNgay)
        Me.Controls.Add(Me.txtMaKM)
        Me.Controls.Add(Me.dtpDenNgay)
        Me.Controls.Add(Me.chkCK_HoaDon)
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "S07F_DKL_KhuyenMai"
        Me.Text = "DKL CHUONG TRINH KHUYEN MAI"
        Me.Controls.SetChildIndex(Me.chkCK_HoaDon, 0)
        Me.Controls.SetChildIndex(Me.dtpDenNgay, 0)
        Me.Controls.SetChildIndex(Me.txtMaKM, 0)
        Me.Controls.SetChildIndex(Me.dtpTuNgay, 0)
        Me.Controls.SetChildIndex(Me.btnF1, 0)
        Me.Controls.SetChildIndex(Me.btnF11, 0)
        Me.Controls.SetChildIndex(Me.btnESC, 0)
        Me.Controls.SetChildIndex(Me.chkCK_HangHoa, 0)
        Me.Controls.SetChildIndex(Me.chkCK_TangHang, 0)
        Me.Controls.SetChildIndex(Me.txtTenKM, 0)
        Me.Controls.SetChildIndex(Me.chkKetThuc, 0)
        Me.Controls.SetChildIndex(Me.btnNhan, 0)
        Me.Controls.SetChildIndex(Me.btnBoQua, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtpTuNgay As sg_Controls.sg_DateTimePicker
    Friend WithEvents dtpDenNgay As sg_Controls.sg_DateTimePicker
    Friend WithEvents chkCK_HoaDon As sg_Controls.sg_CheckBox
    Friend WithEvents txtMaKM As sg_Controls.sg_TextBox
    Friend WithEvents chkCK_HangHoa As sg_Controls.sg_CheckBox
    Friend WithEvents chkCK_TangHang As sg_Controls.sg_CheckBox
    Friend WithEvents txtTenKM As sg_Controls.sg_TextBox
    Friend WithEvents chkKetThuc As sg_Controls.sg_CheckBox
    Public WithEvents btnBoQua As System.Windows.Forms.Button
    Public WithEvents btnNhan As System.Windows.Forms.Button
End Class
