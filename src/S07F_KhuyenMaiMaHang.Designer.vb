<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S07F_KhuyenMaiMaHang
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(S07F_KhuyenMaiMaHang))
        Me.lnkRefesh = New System.Windows.Forms.LinkLabel()
        Me.btnF3 = New System.Windows.Forms.Button()
        Me.btnF2 = New System.Windows.Forms.Button()
        Me.btnF4 = New System.Windows.Forms.Button()
        Me.btnF5 = New System.Windows.Forms.Button()
        Me.txtID1 = New sg_Controls.sg_TextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dtpNgayBatDau = New sg_Controls.sg_DateTimePicker()
        Me.txtTenKM_V = New sg_Controls.sg_TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpNgayKetThuc = New sg_Controls.sg_DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtID2 = New sg_Controls.sg_TextBox()
        Me.txtGhiChu = New sg_Controls.sg_TextBox()
        Me.cboMaNVLap = New sg_Controls.sg_ComboTwoCol()
        Me.chkKetThuc = New sg_Controls.sg_CheckBox()
        Me.g = New sg_Controls.sg_Grid()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.cboNhomHang = New sg_Controls.sg_ComboTwoCol()
        Me.btnChonNhanh = New System.Windows.Forms.Button()
        Me.txtTienCK = New sg_Controls.sg_TextBox()
        Me.txtCK = New sg_Controls.sg_TextBox()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.g, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnESC
        '
        Me.btnESC.TabIndex = 7
        '
        'lnkRefesh
        '
        Me.lnkRefesh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkRefesh.AutoSize = True
        Me.lnkRefesh.Location = New System.Drawing.Point(7, 541)
        Me.lnkRefesh.Name = "lnkRefesh"
        Me.lnkRefesh.Size = New System.Drawing.Size(104, 16)
        Me.lnkRefesh.TabIndex = 8
        Me.lnkRefesh.TabStop = True
        Me.lnkRefesh.Text = "Làm mới dữ liệu"
        '
        'btnF3
        '
        Me.btnF3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF3.Image = CType(resources.GetObject("btnF3.Image"), System.Drawing.Image)
        Me.btnF3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF3.Location = New System.Drawing.Point(412, 532)
        Me.btnF3.Margin = New System.Windows.Forms.Padding(4)
        Me.btnF3.Name = "btnF3"
        Me.btnF3.Size = New System.Drawing.Size(64, 25)
        Me.btnF3.TabIndex = 3
        Me.btnF3.Text = "Thêm mới"
        Me.btnF3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnF3.UseVisualStyleBackColor = True
        '
        'btnF2
        '
        Me.btnF2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF2.Image = CType(resources.GetObject("btnF2.Image"), System.Drawing.Image)
        Me.btnF2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF2.Location = New System.Drawing.Point(540, 532)
        Me.btnF2.Margin = New System.Windows.Forms.Padding(4)
        Me.btnF2.Name = "btnF2"
        Me.btnF2.Size = New System.Drawing.Size(64, 25)
        Me.btnF2.TabIndex = 5
        Me.btnF2.Text = "Sửa"
        Me.btnF2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnF2.UseVisualStyleBackColor = True
        '
        'btnF4
        '
        Me.btnF4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF4.Image = CType(resources.GetObject("btnF4.Image"), System.Drawing.Image)
        Me.btnF4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF4.Location = New System.Drawing.Point(476, 532)
        Me.btnF4.Margin = New System.Windows.Forms.Padding(4)
        Me.btnF4.Name = "btnF4"
        Me.btnF4.Size = New System.Drawing.Size(64, 25)
        Me.btnF4.TabIndex = 4
        Me.btnF4.Text = "Lưu"
        Me.btnF4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnF4.UseVisualStyleBackColor = True
        '
        'btnF5
        '
        Me.btnF5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF5.Image = CType(resources.GetObject("btnF5.Image"), System.Drawing.Image)
        Me.btnF5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF5.Location = New System.Drawing.Point(604, 532)
        Me.btnF5.Margin = New System.Windows.Forms.Padding(4)
        Me.btnF5.Name = "btnF5"
        Me.btnF5.Size = New System.Drawing.Size(64, 25)
        Me.btnF5.TabIndex = 6
        Me.btnF5.Text = "Xoá"
        Me.btnF5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnF5.UseVisualStyleBackColor = True
        '
        'txtID1
        '
        Me.txtID1.aaAcceptNextControl = True
        Me.txtID1.aaBorderLine = False
        Me.txtID1.aaCustomFormat = "##,##0.########"
        Me.txtID1.aaDecimalPoint = False
        Me.txtID1.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtID1.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtID1.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtID1.aaFormatThousands = False
        Me.txtID1.aaLabel = "Mã phiếu(ẩn)"
        Me.txtID1.aaLabelSize = 10
        Me.txtID1.aaLabelWidth = 90
        Me.txtID1.aaMultiline = False
        Me.txtID1.aaOnlyNumber = False
        Me.txtID1.aaReadOnly = False
        Me.txtID1.aaSelectAllFocus = True
        Me.txtID1.aaText = ""
        Me.txtID1.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtID1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtID1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtID1.Location = New System.Drawing.Point(141, 532)
        Me.txtID1.Name = "txtID1"
        Me.txtID1.Size = New System.Drawing.Size(198, 24)
        Me.txtID1.TabIndex = 164
        Me.txtID1.TabStop = False
        Me.txtID1.Tag = "l"
        Me.txtID1.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(1, 6)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtpNgayBatDau)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtTenKM_V)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.dtpNgayKetThuc)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtID2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.txtGhiChu)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cboMaNVLap)
        Me.SplitContainer1.Panel2.Controls.Add(Me.chkKetThuc)
        Me.SplitContainer1.Size = New System.Drawing.Size(782, 81)
        Me.SplitContainer1.SplitterDistance = 386
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 1
        Me.SplitContainer1.TabStop = False
        '
        'dtpNgayBatDau
        '
        Me.dtpNgayBatDau.aaAcceptNextControl = True
        Me.dtpNgayBatDau.aaBorderLine = False
        Me.dtpNgayBatDau.aaForeColorLabel = System.Drawing.Color.Black
        Me.dtpNgayBatDau.aaLabel = "Ngày bắt đầu"
        Me.dtpNgayBatDau.aaLabelWidth = 90
        Me.dtpNgayBatDau.aaValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpNgayBatDau.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dtpNgayBatDau.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpNgayBatDau.Location = New System.Drawing.Point(5, 51)
        Me.dtpNgayBatDau.Name = "dtpNgayBatDau"
        Me.dtpNgayBatDau.Size = New System.Drawing.Size(193, 24)
        Me.dtpNgayBatDau.TabIndex = 2
        '
        'txtTenKM_V
        '
        Me.txtTenKM_V.aaAcceptNextControl = True
        Me.txtTenKM_V.aaBorderLine = False
        Me.txtTenKM_V.aaCustomFormat = "##,##0.########"
        Me.txtTenKM_V.aaDecimalPoint = False
        Me.txtTenKM_V.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtTenKM_V.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTenKM_V.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtTenKM_V.aaFormatThousands = False
        Me.txtTenKM_V.aaLabel = "Tên K.Mãi"
        Me.txtTenKM_V.aaLabelSize = 10
        Me.txtTenKM_V.aaLabelWidth = 90
        Me.txtTenKM_V.aaMultiline = False
        Me.txtTenKM_V.aaOnlyNumber = False
        Me.txtTenKM_V.aaReadOnly = False
        Me.txtTenKM_V.aaSelectAllFocus = True
        Me.txtTenKM_V.aaText = ""
        Me.txtTenKM_V.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTenKM_V.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTenKM_V.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTenKM_V.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTenKM_V.Location = New System.Drawing.Point(5, 28)
        Me.txtTenKM_V.Name = "txtTenKM_V"
        Me.txtTenKM_V.Size = New System.Drawing.Size(360, 24)
        Me.txtTenKM_V.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(368, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 16)
        Me.Label2.TabIndex = 129
        Me.Label2.Tag = "s,l"
        Me.Label2.Text = "*"
        '
        'dtpNgayKetThuc
        '
        Me.dtpNgayKetThuc.aaAcceptNextControl = True
        Me.dtpNgayKetThuc.aaBorderLine = False
        Me.dtpNgayKetThuc.aaForeColorLabel = System.Drawing.Color.Black
        Me.dtpNgayKetThuc.aaLabel = "Hết ngày"
        Me.dtpNgayKetThuc.aaLabelWidth = 70
        Me.dtpNgayKetThuc.aaValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpNgayKetThuc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpNgayKetThuc.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.dtpNgayKetThuc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpNgayKetThuc.Location = New System.Drawing.Point(196, 51)
        Me.dtpNgayKetThuc.Name = "dtpNgayKetThuc"
        Me.dtpNgayKetThuc.Size = New System.Drawing.Size(169, 24)
        Me.dtpNgayKetThuc.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(367, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 16)
        Me.Label1.TabIndex = 127
        Me.Label1.Tag = "s,l"
        Me.Label1.Text = "*"
        '
        'txtID2
        '
        Me.txtID2.aaAcceptNextControl = True
        Me.txtID2.aaBorderLine = False
        Me.txtID2.aaCustomFormat = "##,##0.########"
        Me.txtID2.aaDecimalPoint = False
        Me.txtID2.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtID2.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtID2.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtID2.aaFormatThousands = False
        Me.txtID2.aaLabel = "Mã K.Mãi"
        Me.txtID2.aaLabelSize = 10
        Me.txtID2.aaLabelWidth = 90
        Me.txtID2.aaMultiline = False
        Me.txtID2.aaOnlyNumber = False
        Me.txtID2.aaReadOnly = False
        Me.txtID2.aaSelectAllFocus = True
        Me.txtID2.aaText = ""
        Me.txtID2.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtID2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtID2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtID2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtID2.Location = New System.Drawing.Point(5, 5)
        Me.txtID2.Name = "txtID2"
        Me.txtID2.Size = New System.Drawing.Size(360, 24)
        Me.txtID2.TabIndex = 0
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
        Me.txtGhiChu.aaLabel = "Diễn giải"
        Me.txtGhiChu.aaLabelSize = 10
        Me.txtGhiChu.aaLabelWidth = 75
        Me.txtGhiChu.aaMultiline = False
        Me.txtGhiChu.aaOnlyNumber = False
        Me.txtGhiChu.aaReadOnly = False
        Me.txtGhiChu.aaSelectAllFocus = True
        Me.txtGhiChu.aaText = ""
        Me.txtGhiChu.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGhiChu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGhiChu.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtGhiChu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGhiChu.Location = New System.Drawing.Point(5, 28)
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(379, 24)
        Me.txtGhiChu.TabIndex = 1
        '
        'cboMaNVLap
        '
        Me.cboMaNVLap.aaAcceptNextControl = True
        Me.cboMaNVLap.aaBorderLine = False
        Me.cboMaNVLap.aaCodeWidth = 100
        Me.cboMaNVLap.aaForeColorLabel = System.Drawing.Color.Black
        Me.cboMaNVLap.aaLabel = "NV lập"
        Me.cboMaNVLap.aaLabelWidth = 75
        Me.cboMaNVLap.aaMaxDropDownItems = 6
        Me.cboMaNVLap.aaSelectIndex = -1
        Me.cboMaNVLap.aaValueCode = ""
        Me.cboMaNVLap.aaValueName = ""
        Me.cboMaNVLap.aaVisibleAddNew = False
        Me.cboMaNVLap.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboMaNVLap.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboMaNVLap.Enabled = False
        Me.cboMaNVLap.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.cboMaNVLap.Location = New System.Drawing.Point(5, 5)
        Me.cboMaNVLap.Name = "cboMaNVLap"
        Me.cboMaNVLap.Size = New System.Drawing.Size(379, 24)
        Me.cboMaNVLap.TabIndex = 0
        '
        'chkKetThuc
        '
        Me.chkKetThuc.aaAcceptNextControl = True
        Me.chkKetThuc.aaChecked = False
        Me.chkKetThuc.aaEnterNextControl = True
        Me.chkKetThuc.aaLabel = "Kết thúc"
        Me.chkKetThuc.AutoSize = True
        Me.chkKetThuc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkKetThuc.Location = New System.Drawing.Point(78, 55)
        Me.chkKetThuc.Margin = New System.Windows.Forms.Padding(4)
        Me.chkKetThuc.Name = "chkKetThuc"
        Me.chkKetThuc.Size = New System.Drawing.Size(73, 20)
        Me.chkKetThuc.TabIndex = 2
        Me.chkKetThuc.Text = "Kết thúc"
        Me.chkKetThuc.UseVisualStyleBackColor = True
        '
        'g
        '
        Me.g.aaColNotNull = "MaHang"
        Me.g.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.g.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FlatSingle
        Me.g.ColumnInfo = resources.GetString("g.ColumnInfo")
        Me.g.ExtendLastCol = True
        Me.g.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.g.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.g.KeyActionTab = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcross
        Me.g.Location = New System.Drawing.Point(4, 126)
        Me.g.Name = "g"
        Me.g.Rows.DefaultSize = 20
        Me.g.Size = New System.Drawing.Size(776, 397)
        Me.g.StyleInfo = resources.GetString("g.StyleInfo")
        Me.g.TabIndex = 2
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.Location = New System.Drawing.Point(1, 87)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.cboNhomHang)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnChonNhanh)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtTienCK)
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtCK)
        Me.SplitContainer2.Size = New System.Drawing.Size(782, 33)
        Me.SplitContainer2.SplitterDistance = 386
        Me.SplitContainer2.SplitterWidth = 1
        Me.SplitContainer2.TabIndex = 166
        Me.SplitContainer2.TabStop = False
        '
        'cboNhomHang
        '
        Me.cboNhomHang.aaAcceptNextControl = True
        Me.cboNhomHang.aaBorderLine = False
        Me.cboNhomHang.aaCodeWidth = 100
        Me.cboNhomHang.aaForeColorLabel = System.Drawing.Color.Black
        Me.cboNhomHang.aaLabel = "Nhóm hàng"
        Me.cboNhomHang.aaLabelWidth = 90
        Me.cboNhomHang.aaMaxDropDownItems = 6
        Me.cboNhomHang.aaSelectIndex = -1
        Me.cboNhomHang.aaValueCode = ""
        Me.cboNhomHang.aaValueName = ""
        Me.cboNhomHang.aaVisibleAddNew = False
        Me.cboNhomHang.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNhomHang.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboNhomHang.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.cboNhomHang.Location = New System.Drawing.Point(5, 5)
        Me.cboNhomHang.Name = "cboNhomHang"
        Me.cboNhomHang.Size = New System.Drawing.Size(360, 24)
        Me.cboNhomHang.TabIndex = 167
        Me.cboNhomHang.Tag = "N"
        '
        'btnChonNhanh
        '
        Me.btnChonNhanh.Location = New System.Drawing.Point(284, 4)
        Me.btnChonNhanh.Name = "btnChonNhanh"
        Me.btnChonNhanh.Size = New System.Drawing.Size(88, 25)
        Me.btnChonNhanh.TabIndex = 171
        Me.btnChonNhanh.Text = "Chọn nhanh"
        Me.btnChonNhanh.UseVisualStyleBackColor = True
        '
        'txtTienCK
        '
        Me.txtTienCK.aaAcceptNextControl = True
        Me.txtTienCK.aaBorderLine = False
        Me.txtTienCK.aaCustomFormat = "##,##0.########"
        Me.txtTienCK.aaDecimalPoint = False
        Me.txtTienCK.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtTienCK.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTienCK.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtTienCK.aaFormatThousands = False
        Me.txtTienCK.aaLabel = "Tiền CK"
        Me.txtTienCK.aaLabelSize = 10
        Me.txtTienCK.aaLabelWidth = 60
        Me.txtTienCK.aaMultiline = False
        Me.txtTienCK.aaOnlyNumber = True
        Me.txtTienCK.aaReadOnly = False
        Me.txtTienCK.aaSelectAllFocus = True
        Me.txtTienCK.aaText = "0"
        Me.txtTienCK.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTienCK.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTienCK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTienCK.Location = New System.Drawing.Point(109, 5)
        Me.txtTienCK.Name = "txtTienCK"
        Me.txtTienCK.Size = New System.Drawing.Size(157, 24)
        Me.txtTienCK.TabIndex = 170
        Me.txtTienCK.Tag = "N"
        '
        'txtCK
        '
        Me.txtCK.aaAcceptNextControl = True
        Me.txtCK.aaBorderLine = False
        Me.txtCK.aaCustomFormat = "##,##0.########"
        Me.txtCK.aaDecimalPoint = False
        Me.txtCK.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtCK.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCK.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtCK.aaFormatThousands = False
        Me.txtCK.aaLabel = "%CK"
        Me.txtCK.aaLabelSize = 10
        Me.txtCK.aaLabelWidth = 40
        Me.txtCK.aaMultiline = False
        Me.txtCK.aaOnlyNumber = True
        Me.txtCK.aaReadOnly = False
        Me.txtCK.aaSelectAllFocus = True
        Me.txtCK.aaText = "0"
        Me.txtCK.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCK.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtCK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCK.Location = New System.Drawing.Point(5, 5)
        Me.txtCK.Name = "txtCK"
        Me.txtCK.Size = New System.Drawing.Size(102, 24)
        Me.txtCK.TabIndex = 169
        Me.txtCK.Tag = "N"
        '
        'S07F_KhuyenMaiMaHang
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.lnkRefesh)
        Me.Controls.Add(Me.btnF3)
        Me.Controls.Add(Me.btnF2)
        Me.Controls.Add(Me.btnF4)
        Me.Controls.Add(Me.btnF5)
        Me.Controls.Add(Me.txtID1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.g)
        Me.Name = "S07F_KhuyenMaiMaHang"
        Me.Text = "KHUYEN MAI THEO HANG HOA"
        Me.Controls.SetChildIndex(Me.g, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer1, 0)
        Me.Controls.SetChildIndex(Me.txtID1, 0)
        Me.Controls.SetChildIndex(Me.btnF5, 0)
        Me.Controls.SetChildIndex(Me.btnF4, 0)
        Me.Controls.SetChildIndex(Me.btnF2, 0)
        Me.Controls.SetChildIndex(Me.btnF3, 0)
        Me.Controls.SetChildIndex(Me.lnkRefesh, 0)
        Me.Controls.SetChildIndex(Me.btnF1, 0)
        Me.Controls.SetChildIndex(Me.btnF11, 0)
        Me.Controls.SetChildIndex(Me.btnESC, 0)
        Me.Controls.SetChildIndex(Me.SplitContainer2, 0)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.g, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lnkRefesh As System.Windows.Forms.LinkLabel
    Public WithEvents btnF3 As System.Windows.Forms.Button
    Public WithEvents btnF2 As System.Windows.Forms.Button
    Public WithEvents btnF4 As System.Windows.Forms.Button
    Public WithEvents btnF5 As System.Windows.Forms.Button
    Friend WithEvents txtID1 As sg_Controls.sg_TextBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dtpNgayBatDau As sg_Controls.sg_DateTimePicker
    Friend WithEvents txtTenKM_V As sg_Controls.sg_TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpNgayKetThuc As sg_Controls.sg_DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtID2 As sg_Controls.sg_TextBox
    Friend WithEvents txtGhiChu As sg_Controls.sg_TextBox
    Friend WithEvents cboMaNVLap As sg_Controls.sg_ComboTwoCol
    Friend WithEvents chkKetThuc As sg_Controls.sg_CheckBox
    Friend WithEvents g As sg_Controls.sg_Grid
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents cboNhomHang As sg_Controls.sg_ComboTwoCol
    Friend WithEvents txtCK As sg_Controls.sg_TextBox
    Friend WithEvents txtTienCK As sg_Controls.sg_TextBox
    Friend WithEvents btnChonNhanh As System.Windows.Forms.Button

End Class
