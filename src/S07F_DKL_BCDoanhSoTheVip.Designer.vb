<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S07F_DKL_BCDoanhSoTheVip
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(S07F_DKL_BCDoanhSoTheVip))
        Me.cboTheVip = New sg_Controls.sg_ComboTwoCol()
        Me.txtTenKH = New sg_Controls.sg_TextBox()
        Me.btnBoQua = New System.Windows.Forms.Button()
        Me.btnNhan = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnF1
        '
        Me.btnF1.Location = New System.Drawing.Point(393, -1)
        '
        'btnF11
        '
        Me.btnF11.Location = New System.Drawing.Point(370, -1)
        '
        'btnESC
        '
        Me.btnESC.Location = New System.Drawing.Point(346, 209)
        Me.btnESC.Visible = False
        '
        'cboTheVip
        '
        Me.cboTheVip.aaAcceptNextControl = True
        Me.cboTheVip.aaBorderLine = False
        Me.cboTheVip.aaCodeWidth = 100
        Me.cboTheVip.aaForeColorLabel = System.Drawing.Color.Black
        Me.cboTheVip.aaLabel = "Thẻ Vip"
        Me.cboTheVip.aaLabelWidth = 80
        Me.cboTheVip.aaMaxDropDownItems = 6
        Me.cboTheVip.aaSelectIndex = -1
        Me.cboTheVip.aaValueCode = ""
        Me.cboTheVip.aaValueName = ""
        Me.cboTheVip.aaVisibleAddNew = False
        Me.cboTheVip.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboTheVip.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.cboTheVip.Location = New System.Drawing.Point(12, 13)
        Me.cboTheVip.Name = "cboTheVip"
        Me.cboTheVip.Size = New System.Drawing.Size(382, 24)
        Me.cboTheVip.TabIndex = 70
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
        Me.txtTenKH.Location = New System.Drawing.Point(12, 36)
        Me.txtTenKH.Name = "txtTenKH"
        Me.txtTenKH.Size = New System.Drawing.Size(382, 24)
        Me.txtTenKH.TabIndex = 72
        '
        'btnBoQua
        '
        Me.btnBoQua.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBoQua.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBoQua.Image = CType(resources.GetObject("btnBoQua.Image"), System.Drawing.Image)
        Me.btnBoQua.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBoQua.Location = New System.Drawing.Point(71, 209)
        Me.btnBoQua.Margin = New System.Windows.Forms.Padding(4)
        Me.btnBoQua.Name = "btnBoQua"
        Me.btnBoQua.Size = New System.Drawing.Size(64, 25)
        Me.btnBoQua.TabIndex = 80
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
        Me.btnNhan.Location = New System.Drawing.Point(5, 209)
        Me.btnNhan.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNhan.Name = "btnNhan"
        Me.btnNhan.Size = New System.Drawing.Size(64, 25)
        Me.btnNhan.TabIndex = 79
        Me.btnNhan.Tag = "s"
        Me.btnNhan.Text = "Nhận"
        Me.btnNhan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNhan.UseVisualStyleBackColor = True
        '
        'S07F_DKL_BCDoanhSoTheVip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(416, 239)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnBoQua)
        Me.Controls.Add(Me.btnNhan)
        Me.Controls.Add(Me.txtTenKH)
        Me.Controls.Add(Me.cboTheVip)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "S07F_DKL_BCDoanhSoTheVip"
        Me.Text = "S07F_DKL_BCDoanhSoTheVip"
        Me.Controls.SetChildIndex(Me.btnF1, 0)
        Me.Controls.SetChildIndex(Me.btnF11, 0)
        Me.Controls.SetChildIndex(Me.btnESC, 0)
        Me.Controls.SetChildIndex(Me.cboTheVip, 0)
        Me.Controls.SetChildIndex(Me.txtTenKH, 0)
        Me.Controls.SetChildIndex(Me.btnNhan, 0)
        Me.Controls.SetChildIndex(Me.btnBoQua, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboTheVip As sg_Controls.sg_ComboTwoCol
    Friend WithEvents txtTenKH As sg_Controls.sg_TextBox
    Public WithEvents btnBoQua As System.Windows.Forms.Button
    Public WithEvents btnNhan As System.Windows.Forms.Button
End Class
