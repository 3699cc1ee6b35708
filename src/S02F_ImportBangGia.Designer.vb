<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class S02F_ImportBangGia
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(S02F_ImportBangGia))
        Me.btnImport = New System.Windows.Forms.Button
        Me.g = New sg_Controls.sg_Grid
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.cboPriceID = New sg_Controls.sg_ComboTwoCol
        Me.txtDocViTriDen = New sg_Controls.sg_TextBox
        Me.txtDocViTriTu = New sg_Controls.sg_TextBox
        Me.txtLocation = New sg_Controls.sg_TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnThoat = New System.Windows.Forms.Button
        CType(Me.g, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(720, 37)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(60, 25)
        Me.btnImport.TabIndex = 41
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'g
        '
        Me.g.aaColNotNull = ""
        Me.g.AllowEditing = False
        Me.g.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.g.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.g.ColumnInfo = resources.GetString("g.ColumnInfo")
        Me.g.ExtendLastCol = True
        Me.g.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.g.Location = New System.Drawing.Point(6, 65)
        Me.g.Name = "g"
        Me.g.Rows.DefaultSize = 20
        Me.g.Size = New System.Drawing.Size(780, 446)
        Me.g.StyleInfo = resources.GetString("g.StyleInfo")
        Me.g.TabIndex = 40
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(720, 7)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(60, 25)
        Me.btnBrowse.TabIndex = 39
        Me.btnBrowse.Text = "Browse"
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'cboPriceID
        '
        Me.cboPriceID.aaAcceptNextControl = True
        Me.cboPriceID.aaBorderLine = False
        Me.cboPriceID.aaCodeWidth = 100
        Me.cboPriceID.aaForeColorLabel = System.Drawing.Color.Black
        Me.cboPriceID.aaLabel = "Bảng giá"
        Me.cboPriceID.aaLabelWidth = 85
        Me.cboPriceID.aaMaxDropDownItems = 6
        Me.cboPriceID.aaSelectIndex = -1
        Me.cboPriceID.aaValueCode = ""
        Me.cboPriceID.aaValueName = ""
        Me.cboPriceID.aaVisibleAddNew = False
        Me.cboPriceID.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboPriceID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboPriceID.Location = New System.Drawing.Point(318, 38)
        Me.cboPriceID.Name = "cboPriceID"
        Me.cboPriceID.Size = New System.Drawing.Size(384, 24)
        Me.cboPriceID.TabIndex = 38
        '
        'txtDocViTriDen
        '
        Me.txtDocViTriDen.aaAcceptNextControl = True
        Me.txtDocViTriDen.aaBorderLine = False
        Me.txtDocViTriDen.aaCustomFormat = "##,##0.########"
        Me.txtDocViTriDen.aaDecimalPoint = False
        Me.txtDocViTriDen.aaFontText = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocViTriDen.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDocViTriDen.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtDocViTriDen.aaFormatThousands = False
        Me.txtDocViTriDen.aaLabel = "Đọc vị trí đến"
        Me.txtDocViTriDen.aaLabelSize = 10
        Me.txtDocViTriDen.aaLabelWidth = 100
        Me.txtDocViTriDen.aaMultiline = False
        Me.txtDocViTriDen.aaOnlyNumber = False
        Me.txtDocViTriDen.aaReadOnly = False
        Me.txtDocViTriDen.aaSelectAllFocus = True
        Me.txtDocViTriDen.aaText = ""
        Me.txtDocViTriDen.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDocViTriDen.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDocViTriDen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocViTriDen.Location = New System.Drawing.Point(163, 38)
        Me.txtDocViTriDen.Name = "txtDocViTriDen"
        Me.txtDocViTriDen.Size = New System.Drawing.Size(154, 24)
        Me.txtDocViTriDen.TabIndex = 37
        '
        'txtDocViTriTu
        '
        Me.txtDocViTriTu.aaAcceptNextControl = True
        Me.txtDocViTriTu.aaBorderLine = False
        Me.txtDocViTriTu.aaCustomFormat = "##,##0.########"
        Me.txtDocViTriTu.aaDecimalPoint = False
        Me.txtDocViTriTu.aaFontText = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocViTriTu.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDocViTriTu.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtDocViTriTu.aaFormatThousands = False
        Me.txtDocViTriTu.aaLabel = "Đọc vị trí từ"
        Me.txtDocViTriTu.aaLabelSize = 10
        Me.txtDocViTriTu.aaLabelWidth = 100
        Me.txtDocViTriTu.aaMultiline = False
        Me.txtDocViTriTu.aaOnlyNumber = False
        Me.txtDocViTriTu.aaReadOnly = False
        Me.txtDocViTriTu.aaSelectAllFocus = True
        Me.txtDocViTriTu.aaText = ""
        Me.txtDocViTriTu.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDocViTriTu.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDocViTriTu.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocViTriTu.Location = New System.Drawing.Point(12, 38)
        Me.txtDocViTriTu.Name = "txtDocViTriTu"
        Me.txtDocViTriTu.Size = New System.Drawing.Size(150, 24)
        Me.txtDocViTriTu.TabIndex = 36
        '
        'txtLocation
        '
        Me.txtLocation.aaAcceptNextControl = True
        Me.txtLocation.aaBorderLine = False
        Me.txtLocation.aaCustomFormat = "##,##0.########"
        Me.txtLocation.aaDecimalPoint = False
        Me.txtLocation.aaFontText = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocation.aaForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLocation.aaForeColorLabel = System.Drawing.Color.Black
        Me.txtLocation.aaFormatThousands = False
        Me.txtLocation.aaLabel = "Chọn đường dẫn chứa file Excel cần import"
        Me.txtLocation.aaLabelSize = 10
        Me.txtLocation.aaLabelWidth = 280
        Me.txtLocation.aaMultiline = False
        Me.txtLocation.aaOnlyNumber = False
        Me.txtLocation.aaReadOnly = True
        Me.txtLocation.aaSelectAllFocus = True
        Me.txtLocation.aaText = ""
        Me.txtLocation.aaTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLocation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocation.Location = New System.Drawing.Point(12, 8)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(690, 24)
        Me.txtLocation.TabIndex = 35
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(472, 527)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 25)
        Me.btnSave.TabIndex = 42
        Me.btnSave.Text = "Lưu"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnThoat
        '
        Me.btnThoat.Location = New System.Drawing.Point(711, 529)
        Me.btnThoat.Name = "btnThoat"
        Me.btnThoat.Size = New System.Drawing.Size(75, 25)
        Me.btnThoat.TabIndex = 43
        Me.btnThoat.Text = "Thoát"
        Me.btnThoat.UseVisualStyleBackColor = True
        '
        'S02F_ImportBangGia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnThoat)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.g)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.cboPriceID)
        Me.Controls.Add(Me.txtDocViTriDen)
        Me.Controls.Add(Me.txtDocViTriTu)
        Me.Controls.Add(Me.txtLocation)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.Name = "S02F_ImportBangGia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "S02F_ImportBangGia"
        CType(Me.g, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents g As sg_Controls.sg_Grid
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents cboPriceID As sg_Controls.sg_ComboTwoCol
    Friend WithEvents txtDocViTriDen As sg_Controls.sg_TextBox
    Friend WithEvents txtDocViTriTu As sg_Controls.sg_TextBox
    Friend WithEvents txtLocation As sg_Controls.sg_TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnThoat As System.Windows.Forms.Button
End Class
