' Imports rows from a chosen range of an Excel sheet into one of four database tables: products,
' customers, opening stock or a price list, picked by a radio button. On load, GetData queries the
' target table only for its column layout, clears the rows and binds the empty table, then
' setupform caches the group, department and warehouse lookups and the price list choices.
' Browsing fills the sheet list, the import button reads the given range into the bound source,
' and Save merges those rows into freshly loaded tables before save writes them back in one
' transaction. The radio handlers reload the layout only after the first load has set isLoadData.
Imports System.Windows.Forms
Public Class S02F_ImportData
    ''' <summary>
    ''' dtItem holds the target table; the other four are lookups that setupform loads and that
    ''' btnSave_Click extends with codes met in the sheet, so setupform must run before any Save.
    ''' </summary>
    Dim dtItem, dtNhomHang, dtNhomKH, dtBoPhan, dtKhoHang As DataTable
    ''' <summary>
    ''' Stays False until GetData has bound a table once, so the radio handlers do nothing before
    ''' the Load handler has run.
    ''' </summary>
    Dim isLoadData As Boolean = False
    ''' <summary>
    ''' Holds the price list choices as Code and Name; the chosen Code is later used as the name of
    ''' a column in S00T_BangGia.
    ''' </summary>
    Dim dtCol As DataTable

#Region "Khoi Tao"
    Public Sub New()
        InitializeComponent()
        dtItem = New DataTable
        dtNhomHang = New DataTable
        dtNhomKH = New DataTable
        dtBoPhan = New DataTable
        ' A new connection object is stored in MdImport.obj before any query on the form runs.
        MdImport.obj = New sys_ConData.sys_ConData
    End Sub
#End Region

