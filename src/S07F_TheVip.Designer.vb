<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S07F_TheVip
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(S07F_TheVip))
        Me.chkSuDung = New sg_Controls.sg_CheckBox()
        Me.txtGhiChu = New sg_Controls.sg_TextBox()
        Me.txtHeSoQuyDoiDiem = New sg_Controls.sg_TextBox()
        Me.txtMucChietKhau = New sg_Controls.sg_TextBox()
        Me.dtpNgayHetHan = New sg_Controls.sg_DateTimePicker()
        Me.dtpNgayPhatHanh = New sg_Controls.sg_DateTimePicker()
        Me.txtDienThoai = New sg_Controls.sg_TextBox()
        Me.txtDiaChi = New sg_Controls.sg_TextBox()
        Me.txtTenKH = New sg_Controls.sg_TextBox()
        Me.txtTenThe_E = New sg_Controls.sg_TextBox()
        Me.txtTenThe_V = New sg_Controls.sg_TextBox()
        Me.txtMaThe2 = New sg_Controls.sg_TextBox()
        Me.txtMaThe = New sg_Controls.sg_TextBox()
        Me.dtpSinhNhat = New sg_Controls.sg_DateTimePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSoDiemMacDinh = New sg_Controls.sg_TextBox()
        Me.txtDiemTichLuy = New sg_Controls.sg_TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtHeSoQuyDoiDiem_SoDiem = New sg_Controls.sg_TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnF3 = New System.Windows.Forms.Button()
        Me.btnF2 = New System.Windows.Forms.Button()
        Me.btnF4 = New System.Windows.Forms.Button()
        Me.btnF5 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dtpNgayTao = New sg_Controls.sg_DateTimePicker()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnF1
        '
        Me.btnF1.Location = New System.Drawing.Point(518, 2)
        '
        'btnF11
        '
        Me.btnF11.Location = New System.Drawing.Point(496, 2)
        '
        'btnESC
        '
        Me.btnESC.Location = New System.Drawing.Point(474, 435)
        Me.btnESC.TabIndex = 6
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
        Me.chkSuDung.Location = New System.Drawing.Point(296, 44)
        Me.chkSuDung.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSuDung.Name = "chkSuDung"
        Me.chkSuDung.Size = New System.Drawing.Size(76, 20)
        Me.chkSuDung.TabIndex = 2
        Me.chkSuDung.Text = "Sử dụng"
        Me.chkSuDung.UseVisualStyleBackColor = True
        '
        'txtGhiChu
        '
        Me.txtGhiChu.aaAcceptNextControl = True
        Me.txtGhiChu.aaBorderLine = False
        Me.txtGhiChu.aaCustomFormat = "##,##0.########"
        Me.txtGhiChu.aaDecimalPoint = False
        Me.txtGhiChu.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtGhiChu.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGhiChu.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtGhiChu.aaFormatThousands = False
        Me.txtGhiChu.aaLabel = "Ghi chú"
        Me.txtGhiChu.aaLabelSize = 9
        Me.txtGhiChu.aaLabelWidth = 100
        Me.txtGhiChu.aaMultiline = True
        Me.txtGhiChu.aaOnlyNumber = False
        Me.txtGhiChu.aaReadOnly = False
        Me.txtGhiChu.aaSelectAllFocus = True
        Me.txtGhiChu.aaText = ""
        Me.txtGhiChu.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGhiChu.aaVisibleText = True
        Me.txtGhiChu.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGhiChu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGhiChu.Location = New System.Drawing.Point(6, 89)
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(477, 69)
        Me.txtGhiChu.TabIndex = 4
        '
        'txtHeSoQuyDoiDiem
        '
        Me.txtHeSoQuyDoiDiem.aaAcceptNextControl = True
        Me.txtHeSoQuyDoiDiem.aaBorderLine = False
        Me.txtHeSoQuyDoiDiem.aaCustomFormat = "##,##0.########"
        Me.txtHeSoQuyDoiDiem.aaDecimalPoint = False
        Me.txtHeSoQuyDoiDiem.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtHeSoQuyDoiDiem.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHeSoQuyDoiDiem.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtHeSoQuyDoiDiem.aaFormatThousands = False
        Me.txtHeSoQuyDoiDiem.aaLabel = "Hệ số quy đổi điểm"
        Me.txtHeSoQuyDoiDiem.aaLabelSize = 9
        Me.txtHeSoQuyDoiDiem.aaLabelWidth = 120
        Me.txtHeSoQuyDoiDiem.aaMultiline = False
        Me.txtHeSoQuyDoiDiem.aaOnlyNumber = True
        Me.txtHeSoQuyDoiDiem.aaReadOnly = False
        Me.txtHeSoQuyDoiDiem.aaSelectAllFocus = True
        Me.txtHeSoQuyDoiDiem.aaText = "0"
        Me.txtHeSoQuyDoiDiem.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeSoQuyDoiDiem.aaVisibleText = True
        Me.txtHeSoQuyDoiDiem.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHeSoQuyDoiDiem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeSoQuyDoiDiem.Location = New System.Drawing.Point(6, 159)
        Me.txtHeSoQuyDoiDiem.Name = "txtHeSoQuyDoiDiem"
        Me.txtHeSoQuyDoiDiem.Size = New System.Drawing.Size(273, 24)
        Me.txtHeSoQuyDoiDiem.TabIndex = 7
        '
        'txtMucChietKhau
        '
        Me.txtMucChietKhau.aaAcceptNextControl = True
        Me.txtMucChietKhau.aaBorderLine = False
        Me.txtMucChietKhau.aaCustomFormat = "##,##0.########"
        Me.txtMucChietKhau.aaDecimalPoint = False
        Me.txtMucChietKhau.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtMucChietKhau.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMucChietKhau.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtMucChietKhau.aaFormatThousands = False
        Me.txtMucChietKhau.aaLabel = "Mức chiết khấu"
        Me.txtMucChietKhau.aaLabelSize = 9
        Me.txtMucChietKhau.aaLabelWidth = 100
        Me.txtMucChietKhau.aaMultiline = False
        Me.txtMucChietKhau.aaOnlyNumber = True
        Me.txtMucChietKhau.aaReadOnly = True
        Me.txtMucChietKhau.aaSelectAllFocus = True
        Me.txtMucChietKhau.aaText = "0"
        Me.txtMucChietKhau.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMucChietKhau.aaVisibleText = True
        Me.txtMucChietKhau.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMucChietKhau.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMucChietKhau.Location = New System.Drawing.Point(282, 205)
        Me.txtMucChietKhau.Name = "txtMucChietKhau"
        Me.txtMucChietKhau.Size = New System.Drawing.Size(201, 24)
        Me.txtMucChietKhau.TabIndex = 10
        '
        'dtpNgayHetHan
        '
        Me.dtpNgayHetHan.aaAcceptNextControl = True
        Me.dtpNgayHetHan.aaBorderLine = False
        Me.dtpNgayHetHan.aaForeColorLabel = System.Drawing.Color.Black
        Me.dtpNgayHetHan.aaLabel = "Ngày hết hạn"
        Me.dtpNgayHetHan.aaLabelWidth = 120
        Me.dtpNgayHetHan.aaSeSelectionRange = New System.Windows.Forms.SelectionRange(New Date(2012, 5, 14, 0, 0, 0, 0), New Date(2012, 5, 14, 0, 0, 0, 0))
        Me.dtpNgayHetHan.aaValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpNgayHetHan.aaVisibleText = True
        Me.dtpNgayHetHan.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dtpNgayHetHan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpNgayHetHan.Location = New System.Drawing.Point(6, 136)
        Me.dtpNgayHetHan.Name = "dtpNgayHetHan"
        Me.dtpNgayHetHan.Size = New System.Drawing.Size(273, 24)
        Me.dtpNgayHetHan.TabIndex = 6
        '
        'dtpNgayPhatHanh
        '
        Me.dtpNgayPhatHanh.aaAcceptNextControl = True
        Me.dtpNgayPhatHanh.aaBorderLine = False
        Me.dtpNgayPhatHanh.aaForeColorLabel = System.Drawing.Color.Black
        Me.dtpNgayPhatHanh.aaLabel = "Ngày phát hành"
        Me.dtpNgayPhatHanh.aaLabelWidth = 120
        Me.dtpNgayPhatHanh.aaSeSelectionRange = New System.Windows.Forms.SelectionRange(New Date(2012, 5, 14, 0, 0, 0, 0), New Date(2012, 5, 14, 0, 0, 0, 0))
        Me.dtpNgayPhatHanh.aaValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpNgayPhatHanh.aaVisibleText = True
        Me.dtpNgayPhatHanh.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dtpNgayPhatHanh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpNgayPhatHanh.Location = New System.Drawing.Point(6, 113)
        Me.dtpNgayPhatHanh.Name = "dtpNgayPhatHanh"
        Me.dtpNgayPhatHanh.Size = New System.Drawing.Size(273, 24)
        Me.dtpNgayPhatHanh.TabIndex = 5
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
        Me.txtDienThoai.aaLabelWidth = 100
        Me.txtDienThoai.aaMultiline = False
        Me.txtDienThoai.aaOnlyNumber = False
        Me.txtDienThoai.aaReadOnly = False
        Me.txtDienThoai.aaSelectAllFocus = True
        Me.txtDienThoai.aaText = ""
        Me.txtDienThoai.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDienThoai.aaVisibleText = True
        Me.txtDienThoai.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDienThoai.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDienThoai.Location = New System.Drawing.Point(6, 66)
        Me.txtDienThoai.Name = "txtDienThoai"
        Me.txtDienThoai.Size = New System.Drawing.Size(273, 24)
        Me.txtDienThoai.TabIndex = 2
        '
        'txtDiaChi
        '
        Me.txtDiaChi.aaAcceptNextControl = True
        Me.txtDiaChi.aaBorderLine = False
        Me.txtDiaChi.aaCustomFormat = "##,##0.########"
        Me.txtDiaChi.aaDecimalPoint = False
        Me.txtDiaChi.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtDiaChi.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiaChi.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtDiaChi.aaFormatThousands = False
        Me.txtDiaChi.aaLabel = "Địa chỉ"
        Me.txtDiaChi.aaLabelSize = 9
        Me.txtDiaChi.aaLabelWidth = 100
        Me.txtDiaChi.aaMultiline = False
        Me.txtDiaChi.aaOnlyNumber = False
        Me.txtDiaChi.aaReadOnly = False
        Me.txtDiaChi.aaSelectAllFocus = True
        Me.txtDiaChi.aaText = ""
        Me.txtDiaChi.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDiaChi.aaVisibleText = True
        Me.txtDiaChi.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDiaChi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiaChi.Location = New System.Drawing.Point(6, 43)
        Me.txtDiaChi.Name = "txtDiaChi"
        Me.txtDiaChi.Size = New System.Drawing.Size(477, 24)
        Me.txtDiaChi.TabIndex = 1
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
        Me.txtTenKH.aaLabelWidth = 100
        Me.txtTenKH.aaMultiline = False
        Me.txtTenKH.aaOnlyNumber = False
        Me.txtTenKH.aaReadOnly = False
        Me.txtTenKH.aaSelectAllFocus = True
        Me.txtTenKH.aaText = ""
        Me.txtTenKH.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTenKH.aaVisibleText = True
        Me.txtTenKH.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTenKH.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTenKH.Location = New System.Drawing.Point(6, 20)
        Me.txtTenKH.Name = "txtTenKH"
        Me.txtTenKH.Size = New System.Drawing.Size(477, 24)
        Me.txtTenKH.TabIndex = 0
        '
        'txtTenThe_E
        '
        Me.txtTenThe_E.aaAcceptNextControl = True
        Me.txtTenThe_E.aaBorderLine = False
        Me.txtTenThe_E.aaCustomFormat = "##,##0.########"
        Me.txtTenThe_E.aaDecimalPoint = False
        Me.txtTenThe_E.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtTenThe_E.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTenThe_E.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtTenThe_E.aaFormatThousands = False
        Me.txtTenThe_E.aaLabel = "Tên thẻ(Anh)"
        Me.txtTenThe_E.aaLabelSize = 9
        Me.txtTenThe_E.aaLabelWidth = 120
        Me.txtTenThe_E.aaMultiline = False
        Me.txtTenThe_E.aaOnlyNumber = False
        Me.txtTenThe_E.aaReadOnly = False
        Me.txtTenThe_E.aaSelectAllFocus = True
        Me.txtTenThe_E.aaText = ""
        Me.txtTenThe_E.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTenThe_E.aaVisibleText = True
        Me.txtTenThe_E.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTenThe_E.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTenThe_E.Location = New System.Drawing.Point(6, 90)
        Me.txtTenThe_E.Name = "txtTenThe_E"
        Me.txtTenThe_E.Size = New System.Drawing.Size(477, 24)
        Me.txtTenThe_E.TabIndex = 4
        '
        'txtTenThe_V
        '
        Me.txtTenThe_V.aaAcceptNextControl = True
        Me.txtTenThe_V.aaBorderLine = False
        Me.txtTenThe_V.aaCustomFormat = "##,##0.########"
        Me.txtTenThe_V.aaDecimalPoint = False
        Me.txtTenThe_V.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtTenThe_V.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTenThe_V.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtTenThe_V.aaFormatThousands = False
        Me.txtTenThe_V.aaLabel = "Tên thẻ(Việt)"
        Me.txtTenThe_V.aaLabelSize = 9
        Me.txtTenThe_V.aaLabelWidth = 120
        Me.txtTenThe_V.aaMultiline = False
        Me.txtTenThe_V.aaOnlyNumber = False
        Me.txtTenThe_V.aaReadOnly = False
        Me.txtTenThe_V.aaSelectAllFocus = True
        Me.txtTenThe_V.aaText = ""
        Me.txtTenThe_V.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTenThe_V.aaVisibleText = True
        Me.txtTenThe_V.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTenThe_V.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTenThe_V.Location = New System.Drawing.Point(6, 67)
        Me.txtTenThe_V.Name = "txtTenThe_V"
        Me.txtTenThe_V.Size = New System.Drawing.Size(477, 24)
        Me.txtTenThe_V.TabIndex = 3
        '
        'txtMaThe2
        '
        Me.txtMaThe2.aaAcceptNextControl = True
        Me.txtMaThe2.aaBorderLine = False
        Me.txtMaThe2.aaCustomFormat = "##,##0.########"
        Me.txtMaThe2.aaDecimalPoint = False
        Me.txtMaThe2.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtMaThe2.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaThe2.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtMaThe2.aaFormatThousands = False
        Me.txtMaThe2.aaLabel = "Mã phụ"
        Me.txtMaThe2.aaLabelSize = 9
        Me.txtMaThe2.aaLabelWidth = 120
        Me.txtMaThe2.aaMultiline = False
        Me.txtMaThe2.aaOnlyNumber = False
        Me.txtMaThe2.aaReadOnly = False
        Me.txtMaThe2.aaSelectAllFocus = True
        Me.txtMaThe2.aaText = ""
        Me.txtMaThe2.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMaThe2.aaVisibleText = True
        Me.txtMaThe2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMaThe2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaThe2.Location = New System.Drawing.Point(6, 44)
        Me.txtMaThe2.Name = "txtMaThe2"
        Me.txtMaThe2.Size = New System.Drawing.Size(273, 24)
        Me.txtMaThe2.TabIndex = 1
        '
        'txtMaThe
        '
        Me.txtMaThe.aaAcceptNextControl = True
        Me.txtMaThe.aaBorderLine = False
        Me.txtMaThe.aaCustomFormat = "##,##0.########"
        Me.txtMaThe.aaDecimalPoint = False
        Me.txtMaThe.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtMaThe.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMaThe.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtMaThe.aaFormatThousands = False
        Me.txtMaThe.aaLabel = "Mã thẻ"
        Me.txtMaThe.aaLabelSize = 9
        Me.txtMaThe.aaLabelWidth = 120
        Me.txtMaThe.aaMultiline = False
        Me.txtMaThe.aaOnlyNumber = False
        Me.txtMaThe.aaReadOnly = False
        Me.txtMaThe.aaSelectAllFocus = True
        Me.txtMaThe.aaText = ""
        Me.txtMaThe.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMaThe.aaVisibleText = True
        Me.txtMaThe.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtMaThe.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaThe.Location = New System.Drawing.Point(6, 21)
        Me.txtMaThe.Name = "txtMaThe"
        Me.txtMaThe.Size = New System.Drawing.Size(273, 24)
        Me.txtMaThe.TabIndex = 0
        '
        'dtpSinhNhat
        '
        Me.dtpSinhNhat.aaAcceptNextControl = True
        Me.dtpSinhNhat.aaBorderLine = False
        Me.dtpSinhNhat.aaForeColorLabel = System.Drawing.Color.Black
        Me.dtpSinhNhat.aaLabel = "Sinh nhật"
        Me.dtpSinhNhat.aaLabelWidth = 80
        Me.dtpSinhNhat.aaSeSelectionRange = New System.Windows.Forms.SelectionRange(New Date(2012, 5, 14, 0, 0, 0, 0), New Date(2012, 5, 14, 0, 0, 0, 0))
        Me.dtpSinhNhat.aaValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpSinhNhat.aaVisibleText = True
        Me.dtpSinhNhat.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dtpSinhNhat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpSinhNhat.Location = New System.Drawing.Point(285, 66)
        Me.dtpSinhNhat.Name = "dtpSinhNhat"
        Me.dtpSinhNhat.Size = New System.Drawing.Size(198, 24)
        Me.dtpSinhNhat.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.dtpNgayHetHan)
        Me.GroupBox1.Controls.Add(Me.txtSoDiemMacDinh)
        Me.GroupBox1.Controls.Add(Me.txtHeSoQuyDoiDiem)
        Me.GroupBox1.Controls.Add(Me.txtDiemTichLuy)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtHeSoQuyDoiDiem_SoDiem)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtMucChietKhau)
        Me.GroupBox1.Controls.Add(Me.txtMaThe)
        Me.GroupBox1.Controls.Add(Me.txtMaThe2)
        Me.GroupBox1.Controls.Add(Me.chkSuDung)
        Me.GroupBox1.Controls.Add(Me.txtTenThe_V)
        Me.GroupBox1.Controls.Add(Me.txtTenThe_E)
        Me.GroupBox1.Controls.Add(Me.dtpNgayPhatHanh)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(509, 247)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Thông tin phát hành thẻ"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(285, 163)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(149, 16)
        Me.Label3.TabIndex = 37
        Me.Label3.Tag = "S"
        Me.Label3.Text = "(VND -> quy ra số điểm)"
        '
        'txtSoDiemMacDinh
        '
        Me.txtSoDiemMacDinh.aaAcceptNextControl = True
        Me.txtSoDiemMacDinh.aaBorderLine = False
        Me.txtSoDiemMacDinh.aaCustomFormat = "##,##0.########"
        Me.txtSoDiemMacDinh.aaDecimalPoint = False
        Me.txtSoDiemMacDinh.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtSoDiemMacDinh.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSoDiemMacDinh.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtSoDiemMacDinh.aaFormatThousands = False
        Me.txtSoDiemMacDinh.aaLabel = "Điểm mặc định"
        Me.txtSoDiemMacDinh.aaLabelSize = 9
        Me.txtSoDiemMacDinh.aaLabelWidth = 120
        Me.txtSoDiemMacDinh.aaMultiline = False
        Me.txtSoDiemMacDinh.aaOnlyNumber = True
        Me.txtSoDiemMacDinh.aaReadOnly = False
        Me.txtSoDiemMacDinh.aaSelectAllFocus = True
        Me.txtSoDiemMacDinh.aaText = "0"
        Me.txtSoDiemMacDinh.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoDiemMacDinh.aaVisibleText = True
        Me.txtSoDiemMacDinh.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSoDiemMacDinh.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSoDiemMacDinh.Location = New System.Drawing.Point(6, 182)
        Me.txtSoDiemMacDinh.Name = "txtSoDiemMacDinh"
        Me.txtSoDiemMacDinh.Size = New System.Drawing.Size(273, 24)
        Me.txtSoDiemMacDinh.TabIndex = 8
        '
        'txtDiemTichLuy
        '
        Me.txtDiemTichLuy.aaAcceptNextControl = True
        Me.txtDiemTichLuy.aaBorderLine = False
        Me.txtDiemTichLuy.aaCustomFormat = "##,##0.########"
        Me.txtDiemTichLuy.aaDecimalPoint = False
        Me.txtDiemTichLuy.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtDiemTichLuy.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDiemTichLuy.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtDiemTichLuy.aaFormatThousands = False
        Me.txtDiemTichLuy.aaLabel = "Điểm đã tích lũy"
        Me.txtDiemTichLuy.aaLabelSize = 9
        Me.txtDiemTichLuy.aaLabelWidth = 120
        Me.txtDiemTichLuy.aaMultiline = False
        Me.txtDiemTichLuy.aaOnlyNumber = True
        Me.txtDiemTichLuy.aaReadOnly = True
        Me.txtDiemTichLuy.aaSelectAllFocus = True
        Me.txtDiemTichLuy.aaText = "0"
        Me.txtDiemTichLuy.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDiemTichLuy.aaVisibleText = True
        Me.txtDiemTichLuy.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDiemTichLuy.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiemTichLuy.Location = New System.Drawing.Point(6, 205)
        Me.txtDiemTichLuy.Name = "txtDiemTichLuy"
        Me.txtDiemTichLuy.Size = New System.Drawing.Size(273, 24)
        Me.txtDiemTichLuy.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(282, 140)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 16)
        Me.Label6.TabIndex = 36
        Me.Label6.Tag = "s,l"
        Me.Label6.Text = "*"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(472, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 16)
        Me.Label8.TabIndex = 34
        Me.Label8.Tag = "S"
        Me.Label8.Text = "Điểm"
        Me.Label8.Visible = False
        '
        'txtHeSoQuyDoiDiem_SoDiem
        '
        Me.txtHeSoQuyDoiDiem_SoDiem.aaAcceptNextControl = True
        Me.txtHeSoQuyDoiDiem_SoDiem.aaBorderLine = False
        Me.txtHeSoQuyDoiDiem_SoDiem.aaCustomFormat = "##,##0.########"
        Me.txtHeSoQuyDoiDiem_SoDiem.aaDecimalPoint = False
        Me.txtHeSoQuyDoiDiem_SoDiem.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtHeSoQuyDoiDiem_SoDiem.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHeSoQuyDoiDiem_SoDiem.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtHeSoQuyDoiDiem_SoDiem.aaFormatThousands = False
        Me.txtHeSoQuyDoiDiem_SoDiem.aaLabel = "Mức chiết khấu"
        Me.txtHeSoQuyDoiDiem_SoDiem.aaLabelSize = 9
        Me.txtHeSoQuyDoiDiem_SoDiem.aaLabelWidth = 0
        Me.txtHeSoQuyDoiDiem_SoDiem.aaMultiline = False
        Me.txtHeSoQuyDoiDiem_SoDiem.aaOnlyNumber = True
        Me.txtHeSoQuyDoiDiem_SoDiem.aaReadOnly = False
        Me.txtHeSoQuyDoiDiem_SoDiem.aaSelectAllFocus = True
        Me.txtHeSoQuyDoiDiem_SoDiem.aaText = "1"
        Me.txtHeSoQuyDoiDiem_SoDiem.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeSoQuyDoiDiem_SoDiem.aaVisibleText = True
        Me.txtHeSoQuyDoiDiem_SoDiem.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtHeSoQuyDoiDiem_SoDiem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHeSoQuyDoiDiem_SoDiem.Location = New System.Drawing.Point(399, 20)
        Me.txtHeSoQuyDoiDiem_SoDiem.Name = "txtHeSoQuyDoiDiem_SoDiem"
        Me.txtHeSoQuyDoiDiem_SoDiem.Size = New System.Drawing.Size(67, 24)
        Me.txtHeSoQuyDoiDiem_SoDiem.TabIndex = 9
        Me.txtHeSoQuyDoiDiem_SoDiem.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(377, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 16)
        Me.Label5.TabIndex = 30
        Me.Label5.Tag = "S"
        Me.Label5.Text = "~"
        Me.Label5.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(282, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 16)
        Me.Label4.TabIndex = 29
        Me.Label4.Tag = "s,l"
        Me.Label4.Text = "*"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(281, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 16)
        Me.Label2.TabIndex = 26
        Me.Label2.Tag = "s,l"
        Me.Label2.Text = "*"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(489, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 16)
        Me.Label1.TabIndex = 27
        Me.Label1.Tag = "s,l"
        Me.Label1.Text = "*"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtGhiChu)
        Me.GroupBox2.Controls.Add(Me.txtTenKH)
        Me.GroupBox2.Controls.Add(Me.txtDiaChi)
        Me.GroupBox2.Controls.Add(Me.dtpSinhNhat)
        Me.GroupBox2.Controls.Add(Me.txtDienThoai)
        Me.GroupBox2.Location = New System.Drawing.Point(17, 256)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(510, 164)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Thông tin Khách hàng"
        '
        'btnF3
        '
        Me.btnF3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF3.Image = CType(resources.GetObject("btnF3.Image"), System.Drawing.Image)
        Me.btnF3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF3.Location = New System.Drawing.Point(190, 435)
        Me.btnF3.Margin = New System.Windows.Forms.Padding(4)
        Me.btnF3.Name = "btnF3"
        Me.btnF3.Size = New System.Drawing.Size(64, 25)
        Me.btnF3.TabIndex = 2
        Me.btnF3.Text = "Thêm mới"
        Me.btnF3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnF3, "F3")
        Me.btnF3.UseVisualStyleBackColor = True
        '
        'btnF2
        '
        Me.btnF2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF2.Image = CType(resources.GetObject("btnF2.Image"), System.Drawing.Image)
        Me.btnF2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF2.Location = New System.Drawing.Point(326, 435)
        Me.btnF2.Margin = New System.Windows.Forms.Padding(4)
        Me.btnF2.Name = "btnF2"
        Me.btnF2.Size = New System.Drawing.Size(64, 25)
        Me.btnF2.TabIndex = 4
        Me.btnF2.Text = "Sửa"
        Me.btnF2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnF2, "F2")
        Me.btnF2.UseVisualStyleBackColor = True
        '
        'btnF4
        '
        Me.btnF4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF4.Image = CType(resources.GetObject("btnF4.Image"), System.Drawing.Image)
        Me.btnF4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF4.Location = New System.Drawing.Point(258, 435)
        Me.btnF4.Margin = New System.Windows.Forms.Padding(4)
        Me.btnF4.Name = "btnF4"
        Me.btnF4.Size = New System.Drawing.Size(64, 25)
        Me.btnF4.TabIndex = 3
        Me.btnF4.Text = "Lưu"
        Me.btnF4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnF4, "F4")
        Me.btnF4.UseVisualStyleBackColor = True
        '
        'btnF5
        '
        Me.btnF5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF5.Image = CType(resources.GetObject("btnF5.Image"), System.Drawing.Image)
        Me.btnF5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF5.Location = New System.Drawing.Point(394, 435)
        Me.btnF5.Margin = New System.Windows.Forms.Padding(4)
        Me.btnF5.Name = "btnF5"
        Me.btnF5.Size = New System.Drawing.Size(64, 25)
        Me.btnF5.TabIndex = 5
        Me.btnF5.Text = "Xoá"
        Me.btnF5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnF5, "F5")
        Me.btnF5.UseVisualStyleBackColor = True
        '
        'dtpNgayTao
        '
        Me.dtpNgayTao.aaAcceptNextControl = True
        Me.dtpNgayTao.aaBorderLine = False
        Me.dtpNgayTao.aaForeColorLabel = System.Drawing.Color.Black
        Me.dtpNgayTao.aaLabel = "Ngày tạo"
        Me.dtpNgayTao.aaLabelWidth = 100
        Me.dtpNgayTao.aaSeSelectionRange = New System.Windows.Forms.SelectionRange(New Date(2012, 5, 14, 0, 0, 0, 0), New Date(2012, 5, 14, 0, 0, 0, 0))
        Me.dtpNgayTao.aaValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpNgayTao.aaVisibleText = True
        Me.dtpNgayTao.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dtpNgayTao.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpNgayTao.Location = New System.Drawing.Point(121, 430)
        Me.dtpNgayTao.Name = "dtpNgayTao"
        Me.dtpNgayTao.Size = New System.Drawing.Size(62, 24)
        Me.dtpNgayTao.TabIndex = 30
        Me.dtpNgayTao.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 433)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(104, 16)
        Me.LinkLabel1.TabIndex = 37
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Làm mới dữ liệu"
        '
        'S07F_TheVip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 470)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.dtpNgayTao)
        Me.Controls.Add(Me.btnF3)
        Me.Controls.Add(Me.btnF2)
        Me.Controls.Add(Me.btnF4)
        Me.Controls.Add(Me.btnF5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.Name = "S07F_TheVip"
        Me.Text = "THONG TIN THE VIP"
        Me.Controls.SetChildIndex(Me.btnF11, 0)
        Me.Controls.SetChildIndex(Me.btnF1, 0)
        Me.Controls.SetChildIndex(Me.btnESC, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.Controls.SetChildIndex(Me.btnF5, 0)
        Me.Controls.SetChildIndex(Me.btnF4, 0)
        Me.Controls.SetChildIndex(Me.btnF2, 0)
        Me.Controls.SetChildIndex(Me.btnF3, 0)
        Me.Controls.SetChildIndex(Me.dtpNgayTao, 0)
        Me.Controls.SetChildIndex(Me.LinkLabel1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkSuDung As sg_Controls.sg_CheckBox
    Friend WithEvents txtGhiChu As sg_Controls.sg_TextBox
    Friend WithEvents txtHeSoQuyDoiDiem As sg_Controls.sg_TextBox
    Friend WithEvents txtMucChietKhau As sg_Controls.sg_TextBox
    Friend WithEvents dtpNgayHetHan As sg_Controls.sg_DateTimePicker
    Friend WithEvents dtpNgayPhatHanh As sg_Controls.sg_DateTimePicker
    Friend WithEvents txtDienThoai As sg_Controls.sg_TextBox
    Friend WithEvents txtDiaChi As sg_Controls.sg_TextBox
    Friend WithEvents txtTenKH As sg_Controls.sg_TextBox
    Friend WithEvents txtTenThe_E As sg_Controls.sg_TextBox
    Friend WithEvents txtTenThe_V As sg_Controls.sg_TextBox
    Friend WithEvents txtMaThe2 As sg_Controls.sg_TextBox
    Friend WithEvents txtMaThe As sg_Controls.sg_TextBox
    Friend WithEvents dtpSinhNhat As sg_Controls.sg_DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents btnF3 As System.Windows.Forms.Button
    Public WithEvents btnF2 As System.Windows.Forms.Button
    Public WithEvents btnF4 As System.Windows.Forms.Button
    Public WithEvents btnF5 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents dtpNgayTao As sg_Controls.sg_DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtHeSoQuyDoiDiem_SoDiem As sg_Controls.sg_TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSoDiemMacDinh As sg_Controls.sg_TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents txtDiemTichLuy As sg_Controls.sg_TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
