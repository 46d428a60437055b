<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S07F_BK_TheVip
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(S07F_BK_TheVip))
        Me.txtTenKM = New sg_Controls.sg_TextBox
        Me.g = New sg_Controls.sg_Grid
        Me.btnF3 = New System.Windows.Forms.Button
        Me.btnF2 = New System.Windows.Forms.Button
        Me.btnF6 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.panChiTiet = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.g1 = New sg_Controls.sg_Grid
        Me.btnMoRong = New System.Windows.Forms.Button
        CType(Me.g, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panChiTiet.SuspendLayout()
        CType(Me.g1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnESC
        '
        Me.btnESC.Location = New System.Drawing.Point(714, 533)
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
        Me.txtTenKM.aaLabel = "Tên KM/Dien Thoai"
        Me.txtTenKM.aaLabelSize = 10
        Me.txtTenKM.aaLabelWidth = 130
        Me.txtTenKM.aaMultiline = False
        Me.txtTenKM.aaOnlyNumber = False
        Me.txtTenKM.aaReadOnly = False
        Me.txtTenKM.aaSelectAllFocus = True
        Me.txtTenKM.aaText = ""
        Me.txtTenKM.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTenKM.aaVisibleText = True
        Me.txtTenKM.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTenKM.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtTenKM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTenKM.Location = New System.Drawing.Point(5, 534)
        Me.txtTenKM.Name = "txtTenKM"
        Me.txtTenKM.Size = New System.Drawing.Size(338, 24)
        Me.txtTenKM.TabIndex = 82
        '
        'g
        '
        Me.g.aaColNotNull = ""
        Me.g.aaCopy = False
        Me.g.aaPaste = False
        Me.g.AllowEditing = False
        Me.g.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.g.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Flat
        Me.g.ColumnInfo = resources.GetString("g.ColumnInfo")
        Me.g.DragMode = C1.Win.C1FlexGrid.DragModeEnum.Automatic
        Me.g.ExtendLastCol = True
        Me.g.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.g.Location = New System.Drawing.Point(5, 24)
        Me.g.Name = "g"
        Me.g.Rows.DefaultSize = 20
        Me.g.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.g.Size = New System.Drawing.Size(775, 503)
        Me.g.StyleInfo = resources.GetString("g.StyleInfo")
        Me.g.TabIndex = 76
        '
        'btnF3
        '
        Me.btnF3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF3.Image = CType(resources.GetObject("btnF3.Image"), System.Drawing.Image)
        Me.btnF3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF3.Location = New System.Drawing.Point(601, 533)
        Me.btnF3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnF3.Name = "btnF3"
        Me.btnF3.Size = New System.Drawing.Size(65, 25)
        Me.btnF3.TabIndex = 79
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
        Me.btnF2.Location = New System.Drawing.Point(547, 533)
        Me.btnF2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnF2.Name = "btnF2"
        Me.btnF2.Size = New System.Drawing.Size(53, 25)
        Me.btnF2.TabIndex = 78
        Me.btnF2.Text = "Sửa"
        Me.btnF2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnF2.UseVisualStyleBackColor = True
        '
        'btnF6
        '
        Me.btnF6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnF6.Image = CType(resources.GetObject("btnF6.Image"), System.Drawing.Image)
        Me.btnF6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnF6.Location = New System.Drawing.Point(493, 533)
        Me.btnF6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnF6.Name = "btnF6"
        Me.btnF6.Size = New System.Drawing.Size(53, 25)
        Me.btnF6.TabIndex = 77
        Me.btnF6.Text = "Tìm"
        Me.btnF6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnF6.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(297, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(444, 17)
        Me.Label2.TabIndex = 80
        Me.Label2.Tag = "s"
        Me.Label2.Text = "Nhấn đôi chuột lên lưới hoặc nhấn phím F2 để chỉnh sửa chứng từ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panChiTiet
        '
        Me.panChiTiet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panChiTiet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panChiTiet.Controls.Add(Me.Label1)
        Me.panChiTiet.Controls.Add(Me.g1)
        Me.panChiTiet.Location = New System.Drawing.Point(37, 117)
        Me.panChiTiet.Name = "panChiTiet"
        Me.panChiTiet.Size = New System.Drawing.Size(733, 391)
        Me.panChiTiet.TabIndex = 83
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Thông tin chi tiết về thẻ Vip"
        '
        'g1
        '
        Me.g1.aaColNotNull = ""
        Me.g1.aaCopy = False
        Me.g1.aaPaste = False
        Me.g1.AllowEditing = False
        Me.g1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Flat
        Me.g1.ColumnInfo = resources.GetString("g1.ColumnInfo")
        Me.g1.DragMode = C1.Win.C1FlexGrid.DragModeEnum.Automatic
        Me.g1.ExtendLastCol = True
        Me.g1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.g1.Location = New System.Drawing.Point(3, 28)
        Me.g1.Name = "g1"
        Me.g1.Rows.DefaultSize = 20
        Me.g1.Size = New System.Drawing.Size(725, 358)
        Me.g1.StyleInfo = resources.GetString("g1.StyleInfo")
        Me.g1.TabIndex = 0
        '
        'btnMoRong
        '
        Me.btnMoRong.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMoRong.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoRong.Image = CType(resources.GetObject("btnMoRong.Image"), System.Drawing.Image)
        Me.btnMoRong.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMoRong.Location = New System.Drawing.Point(393, 533)
        Me.btnMoRong.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMoRong.Name = "btnMoRong"
        Me.btnMoRong.Size = New System.Drawing.Size(69, 25)
        Me.btnMoRong.TabIndex = 87
        Me.btnMoRong.Text = "Mở rộng"
        Me.btnMoRong.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnMoRong.UseVisualStyleBackColor = True
        '
        'S07F_BK_TheVip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.btnMoRong)
        Me.Controls.Add(Me.panChiTiet)
        Me.Controls.Add(Me.g)
        Me.Controls.Add(Me.txtTenKM)
        Me.Controls.Add(Me.btnF3)
        Me.Controls.Add(Me.btnF2)
        Me.Controls.Add(Me.btnF6)
        Me.Controls.Add(Me.Label2)
        Me.Name = "S07F_BK_TheVip"
        Me.Text = "DANH SACH THE VIP"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.btnF1, 0)
        Me.Controls.SetChildIndex(Me.btnF11, 0)
        Me.Controls.SetChildIndex(Me.btnESC, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.btnF6, 0)
        Me.Controls.SetChildIndex(Me.btnF2, 0)
        Me.Controls.SetChildIndex(Me.btnF3, 0)
        Me.Controls.SetChildIndex(Me.txtTenKM, 0)
        Me.Controls.SetChildIndex(Me.g, 0)
        Me.Controls.SetChildIndex(Me.panChiTiet, 0)
        Me.Controls.SetChildIndex(Me.btnMoRong, 0)
        CType(Me.g, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panChiTiet.ResumeLayout(False)
        Me.panChiTiet.PerformLayout()
        CType(Me.g1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtTenKM As sg_Controls.sg_TextBox
    Friend WithEvents g As sg_Controls.sg_Grid
    Public WithEvents btnF3 As System.Windows.Forms.Button
    Public WithEvents btnF2 As System.Windows.Forms.Button
    Public WithEvents btnF6 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents panChiTiet As System.Windows.Forms.Panel
    Friend WithEvents g1 As sg_Controls.sg_Grid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents btnMoRong As System.Windows.Forms.Button
End Class