#Region "Ham chung"
    ''' <summary>
    ''' Lay dong co gia tri tren grid
    ''' Neu khong co tra ve -1
    ''' </summary>
    Private Function GetRowIndex(ByVal dt As DataTable, ByVal strColName As String, ByVal strID As String) As Integer
        Try
            Dim i, RowIndex As Integer
            RowIndex = -1
            For i = 0 To dt.Rows.Count - 1
                ' Compares case-insensitively and keeps the first match, so strID "ab1" finds a
                ' cell holding "AB1"; -1 means no row matched.
                If strID.ToLower() = dt.Rows(i).Item(strColName).ToString().ToLower() Then
                    RowIndex = i
                    Exit For
                End If
            Next
            Return RowIndex
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Lay vi tri dong bat dau import
    ''' VD: a1; a2; b3
    ''' </summary>
    Function GetRowBeginImport(ByVal strRange As String) As String
        Try
            Dim strObj As String = ""
            Dim strText As String = ""
            Dim strNumber As String = ""
            ' Letters and digits are gathered separately wherever they appear, so "AB12" splits
            ' into "AB" and "12".
            For i = 0 To strRange.Length - 1
                If IsNumeric(strRange.Substring(i, 1)) Then
                    strNumber += strRange.Substring(i, 1)
                Else
                    strText += strRange.Substring(i, 1)
                End If
            Next
            ' The result is the letters followed by the row number minus one: "B3" gives "B2" and
            ' "a1" gives "a0". A reference with no digits makes Integer.Parse throw, and the error
            ' is rethrown.
            strObj = strText & (Integer.Parse(strNumber) - 1).ToString()
            Return strObj
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    Private Sub GetData()
        Try
            ' Each query adds STTu and blank helper columns, such as group, department and
            ' warehouse names or the three customer flags, which the sheet supplies but the stored
            ' table lacks; the price list query joins the product name instead.
            If radHangHoa.Checked Then
                dtItem = obj.ExecQuery_ReturnTable("Select STTu= 1,*,TenNhomHang = '' from S00T_HangHoa")
            ElseIf radKhachHang.Checked Then
                dtItem = obj.ExecQuery_ReturnTable("Select STTu= 1,*,NhanVien = convert(bit,0),NguoiMua = convert(bit,0), NguoiBan = convert(bit,0),TenNhomKH = '',TenBoPhan = '' from S00T_KhachHang")
            ElseIf radTonKhoDauKy.Checked Then
                dtItem = obj.ExecQuery_ReturnTable("Select STTu= 1,*,TenHang = '',TenKho = '' from S00T_DKTonKho")
            ElseIf radBangGia.Checked Then
                dtItem = obj.ExecQuery_ReturnTable("Select STTu = 1,a.*,TenHang = b.TenHang_V from S00T_BangGia a left outer join S00T_HangHoa b on a.MaHang = b.MaHang")
            End If
            ' Only the schema is kept, so before any import the bound table shows the column names
            ' that btnSave_Click will later read from the sheet data.
            dtItem.Rows.Clear()
            g.Redraw = False
            g.DataSource = dtItem
            isLoadData = True
            ' formatgrid runs after isLoadData is set, so if formatting throws, the message box
            ' reports the error while the flag stays True.
            formatgrid()
            g.Redraw = True
        Catch ex As Exception
            MessageBox.Show("Lỗi:" & ex.Message)
        End Try

    End Sub

    Private Function LayDMBangGia() As DataTable
        Try
            ' Code and Name are aliases, the shape setupform gives cboBangGia.
            obj.Add_NewCommand("Select Code = MaBG,Name = TenBG_V from S00T_DMBangGia", sys_ConData.sys_ConData.cmdType.TextCommand)
            Dim dt As DataTable = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
            Return dt
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Ham giao dien"
    Private Sub formatgrid()
        Try
            g.AllowEditing = False
            ' Stored layouts are keyed by form and radio name. The price list option has no key,
            ' so no layout is applied for it here and none is saved in the KeyDown handler.
            If radHangHoa.Checked Then
                sys_Utility.sys_Utility.SetFormatGrid(g, "S02F_ImportData.radHangHoa", obj, "v")
            ElseIf radKhachHang.Checked Then
                sys_Utility.sys_Utility.SetFormatGrid(g, "S02F_ImportData.radKhachHang", obj, "v")
            ElseIf radTonKhoDauKy.Checked Then
                sys_Utility.sys_Utility.SetFormatGrid(g, "S02F_ImportData.radTonKhoDauKy", obj, "v")
            End If
            Dim c As Integer = 0
            For c = g.Cols.Fixed To g.Cols.Count - 1
                ' Any column from 0 to 5 wide is hidden, so a stored layout hides a column by
                ' narrowing it: a width of 3 hides it, 6 shows it, and a negative width leaves it
                ' visible.
                If g.Cols(c).Width >= 0 And g.Cols(c).Width <= 5 Then
                    g.Cols(c).Visible = False
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub setupform()
        Try
            ' Loaded once per form load and reused by every Save; rows that Save adds stay in
            ' these tables, so a second Save in the same session does not add those codes again.
            dtNhomHang = obj.ExecQuery_ReturnTable("Select * from S00T_NhomHang")
            dtNhomKH = obj.ExecQuery_ReturnTable("Select * from S00T_NhomKH")
            dtBoPhan = obj.ExecQuery_ReturnTable("Select * from S00T_BoPhan")
            dtKhoHang = obj.ExecQuery_ReturnTable("Select * from S00T_DMKho")
            dtCol = LayDMBangGia()
            Me.cboBangGia.aaDataSource = dtCol
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#Region "Su Kien Form"

    Private Sub S02F_ImportData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetData sets isLoadData before setupform loads the lookups; an error thrown by setupform
        ' is not caught in this handler.
        GetData()
        setupform()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Try
            Dim ofdImport As New OpenFileDialog
            ofdImport.FilterIndex = 1
            ofdImport.Filter = "File Excel Excel|*.xls"
            ofdImport.DefaultExt = "xls"
            ofdImport.RestoreDirectory = True
            If ofdImport.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtDuongDan.aaText = ofdImport.FileName
            End If
            ' If the dialog is cancelled, the earlier path is kept and its sheets are listed
            ' again; with no path at all nothing more happens.
            If txtDuongDan.aaText.Trim.Length = 0 Then Return
            Dim dtSheet As New DataTable
            Dim Xls As New sys_ExportExcel.sys_ExportExcel
            ' The first table of the returned set lists the workbook's sheets and feeds the sheet
            ' choice.
            dtSheet = Xls.GetDSSheetExcel(txtDuongDan.aaText).Tables(0)
            cboSheet.aaDataSource = dtSheet
        Catch ex As Exception
            MessageBox.Show("Lỗi : " & ex.Message)
        End Try
    End Sub

    Private Sub btnThoat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnThoat.Click
        Me.Close()
    End Sub

    Private Sub radHangHoa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radHangHoa.CheckedChanged
        ' Each option reloads the column layout for its own target table; only the price list
        ' option enables the price list choice.
        If Not isLoadData Then Return
        GetData()
        cboBangGia.Enabled = False
    End Sub

    Private Sub radKhachHang_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radKhachHang.CheckedChanged
        If Not isLoadData Then Return
        GetData()
        cboBangGia.Enabled = False
    End Sub

    Private Sub radTonKhoDauKy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radTonKhoDauKy.CheckedChanged
        If Not isLoadData Then Return
        GetData()
        cboBangGia.Enabled = False
    End Sub

    Private Sub radBangGia_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radBangGia.CheckedChanged
        If Not isLoadData Then Return
        GetData()
        cboBangGia.Enabled = True
    End Sub


    Private Sub S02F_ImportData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+Alt+G stores the current column layout under the same key formatgrid reads, so the
        ' next load of that option uses it.
        If e.Alt And e.Control And e.KeyCode = Keys.G Then
            If radHangHoa.Checked Then
                sys_Utility.sys_Utility.SaveFormatGrid(g, "S02F_ImportData.radHangHoa", MdImport.obj)
            ElseIf radKhachHang.Checked Then
                sys_Utility.sys_Utility.SaveFormatGrid(g, "S02F_ImportData.radKhachHang", MdImport.obj)
            ElseIf radTonKhoDauKy.Checked Then
                sys_Utility.sys_Utility.SaveFormatGrid(g, "S02F_ImportData.radTonKhoDauKy", MdImport.obj)
            End If
        End If
    End Sub

    Private Sub btnImportDuLieu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportDuLieu.Click
        Try
            Dim ExportXls As New sys_ExportExcel.sys_ExportExcel
            Dim xlsApp As New Excel.Application
            Dim strViTriB, strViTriE As String
            strViTriB = "" : strViTriE = ""
            ' The sheet, both range ends and, for the price list option, a price list code must
            ' all be set before anything is read.
            If cboSheet.aaValueCode.ToString.Trim.Length = 0 Then
                MessageBox.Show("Bạn chưa chọn sheet Excel cần import.", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            If txtDocTuViTri.aaText.Trim.Length = 0 OrElse txtDocDenViTri.aaText.Trim.Length = 0 Then
                MessageBox.Show("Bạn chưa chọn vùng excel cần import.", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            If radBangGia.Checked = True AndAlso String.IsNullOrEmpty(Me.cboBangGia.aaValueCode) Then
                MessageBox.Show("Bạn chưa chọn bảng giá !", "RalneTix", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            strViTriB = txtDocTuViTri.aaText
            strViTriE = txtDocDenViTri.aaText
            ' The two positions are joined into one range, so "A1" and "H50" give "A1:H50".
            Dim range As String = strViTriB & ":" & strViTriE
            Dim dtXls As New DataTable()

            dtXls = ExportXls.GetSheetData(txtDuongDan.aaText, cboSheet.aaValueCode, range).Tables(0)
            dtXls.TableName = "TableImport"
            g.Redraw = False
            ' The sheet data replaces the bound empty table. btnSave_Click reads it back through
            ' DataSource by column name, so the sheet's header names must match those used there.
            g.DataSource = dtXls
            g.Redraw = True
        Catch ex As Exception
            MessageBox.Show("Lỗi :" & ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If radHangHoa.Checked Then
                ' Unlike GetData, these queries keep all stored rows, so the duplicate checks
                ' below compare the sheet against the database; the price list query has no joined
                ' name column.
                dtItem = obj.ExecQuery_ReturnTable("Select STTu= 1,*,TenNhomHang = '' from S00T_HangHoa")
            ElseIf radKhachHang.Checked Then
                dtItem = obj.ExecQuery_ReturnTable("Select STTu= 1,*,NhanVien = convert(bit,0),NguoiMua = convert(bit,0), NguoiBan = convert(bit,0),TenNhomKH = '',TenBoPhan = '' from S00T_KhachHang")
            ElseIf radTonKhoDauKy.Checked Then
                dtItem = obj.ExecQuery_ReturnTable("Select STTu= 1,*,TenHang = '',TenKho = '' from S00T_DKTonKho")
            ElseIf radBangGia.Checked Then
                dtItem = obj.ExecQuery_ReturnTable("Select STTu= 1,* from S00T_BangGia")
            End If


            Dim dtTam As New DataTable
            ' dtTam is the sheet data bound by the import button; it is only read, while the
            ' copies serve the lookup passes.
            dtTam = CType(g.DataSource, DataTable)
            Dim dtNew As New DataTable
            Dim dtNewKH As New DataTable
            Dim dtNewBoPhan As New DataTable
            Dim dtNewKho As New DataTable
            Dim i, j, k, m, n, o, p As Integer

            If radHangHoa.Checked Then
                dtNew = dtTam.Copy
                Dim r As DataRow
                For i = 0 To dtNew.Rows.Count - 1
                    ' A group code missing from dtNhomHang is added once, with its name in both
                    ' name columns; later sheet rows with the same code find that new row and are
                    ' skipped.
                    If dtNhomHang.Select("MaNhom = '" & dtNew.Rows(i)("NhomHang") & "'").Length = 0 Then
                        r = dtNhomHang.NewRow
                        r("MaNhom") = dtNew.Rows(i)("NhomHang")
                        r("TenNhom_V") = dtNew.Rows(i)("TenNhomHang")
                        r("TenNhom_E") = dtNew.Rows(i)("TenNhomHang")
                        dtNhomHang.Rows.Add(r)
                    End If
                Next
                For j = 0 To dtTam.Rows.Count - 1
                    ' Products match on MaHang, and a stored code is left unchanged, so only new
                    ' products are added; if "X" appears twice in the sheet, only its first row is
                    ' used.
                    If dtItem.Select("MaHang = '" & dtTam.Rows(j)("MaHang") & "'").Length = 0 Then
                        r = dtItem.NewRow
                        r("MaHang") = dtTam.Rows(j)("MaHang")
                        r("MaHang2") = dtTam.Rows(j)("MaHang2")
                        r("TenHang_V") = dtTam.Rows(j)("TenHang_V")
                        r("TenHang_E") = dtTam.Rows(j)("TenHang_E")
                        r("DVT") = dtTam.Rows(j)("DVT")
                        r("NhomHang") = dtTam.Rows(j)("NhomHang")
                        r("SuDung") = dtTam.Rows(j)("SuDung")
                        r("TinhTonKho") = dtTam.Rows(j)("TinhTonKho")
                        r("CachTinhGiaVon") = dtTam.Rows(j)("CachTinhGiaVon")
                        r("LoaiHH") = dtTam.Rows(j)("LoaiHH")
                        r("NgayTao") = Date.Now
                        r("HienThi") = True
                        ' STTu takes the sheet's STT column, so the sheet must carry a column of
                        ' that name.
                        r("STTu") = dtTam.Rows(j)("STT")

                        dtItem.Rows.Add(r)
                    End If
                Next


            ElseIf radKhachHang.Checked Then

                dtNewKH = dtTam.Copy
                dtNewBoPhan = dtTam.Copy
                Dim r As DataRow
                For i = 0 To dtNewKH.Rows.Count - 1
                    ' Customer group and department codes are added the same way as product
                    ' groups, once per new code, before the customers that use them.
                    If dtNhomKH.Select("MaNhom = '" & dtNewKH.Rows(i)("NhomKH") & "'").Length = 0 Then
                        r = dtNhomKH.NewRow
                        r("MaNhom") = dtNewKH.Rows(i)("NhomKH").ToString
                        r("TenNhom_V") = dtNewKH.Rows(i)("TenNhomKH").ToString
                        r("TenNhom_E") = dtNewKH.Rows(i)("TenNhomKH").ToString
                        dtNhomKH.Rows.Add(r)
                    End If
                Next

                For m = 0 To dtNewBoPhan.Rows.Count - 1
                    If dtBoPhan.Select("MaBoPhan = '" & dtNewBoPhan.Rows(m)("MaBoPhan") & "'").Length = 0 Then
                        r = dtBoPhan.NewRow
                        r("MaBoPhan") = dtNewBoPhan.Rows(m)("MaBoPhan").ToString
                        r("TenBoPhan_V") = dtNewBoPhan.Rows(m)("TenBoPhan").ToString
                        r("TenBoPhan_E") = dtNewBoPhan.Rows(m)("TenBoPhan").ToString
                        dtBoPhan.Rows.Add(r)
                    End If
                Next

                For n = 0 To dtTam.Rows.Count - 1
                    ' Customers match on MaKH; each value passes through ToString, so an empty
                    ' cell is stored as text rather than as a null.
                    If dtItem.Select("MaKH = '" & dtTam.Rows(n)("MaKH") & "'").Length = 0 Then
                        r = dtItem.NewRow
                        r("MaKH") = dtTam.Rows(n)("MaKH").ToString
                        r("TenKH_V") = dtTam.Rows(n)("TenKH_V").ToString
                        r("TenKH_E") = dtTam.Rows(n)("TenKH_E").ToString
                        r("DiaChi") = dtTam.Rows(n)("DiaChi").ToString
                        r("DienThoai") = dtTam.Rows(n)("DienThoai").ToString
                        r("MST") = dtTam.Rows(n)("MST").ToString
                        r("Email") = dtTam.Rows(n)("Email").ToString
                        r("Fax") = dtTam.Rows(n)("Fax").ToString
                        ' LoaiKH is a bit mask built from three sheet flags: NhanVien adds 1,
                        ' NguoiBan adds 2 and NguoiMua adds 4. A row marked as both staff and
                        ' buyer gives 1 + 4 = 5. A flag only counts when the cell equals 1; an empty
                        ' cell counts as 0.
                        r("LoaiKH") = 0 + IIf(Val(dtTam.Rows(n)("NhanVien").ToString) = 1, 1, 0) + _
                                                IIf(Val(dtTam.Rows(n)("NguoiMua").ToString) = 1, 4, 0) + _
                                                IIf(Val(dtTam.Rows(n)("NguoiBan").ToString) = 1, 2, 0)
                        r("NhomKH") = dtTam.Rows(n)("NhomKH").ToString
                        r("MaBoPhan") = dtTam.Rows(n)("MaBoPhan").ToString
                        r("MoTa") = dtTam.Rows(n)("MoTa").ToString
                        ' New customers are always saved as in use and stamped with the current
                        ' time.
                        r("SuDung") = 1
                        r("NgayTao") = Date.Now
                        dtItem.Rows.Add(r)
                    End If
                Next


            ElseIf radTonKhoDauKy.Checked Then

                dtNewKho = dtTam.Copy
                Dim r As DataRow
                For o = 0 To dtNewKho.Rows.Count - 1
                    ' A new warehouse is stored with KhoMacDinh 0 and the sheet's name in both
                    ' name columns.
                    If dtKhoHang.Select("MaKho = '" & dtNewKho.Rows(o)("MaKho") & "'").Length = 0 Then
                        r = dtKhoHang.NewRow
                        r("MaKho") = dtNewKho.Rows(o)("MaKho")
                        r("TenKho_V") = dtNewKho.Rows(o)("TenKho")
                        r("TenKho_E") = dtNewKho.Rows(o)("TenKho")
                        r("KhoMacDinh") = 0
                        dtKhoHang.Rows.Add(r)
                    End If
                Next

                For p = 0 To dtTam.Rows.Count - 1
                    ' Opening stock rows match on year, product and warehouse. A row whose three
                    ' are already stored, or repeat an earlier sheet row, is skipped.
                    If dtItem.Select("Nam = '" & dtTam.Rows(p)("Nam") & "' and MaHang = '" & dtTam.Rows(p)("MaHang") & "' and MaKho = '" & dtTam.Rows(p)("MaKho") & "'").Length = 0 Then
                        r = dtItem.NewRow
                        r("Nam") = dtTam.Rows(p)("Nam")
                        r("MaHang") = dtTam.Rows(p)("MaHang")
                        r("MaKho") = dtTam.Rows(p)("MaKho")
                        r("NgayNhap") = Date.Now
                        r("SoLuong") = dtTam.Rows(p)("SoLuong")
                        r("ThanhTien") = dtTam.Rows(p)("ThanhTien")
                        r("MoTa") = dtTam.Rows(p)("MoTa")
                        dtItem.Rows.Add(r)
                    End If
                Next


            ElseIf radBangGia.Checked Then

                Dim arr() As DataRow
                For k = 0 To dtTam.Rows.Count - 1
                    ' Price list rows are only updated, never added: the sheet value goes into the
                    ' column named by the chosen price list code on the single stored row with
                    ' that MaHang, and zero or several matches leave everything unchanged.
                    arr = dtItem.Select("MaHang = '" & dtTam.Rows(k)("MaHang") & "'")
                    If arr.Length = 1 Then
                        arr(0).Item(cboBangGia.aaValueCode) = dtTam.Rows(k)("BangGia")
                    End If
                Next

            End If
            ' The success message only appears if save finishes without throwing; otherwise the
            ' catch below shows the error.
            save()
            MessageBox.Show("Lưu thành công.", "Thong Bao", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("Lỗi :" & ex.Message)
        End Try
    End Sub

    Private Sub save()
        Try
            ' Lookup tables are written before the main table within one transaction, so new
            ' group, department or warehouse codes are stored before the rows that refer to them.
            If radHangHoa.Checked Then
                obj.BeginTransaction()
                obj.Add_NewCommand("Select * from S00T_NhomHang", sys_ConData.sys_ConData.cmdType.TextCommand)
                obj.UpdateTable(obj.Get_NewCommand, dtNhomHang)

                obj.Add_NewCommand("Select * from S00T_HangHoa", sys_ConData.sys_ConData.cmdType.TextCommand)
                obj.UpdateTable(obj.Get_NewCommand, dtItem)
                obj.CommitTransaction()
            ElseIf radKhachHang.Checked Then
                obj.BeginTransaction()
                obj.Add_NewCommand("Select * from S00T_NhomKH", sys_ConData.sys_ConData.cmdType.TextCommand)
                obj.UpdateTable(obj.Get_NewCommand, dtNhomKH)

                obj.Add_NewCommand("Select * from S00T_BoPhan", sys_ConData.sys_ConData.cmdType.TextCommand)
                obj.UpdateTable(obj.Get_NewCommand, dtBoPhan)

                obj.Add_NewCommand("Select * from S00T_KhachHang", sys_ConData.sys_ConData.cmdType.TextCommand)
                obj.UpdateTable(obj.Get_NewCommand, dtItem)
                obj.CommitTransaction()
            ElseIf radTonKhoDauKy.Checked Then
                obj.BeginTransaction()
                obj.Add_NewCommand("Select * from S00T_DMKho", sys_ConData.sys_ConData.cmdType.TextCommand)
                obj.UpdateTable(obj.Get_NewCommand, dtKhoHang)

                obj.Add_NewCommand("Select * from S00T_DKTonKho", sys_ConData.sys_ConData.cmdType.TextCommand)
                obj.UpdateTable(obj.Get_NewCommand, dtItem)
                obj.CommitTransaction()
            ElseIf radBangGia.Checked Then
                obj.BeginTransaction()
                obj.Add_NewCommand("Select * from S00T_BangGia", sys_ConData.sys_ConData.cmdType.TextCommand)
                obj.UpdateTable(obj.Get_NewCommand, dtItem)
                obj.CommitTransaction()
            End If
        Catch ex As Exception
            ' Any failure undoes every table written in this call, and the error is passed up to
            ' the message box in btnSave_Click.
            obj.RollBackTransaction()
            Throw ex
        End Try
    End Sub

#End Region

End Class
