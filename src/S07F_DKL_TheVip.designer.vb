<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S07F_DKL_TheVip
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(S07F_DKL_TheVip))
        Me.dtpTuNgay = New sg_Controls.sg_DateTimePicker()
        Me.dtpDenNgay = New sg_Controls.sg_DateTimePicker()
        Me.txtTenKH = New sg_Controls.sg_TextBox()
        Me.cboLoaiThe = New sg_Controls.sg_ComboTwoCol()
        Me.txtDienThoai = New sg_Controls.sg_TextBox()
        Me.chkSuDung = New sg_Controls.sg_CheckBox()
        Me.btnBoQua = New System.Windows.Forms.Button()
        Me.btnNhan = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnF1
        '
        Me.btnF1.Location = New System.Drawing.Point(375, -1)
        '
        'btnF11
        '
        Me.btnF11.Location = New System.Drawing.Point(352, -1)
        '
        'btnESC
        '
        Me.btnESC.Location = New System.Drawing.Point(328, 235)
        Me.btnESC.TabIndex = 8
        Me.btnESC.Visible = False
        '
        'dtpTuNgay
        '
        Me.dtpTuNgay.aaAcceptNextControl = True
        Me.dtpTuNgay.aaBorderLine = False
        Me.dtpTuNgay.aaForeColorLabel = System.Drawing.Color.Black
        Me.dtpTuNgay.aaLabel = "Từ ngày"
        Me.dtpTuNgay.aaLabelWidth = 80
        Me.dtpTuNgay.aaValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpTuNgay.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dtpTuNgay.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.dtpTuNgay.Location = New System.Drawing.Point(4, 7)
        Me.dtpTuNgay.Name = "dtpTuNgay"
        Me.dtpTuNgay.Size = New System.Drawing.Size(206, 24)
        Me.dtpTuNgay.TabIndex = 0
        '
        'dtpDenNgay
        '
        Me.dtpDenNgay.aaAcceptNextControl = True
        Me.dtpDenNgay.aaBorderLine = False
        Me.dtpDenNgay.aaForeColorLabel = System.Drawing.Color.Black
        Me.dtpDenNgay.aaLabel = "Đến ngày"
        Me.dtpDenNgay.aaLabelWidth = 80
        Me.dtpDenNgay.aaValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpDenNgay.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dtpDenNgay.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.dtpDenNgay.Location = New System.Drawing.Point(4, 30)
        Me.dtpDenNgay.Name = "dtpDenNgay"
        Me.dtpDenNgay.Size = New System.Drawing.Size(206, 24)
        Me.dtpDenNgay.TabIndex = 1
        '
        'txtTenKH
        '
        Me.txtTenKH.aaAcceptNextControl = True
        Me.txtTenKH.aaBorderLine = False
        Me.txtTenKH.aaCustomFormat = "##,##0.########"
        Me.txtTenKH.aaDecimalPoint = False
        Me.txtTenKH.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtTenKH.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTenKH.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtTenKH.aaFormatThousands = False
        Me.txtTenKH.aaLabel = "Tên KH"
        Me.txtTenKH.aaLabelSize = 9
        Me.txtTenKH.aaLabelWidth = 80
        Me.txtTenKH.aaMultiline = False
        Me.txtTenKH.aaOnlyNumber = False
        Me.txtTenKH.aaReadOnly = False
        Me.txtTenKH.aaSelectAllFocus = True
        Me.txtTenKH.aaText = ""
        Me.txtTenKH.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTenKH.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTenKH.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtTenKH.Location = New System.Drawing.Point(4, 76)
        Me.txtTenKH.Name = "txtTenKH"
        Me.txtTenKH.Size = New System.Drawing.Size(382, 24)
        Me.txtTenKH.TabIndex = 3
        '
        'cboLoaiThe
        '
        Me.cboLoaiThe.aaAcceptNextControl = True
        Me.cboLoaiThe.aaBorderLine = False
        Me.cboLoaiThe.aaCodeWidth = 100
        Me.cboLoaiThe.aaForeColorLabel = System.Drawing.Color.Black
        Me.cboLoaiThe.aaLabel = "Loại thẻ"
        Me.cboLoaiThe.aaLabelWidth = 80
        Me.cboLoaiThe.aaMaxDropDownItems = 6
        Me.cboLoaiThe.aaSelectIndex = -1
        Me.cboLoaiThe.aaValueCode = ""
        Me.cboLoaiThe.aaValueName = ""
        Me.cboLoaiThe.aaVisibleAddNew = False
        Me.cboLoaiThe.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboLoaiThe.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.cboLoaiThe.Location = New System.Drawing.Point(4, 53)
        Me.cboLoaiThe.Name = "cboLoaiThe"
        Me.cboLoaiThe.Size = New System.Drawing.Size(382, 24)
        Me.cboLoaiThe.TabIndex = 2
        '
        'txtDienThoai
        '
        Me.txtDienThoai.aaAcceptNextControl = True
        Me.txtDienThoai.aaBorderLine = False
        Me.txtDienThoai.aaCustomFormat = "##,##0.########"
        Me.txtDienThoai.aaDecimalPoint = False
        Me.txtDienThoai.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtDienThoai.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDienThoai.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtDienThoai.aaFormatThousands = False
        Me.txtDienThoai.aaLabel = "Điện thoại"
        Me.txtDienThoai.aaLabelSize = 9
        Me.txtDienThoai.aaLabelWidth = 80
        Me.txtDienThoai.aaMultiline = False
        Me.txtDienThoai.aaOnlyNumber = False
        Me.txtDienThoai.aaReadOnly = False
        Me.txtDienThoai.aaSelectAllFocus = True
        Me.txtDienThoai.aaText = ""
        Me.txtDienThoai.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDienThoai.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDienThoai.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtDienThoai.Location = New System.Drawing.Point(4, 99)
        Me.txtDienThoai.Name = "txtDienThoai"
        Me.txtDienThoai.Size = New System.Drawing.Size(382, 24)
        Me.txtDienThoai.TabIndex = 4
        '
        'chkSuDung
        '
        Me.chkSuDung.aaAcceptNextControl = True
        Me.chkSuDung.aaChecked = True
        Me.chkSuDung.aaEnterNextControl = True
        Me.chkSuDung.aaLabel = "Sử dụng"
        Me.chkSuDung.AutoSize = True
        Me.chkSuDung.Checked = True
        Me.chkSuDung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSuDung.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSuDung.Location = New System.Drawing.Point(84, 130)
        Me.chkSuDung.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSuDung.Name = "chkSuDung"
        Me.chkSuDung.Size = New System.Drawing.Size(76, 20)
        Me.chkSuDung.TabIndex = 5
        Me.chkSuDung.Text = "Sử dụng"
        Me.chkSuDung.UseVisualStyleBackColor = True
        '
        'btnBoQua
        '
        Me.btnBoQua.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBoQua.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBoQua.Image = CType(resources.GetObject("btnBoQua.Image"), System.Drawing.Image)
        Me.btnBoQua.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBoQua.Location = New System.Drawing.Point(75, 235)
        Me.btnBoQua.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBoQua.Name = "btnBoQua"
        Me.btnBoQua.Size = New System.Drawing.Size(64, 25)
        Me.btnBoQua.TabIndex = 7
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
        Me.btnNhan.Location = New System.Drawing.Point(9, 235)
        Me.btnNhan.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNhan.Name = "btnNhan"
        Me.btnNhan.Size = New System.Drawing.Size(64, 25)
        Me.btnNhan.TabIndex = 6
        Me.btnNhan.Tag = "s"
        Me.btnNhan.Text = "Nhận"
        Me.btnNhan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNhan.UseVisualStyleBackColor = True
        '
        'S07F_DKL_TheVip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(398, 265)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnBoQua)
        Me.Controls.Add(Me.btnNhan)
        Me.Controls.Add(Me.chkSuDung)
        Me.Controls.Add(Me.txtDienThoai)
        Me.Controls.Add(Me.dtpTuNgay)
        Me.Controls.Add(Me.txtTenKH)
        Me.Controls.Add(Me.cboLoaiThe)
        Me.Controls.Add(Me.dtpDenNgay)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "S07F_DKL_TheVip"
        Me.Text = "DKL THE VIP"
        Me.Controls.SetChildIndex(Me.dtpDenNgay, 0)
        Me.Controls.SetChildIndex(Me.cboLoaiThe, 0)
        Me.Controls.SetChildIndex(Me.txtTenKH, 0)
        Me.Controls.SetChildIndex(Me.dtpTuNgay, 0)
        Me.Controls.SetChildIndex(Me.btnF1, 0)
        Me.Controls.SetChildIndex(Me.btnF11, 0)
        Me.Controls.SetChildIndex(Me.btnESC, 0)
        Me.Controls.SetChildIndex(Me.txtDienThoai, 0)
        Me.Controls.SetChildIndex(Me.chkSuDung, 0)
        Me.Controls.SetChildIndex(Me.btnNhan, 0)
        Me.Controls.SetChildIndex(Me.btnBoQua, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtpTuNgay As sg_Controls.sg_DateTimePicker
    Friend WithEvents dtpDenNgay As sg_Controls.sg_DateTimePicker
    Friend WithEvents txtTenKH As sg_Controls.sg_TextBox
    Friend WithEvents cboLoaiThe As sg_Controls.sg_ComboTwoCol
    Friend WithEvents txtDienThoai As sg_Controls.sg_TextBox
    Friend WithEvents chkSuDung As sg_Controls.sg_CheckBox
    Public WithEvents btnBoQua As System.Windows.Forms.Button
    Public WithEvents btnNhan As System.Windows.Forms.Button
End Class
