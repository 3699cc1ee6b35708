<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S02F_DoiMaDanhMuc
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(S02F_DoiMaDanhMuc))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.radBan = New System.Windows.Forms.RadioButton
        Me.radKhachHang = New System.Windows.Forms.RadioButton
        Me.radHangHoa = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSearch = New sg_Controls.sg_TextBox
        Me.btnESC = New System.Windows.Forms.Button
        Me.btnF4 = New System.Windows.Forms.Button
        Me.g = New sg_Controls.sg_Grid
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.btnKiemTra = New System.Windows.Forms.Button
        Me.LnkRefresh = New System.Windows.Forms.LinkLabel
        Me.GroupBox1.SuspendLayout()
        CType(Me.g, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radBan)
        Me.GroupBox1.Controls.Add(Me.radKhachHang)
        Me.GroupBox1.Controls.Add(Me.radHangHoa)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(343, 54)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Đổi mã danh mục"
        '
        'radBan
        '
        Me.radBan.AutoSize = True
        Me.radBan.Location = New System.Drawing.Point(108, 22)
        Me.radBan.Name = "radBan"
        Me.radBan.Size = New System.Drawing.Size(112, 20)
        Me.radBan.TabIndex = 2
        Me.radBan.Text = "Danh mục bàn"
        Me.radBan.UseVisualStyleBackColor = True
        Me.radBan.Visible = False
        '
        'radKhachHang
        '
        Me.radKhachHang.AutoSize = True
        Me.radKhachHang.Location = New System.Drawing.Point(244, 21)
        Me.radKhachHang.Name = "radKhachHang"
        Me.radKhachHang.Size = New System.Drawing.Size(96, 20)
        Me.radKhachHang.TabIndex = 1
        Me.radKhachHang.Text = "Khách hàng"
        Me.radKhachHang.UseVisualStyleBackColor = True
        Me.radKhachHang.Visible = False
        '
        'radHangHoa
        '
        Me.radHangHoa.AutoSize = True
        Me.radHangHoa.Checked = True
        Me.radHangHoa.Location = New System.Drawing.Point(13, 22)
        Me.radHangHoa.Name = "radHangHoa"
        Me.radHangHoa.Size = New System.Drawing.Size(85, 20)
        Me.radHangHoa.TabIndex = 0
        Me.radHangHoa.TabStop = True
        Me.radHangHoa.Text = "Hàng hóa"
        Me.radHangHoa.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(355, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(254, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Nhập mã hoặc tên nhấn Enter để tìm kiếm"
        '
        'txtSearch
        '
        Me.txtSearch.aaAcceptNextControl = True
        Me.txtSearch.aaBorderLine = False
        Me.txtSearch.aaCustomFormat = "##,##0.########"
        Me.txtSearch.aaDecimalPoint = False
        Me.txtSearch.aaFontText = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSearch.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtSearch.aaFormatThousands = False
        Me.txtSearch.aaLabel = "Từ khóa tìm kiếm"
        Me.txtSearch.aaLabelSize = 10
        Me.txtSearch.aaLabelWidth = 120
        Me.txtSearch.aaMultiline = False
        Me.txtSearch.aaOnlyNumber = False
        Me.txtSearch.aaReadOnly = False
        Me.txtSearch.aaSelectAllFocus = True
        Me.txtSearch.aaText = "Chương trình đã hết hạn dùng thử!"
        Me.txtSearch.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSearch.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(9, 65)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(340, 24)
        Me.txtSearch.TabIndex = 6
        '
        'btnESC
        '
        Me.btnESC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom + System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnESC.Location = New System.Drawing.Point(698, 533)
        Me.btnESC.Name = "btnESC"
        Me.btnESC.Size = New System.Drawing.Size(82, 25)
        Me.btnESC.TabIndex = 10
        Me.btnESC.Text = "ESC-Thoát"
        Me.btnESC.UseVisualStyleBackColor = True
        '
        'btnF4
        '
        Me.btnF4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom + System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnF4.Location = New System.Drawing.Point(584, 533)
        Me.btnF4.Name = "btnF4"
        Me.btnF4.Size = New System.Drawing.Size(82, 25)
        Me.btnF4.TabIndex = 9
        Me.btnF4.Text = "F4-Lưu"
        Me.btnF4.UseVisualStyleBackColor = True
        '
        'g
        '
        Me.g.aaColNotNull = ""
        Me.g.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.g.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.g.ColumnInfo = resources.GetString("g.ColumnInfo")
        Me.g.ExtendLastCol = True
        Me.g.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.g.Location = New System.Drawing.Point(12, 95)
        Me.g.Name = "g"
        Me.g.Rows.DefaultSize = 20
        Me.g.Size = New System.Drawing.Size(772, 409)
        Me.g.StyleInfo = resources.GetString("g.StyleInfo")
        Me.g.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(358, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(422, 50)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Lưu ý: Bạn hãy đóng chương trình liên quan trước khi cập nhật mã danh mục mới."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(79, 513)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(251, 16)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Những hàng hóa sẽ đổi qua mã mới"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(79, 542)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(313, 16)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Những hàng hóa có mã trùng nhau(Ghép mã)"
        '
        'TextBox2
        '
        Me.TextBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox2.BackColor = System.Drawing.Color.Orange
        Me.TextBox2.Location = New System.Drawing.Point(6, 510)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.Size = New System.Drawing.Size(67, 22)
        Me.TextBox2.TabIndex = 19
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.Color.Red
        Me.TextBox1.Location = New System.Drawing.Point(6, 540)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(67, 22)
        Me.TextBox1.TabIndex = 18
        '
        'btnKiemTra
        '
        Me.btnKiemTra.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnKiemTra.Location = New System.Drawing.Point(435, 533)
        Me.btnKiemTra.Name = "btnKiemTra"
        Me.btnKiemTra.Size = New System.Drawing.Size(106, 25)
        Me.btnKiemTra.TabIndex = 17
        Me.btnKiemTra.Text = "Kiểm tra dữ liệu"
        Me.btnKiemTra.UseVisualStyleBackColor = True
        '
        'LnkRefresh
        '
        Me.LnkRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LnkRefresh.AutoSize = True
        Me.LnkRefresh.Location = New System.Drawing.Point(683, 73)
        Me.LnkRefresh.Name = "LnkRefresh"
        Me.LnkRefresh.Size = New System.Drawing.Size(97, 16)
        Me.LnkRefresh.TabIndex = 22
        Me.LnkRefresh.TabStop = True
        Me.LnkRefresh.Text = "Refresh dữ liệu"
        '
        'S02F_DoiMaDanhMuc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.LnkRefresh)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btnKiemTra)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnESC)
        Me.Controls.Add(Me.btnF4)
        Me.Controls.Add(Me.g)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "S02F_DoiMaDanhMuc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DOI MA DANH MUC"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.g, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radKhachHang As System.Windows.Forms.RadioButton
    Friend WithEvents radHangHoa As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSearch As sg_Controls.sg_TextBox
    Friend WithEvents btnESC As System.Windows.Forms.Button
    Friend WithEvents btnF4 As System.Windows.Forms.Button
    Friend WithEvents g As sg_Controls.sg_Grid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents radBan As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btnKiemTra As System.Windows.Forms.Button
    Friend WithEvents LnkRefresh As System.Windows.Forms.LinkLabel
End Class
