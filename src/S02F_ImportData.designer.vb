<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S02F_ImportData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(S02F_ImportData))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboSheet = New sg_Controls.sg_ComboTwoCol
        Me.btnImportDuLieu = New System.Windows.Forms.Button
        Me.txtDocDenViTri = New sg_Controls.sg_TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.txtDocTuViTri = New sg_Controls.sg_TextBox
        Me.txtDuongDan = New sg_Controls.sg_TextBox
        Me.radTonKhoDauKy = New System.Windows.Forms.RadioButton
        Me.radKhachHang = New System.Windows.Forms.RadioButton
        Me.radHangHoa = New System.Windows.Forms.RadioButton
        Me.g = New sg_Controls.sg_Grid
        Me.btnThoat = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.radBangGia = New System.Windows.Forms.RadioButton
        Me.cboBangGia = New sg_Controls.sg_ComboTwoCol
        Me.GroupBox1.SuspendLayout()
        CType(Me.g, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboBangGia)
        Me.GroupBox1.Controls.Add(Me.radBangGia)
        Me.GroupBox1.Controls.Add(Me.cboSheet)
        Me.GroupBox1.Controls.Add(Me.btnImportDuLieu)
        Me.GroupBox1.Controls.Add(Me.txtDocDenViTri)
        Me.GroupBox1.Controls.Add(Me.btnBrowse)
        Me.GroupBox1.Controls.Add(Me.txtDocTuViTri)
        Me.GroupBox1.Controls.Add(Me.txtDuongDan)
        Me.GroupBox1.Controls.Add(Me.radTonKhoDauKy)
        Me.GroupBox1.Controls.Add(Me.radKhachHang)
        Me.GroupBox1.Controls.Add(Me.radHangHoa)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(784, 123)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tùy chọn phần Import"
        '
        'cboSheet
        '
        Me.cboSheet.aaAcceptNextControl = True
        Me.cboSheet.aaBorderLine = False
        Me.cboSheet.aaCodeWidth = 100
        Me.cboSheet.aaField3 = ""
        Me.cboSheet.aaField4 = ""
        Me.cboSheet.aaField5 = ""
        Me.cboSheet.aaForeColorLabel = System.Drawing.Color.Black
        Me.cboSheet.aaLabel = "Chọn Sheet import"
        Me.cboSheet.aaLabelWidth = 120
        Me.cboSheet.aaListColWidth = "100,100,100,100"
        Me.cboSheet.aaMaxDropDownItems = 4
        Me.cboSheet.aaSelectIndex = -1
        Me.cboSheet.aaValueCode = ""
        Me.cboSheet.aaValueName = ""
        Me.cboSheet.aaVisibleAddNew = False
        Me.cboSheet.aaVisibleText = True
        Me.cboSheet.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboSheet.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.cboSheet.Location = New System.Drawing.Point(230, 38)
        Me.cboSheet.Name = "cboSheet"
        Me.cboSheet.Size = New System.Drawing.Size(489, 24)
        Me.cboSheet.TabIndex = 5
        '
        'btnImportDuLieu
        '
        Me.btnImportDuLieu.Location = New System.Drawing.Point(685, 61)
        Me.btnImportDuLieu.Name = "btnImportDuLieu"
        Me.btnImportDuLieu.Size = New System.Drawing.Size(97, 25)
        Me.btnImportDuLieu.TabIndex = 8
        Me.btnImportDuLieu.Text = "Import dữ liệu"
        Me.btnImportDuLieu.UseVisualStyleBackColor = True
        '
        'txtDocDenViTri
        '
        Me.txtDocDenViTri.aaAcceptNextControl = True
        Me.txtDocDenViTri.aaBorderLine = False
        Me.txtDocDenViTri.aaCustomFormat = "##,##0.########"
        Me.txtDocDenViTri.aaDecimalPoint = False
        Me.txtDocDenViTri.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtDocDenViTri.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDocDenViTri.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtDocDenViTri.aaFormatThousands = False
        Me.txtDocDenViTri.aaLabel = "Đọc đến vị trí"
        Me.txtDocDenViTri.aaLabelSize = 9
        Me.txtDocDenViTri.aaLabelWidth = 100
        Me.txtDocDenViTri.aaMultiline = False
        Me.txtDocDenViTri.aaOnlyNumber = False
        Me.txtDocDenViTri.aaReadOnly = False
        Me.txtDocDenViTri.aaSelectAllFocus = True
        Me.txtDocDenViTri.aaText = ""
        Me.txtDocDenViTri.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDocDenViTri.aaVisibleText = True
        Me.txtDocDenViTri.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDocDenViTri.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtDocDenViTri.Location = New System.Drawing.Point(458, 61)
        Me.txtDocDenViTri.Name = "txtDocDenViTri"
        Me.txtDocDenViTri.Size = New System.Drawing.Size(225, 24)
        Me.txtDocDenViTri.TabIndex = 7
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(722, 14)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(59, 25)
        Me.btnBrowse.TabIndex = 4
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'txtDocTuViTri
        '
        Me.txtDocTuViTri.aaAcceptNextControl = True
        Me.txtDocTuViTri.aaBorderLine = False
        Me.txtDocTuViTri.aaCustomFormat = "##,##0.########"
        Me.txtDocTuViTri.aaDecimalPoint = False
        Me.txtDocTuViTri.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtDocTuViTri.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDocTuViTri.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtDocTuViTri.aaFormatThousands = False
        Me.txtDocTuViTri.aaLabel = "Đọc từ vị trí"
        Me.txtDocTuViTri.aaLabelSize = 9
        Me.txtDocTuViTri.aaLabelWidth = 100
        Me.txtDocTuViTri.aaMultiline = False
        Me.txtDocTuViTri.aaOnlyNumber = False
        Me.txtDocTuViTri.aaReadOnly = False
        Me.txtDocTuViTri.aaSelectAllFocus = True
        Me.txtDocTuViTri.aaText = ""
        Me.txtDocTuViTri.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDocTuViTri.aaVisibleText = True
        Me.txtDocTuViTri.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDocTuViTri.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtDocTuViTri.Location = New System.Drawing.Point(250, 61)
        Me.txtDocTuViTri.Name = "txtDocTuViTri"
        Me.txtDocTuViTri.Size = New System.Drawing.Size(205, 24)
        Me.txtDocTuViTri.TabIndex = 6
        '
        'txtDuongDan
        '
        Me.txtDuongDan.aaAcceptNextControl = True
        Me.txtDuongDan.aaBorderLine = False
        Me.txtDuongDan.aaCustomFormat = "##,##0.########"
        Me.txtDuongDan.aaDecimalPoint = False
        Me.txtDuongDan.aaFontText = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtDuongDan.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDuongDan.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtDuongDan.aaFormatThousands = False
        Me.txtDuongDan.aaLabel = "Chọn file Excel cần import"
        Me.txtDuongDan.aaLabelSize = 9
        Me.txtDuongDan.aaLabelWidth = 170
        Me.txtDuongDan.aaMultiline = False
        Me.txtDuongDan.aaOnlyNumber = False
        Me.txtDuongDan.aaReadOnly = True
        Me.txtDuongDan.aaSelectAllFocus = True
        Me.txtDuongDan.aaText = ""
        Me.txtDuongDan.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDuongDan.aaVisibleText = True
        Me.txtDuongDan.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDuongDan.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.txtDuongDan.Location = New System.Drawing.Point(180, 15)
        Me.txtDuongDan.Name = "txtDuongDan"
        Me.txtDuongDan.Size = New System.Drawing.Size(539, 24)
        Me.txtDuongDan.TabIndex = 3
        '
        'radTonKhoDauKy
        '
        Me.radTonKhoDauKy.AutoSize = True
        Me.radTonKhoDauKy.Location = New System.Drawing.Point(6, 72)
        Me.radTonKhoDauKy.Name = "radTonKhoDauKy"
        Me.radTonKhoDauKy.Size = New System.Drawing.Size(115, 20)
        Me.radTonKhoDauKy.TabIndex = 2
        Me.radTonKhoDauKy.Text = "Tồn kho đầu kỳ"
        Me.radTonKhoDauKy.UseVisualStyleBackColor = True
        '
        'radKhachHang
        '
        Me.radKhachHang.AutoSize = True
        Me.radKhachHang.Location = New System.Drawing.Point(6, 45)
        Me.radKhachHang.Name = "radKhachHang"
        Me.radKhachHang.Size = New System.Drawing.Size(156, 20)
        Me.radKhachHang.TabIndex = 1
        Me.radKhachHang.Text = "Danh mục khách hàng"
        Me.radKhachHang.UseVisualStyleBackColor = True
        '
        'radHangHoa
        '
        Me.radHangHoa.AutoSize = True
        Me.radHangHoa.Checked = True
        Me.radHangHoa.Location = New System.Drawing.Point(6, 19)
        Me.radHangHoa.Name = "radHangHoa"
        Me.radHangHoa.Size = New System.Drawing.Size(142, 20)
        Me.radHangHoa.TabIndex = 0
        Me.radHangHoa.TabStop = True
        Me.radHangHoa.Text = "Danh mục hàng hóa"
        Me.radHangHoa.UseVisualStyleBackColor = True
        '
        'g
        '
        Me.g.aaColNotNull = ""
        Me.g.aaCopy = False
        Me.g.aaPaste = False
        Me.g.AllowEditing = False
        Me.g.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.g.ColumnInfo = resources.GetString("g.ColumnInfo")
        Me.g.DragMode = CType(2, C1.Win.C1FlexGrid.DragModeEnum)
        Me.g.ExtendLastCol = True
        Me.g.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.g.Location = New System.Drawing.Point(5, 135)
        Me.g.Name = "g"
        Me.g.Rows.DefaultSize = 20
        Me.g.Size = New System.Drawing.Size(781, 393)
        Me.g.StyleInfo = resources.GetString("g.StyleInfo")
        Me.g.TabIndex = 2
        '
        'btnThoat
        '
        Me.btnThoat.Location = New System.Drawing.Point(709, 536)
        Me.btnThoat.Name = "btnThoat"
        Me.btnThoat.Size = New System.Drawing.Size(75, 25)
        Me.btnThoat.TabIndex = 1
        Me.btnThoat.Text = "Thoát"
        Me.btnThoat.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(470, 534)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 25)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Lưu"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'radBangGia
        '
        Me.radBangGia.AutoSize = True
        Me.radBangGia.Location = New System.Drawing.Point(6, 99)
        Me.radBangGia.Name = "radBangGia"
        Me.radBangGia.Size = New System.Drawing.Size(77, 20)
        Me.radBangGia.TabIndex = 9
        Me.radBangGia.Text = "Bảng giá"
        Me.radBangGia.UseVisualStyleBackColor = True
        '
        'cboBangGia
        '
        Me.cboBangGia.aaAcceptNextControl = True
        Me.cboBangGia.aaBorderLine = False
        Me.cboBangGia.aaCodeWidth = 100
        Me.cboBangGia.aaField3 = ""
        Me.cboBangGia.aaField4 = ""
        Me.cboBangGia.aaField5 = ""
        Me.cboBangGia.aaForeColorLabel = System.Drawing.Color.Black
        Me.cboBangGia.aaLabel = "Bảng giá"
        Me.cboBangGia.aaLabelWidth = 120
        Me.cboBangGia.aaListColWidth = "100,100,100,100"
        Me.cboBangGia.aaMaxDropDownItems = 4
        Me.cboBangGia.aaSelectIndex = -1
        Me.cboBangGia.aaValueCode = ""
        Me.cboBangGia.aaValueName = ""
        Me.cboBangGia.aaVisibleAddNew = False
        Me.cboBangGia.aaVisibleText = True
        Me.cboBangGia.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboBangGia.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(163, Byte))
        Me.cboBangGia.Location = New System.Drawing.Point(230, 84)
        Me.cboBangGia.Name = "cboBangGia"
        Me.cboBangGia.Size = New System.Drawing.Size(489, 24)
        Me.cboBangGia.TabIndex = 10
        '
        'S02F_ImportData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnThoat)
        Me.Controls.Add(Me.g)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "S02F_ImportData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IMPORT DATA"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.g, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radTonKhoDauKy As System.Windows.Forms.RadioButton
    Friend WithEvents radKhachHang As System.Windows.Forms.RadioButton
    Friend WithEvents radHangHoa As System.Windows.Forms.RadioButton
    Friend WithEvents txtDuongDan As sg_Controls.sg_TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtDocDenViTri As sg_Controls.sg_TextBox
    Friend WithEvents txtDocTuViTri As sg_Controls.sg_TextBox
    Friend WithEvents btnImportDuLieu As System.Windows.Forms.Button
    Friend WithEvents g As sg_Controls.sg_Grid
    Friend WithEvents btnThoat As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents cboSheet As sg_Controls.sg_ComboTwoCol
    Friend WithEvents radBangGia As System.Windows.Forms.RadioButton
    Friend WithEvents cboBangGia As sg_Controls.sg_ComboTwoCol
End Class
