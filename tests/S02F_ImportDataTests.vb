''' <summary>
''' Tests the general import form. It reads a range of a chosen workbook sheet into the grid and
''' saves it as goods, customers, opening stock or prices, according to the kind radio button
''' chosen. Import runs the user's steps in order: browse to the workbook, pick a sheet, give the
''' range starting at A2, and press the import button. Choose clicks a kind, which reshapes the
''' empty grid. Shown gives the DataTable behind the grid, whose edited values the save then uses.
''' </summary>
Public Class S02F_ImportDataTests
    Inherits FormTest(Of S02_ImportData.S02F_ImportData)

    Private ReadOnly Property Grid As sg_Grid
        Get
            Return Find(Of sg_Grid)("g")
        End Get
    End Property

    Private Function Shown() As DataTable
        Return CType(Grid.DataSource, DataTable)
    End Function

    ' Browse to the test workbook, then Import the sheet from A2 to last; the messages shown.
    Private Function Import(sheet As String, last As String) As List(Of String)
        ' The dialog is answered with the workbook path; browsing is what fills the sheet list
        ' that the next line picks from.
        Run(AddressOf Find(Of Button)("btnBrowse").PerformClick, file:=Workbook)
        Find(Of sg_ComboTwoCol)("cboSheet").aaValueCode = sheet
        Find(Of sg_TextBox)("txtDocTuViTri").aaText = "A2"
        Find(Of sg_TextBox)("txtDocDenViTri").aaText = last
        Return Click(Find(Of Button)("btnImportDuLieu"))
    End Function

    Private Sub Choose(kind As String)
        Find(Of RadioButton)(kind).PerformClick()
    End Sub

    <Fact>
    Public Sub Open_ShowsTheEmptyGoodsShapeAndThePriceLists()
        Open()
        Assert.Equal(0, Shown.Rows.Count)
        Assert.True(Shown.Columns.Contains("MaHang") AndAlso Shown.Columns.Contains("TenNhomHang"))
        Dim lists = Find(Of sg_ComboTwoCol)("cboBangGia").aaDataSource.Rows.Cast(Of DataRow).Select(Function(r) r("Code").ToString)
        Assert.Equal({"BG01", "BG02"}, lists.OrderBy(Function(c) c))
    End Sub

    <Fact>
    Public Sub ChoosingAKind_ShapesTheGrid_AndEnablesThePriceListOnlyForPrices()
        Open()
        Dim priceList = Find(Of sg_ComboTwoCol)("cboBangGia")
        Choose("radKhachHang")
        Assert.True(Shown.Columns.Contains("MaKH") AndAlso Shown.Columns.Contains("NhanVien"))
        ' The price-list combo is enabled for the price kind alone.
        Assert.False(priceList.Enabled)
        Choose("radBangGia")
        Assert.True(Shown.Columns.Contains("BG01") AndAlso Shown.Columns.Contains("TenHang"))
        Assert.True(priceList.Enabled)
        Choose("radTonKhoDauKy")
        Assert.True(Shown.Columns.Contains("SoLuong") AndAlso Shown.Columns.Contains("TenKho"))
        Assert.False(priceList.Enabled)
    End Sub

    <Fact>
    Public Sub Browse_ListsTheSheetsOfTheChosenFile()
        Open()
        Run(AddressOf Find(Of Button)("btnBrowse").PerformClick, file:=Workbook)
        Assert.Equal(Workbook, Find(Of sg_TextBox)("txtDuongDan").aaText)
        Dim sheets = Find(Of sg_ComboTwoCol)("cboSheet").aaDataSource.Rows.Cast(Of DataRow).Select(Function(r) r("Code").ToString)
        Assert.Equal({"BangGia", "HangHoa", "KhachHang", "TonKho"}, sheets)
    End Sub

    <Fact>
    Public Sub Import_ReadsTheRange_FirstRowNamingTheColumns_BlankRowsLeftOut()
        Open()
        ' A2:L7 holds a header row and five rows. One of them is blank and left out, and the
        ' repeated HH01 is kept, giving four rows and no message.
        Assert.Empty(Import("HangHoa", "L7"))
        Assert.Equal("STT,MaHang,MaHang2,TenHang_V,TenHang_E,DVT,NhomHang,TenNhomHang,SuDung,TinhTonKho,CachTinhGiaVon,LoaiHH",
                     String.Join(",", Shown.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
        Assert.Equal({"HH01", "HH02", "HH01", "HH03"}, Shown.Rows.Cast(Of DataRow).Select(Function(r) r("MaHang")))
        ' Numbers read from the sheet come as Double, so the STT of the second row is 2.0.
        Assert.Equal(2.0, Shown.Rows(1)("STT"))
        Assert.Equal(DBNull.Value, Shown.Rows(3)("MaHang2"))
        ' Grid row 2 is DataTable row 1.
        Assert.Equal("HH02", Grid(2, "MaHang"))
    End Sub

    <Fact>
    Public Sub Import_RefusesWithoutSheetRangeOrPriceList_AndReadsNothing()
        Open()
        Run(AddressOf Find(Of Button)("btnBrowse").PerformClick, file:=Workbook)
        Dim messages = Click(Find(Of Button)("btnImportDuLieu"))
        ' Each refusal gives a single message. The first has no sheet, the next an empty end cell,
        ' and the last an end cell with no row number, which gives an error.
        Assert.Contains("chưa chọn sheet", Assert.Single(messages))
        Assert.Contains("chưa chọn vùng", Assert.Single(Import("HangHoa", "")))
        Assert.StartsWith("Lỗi", Assert.Single(Import("HangHoa", "L")))
        Choose("radBangGia")
        Assert.Contains("chưa chọn bảng giá", Assert.Single(Import("BangGia", "D5")))
        ' No refusal put any row into the grid.
        Assert.Equal(0, Shown.Rows.Count)
    End Sub

    <Fact>
    Public Sub SaveGoods_StoresNewGroupsAndGoods_SkipsStoredCodes_AndASecondSaveAddsNothing()
        Exec("insert into S00T_NhomHang values ('N0', 'Nhóm gốc', 'Group')")
        Exec("insert into S00T_HangHoa (MaHang, TenHang_V, SuDung) values ('HH03', 'Hàng cũ', 1)")
        Open()
        Import("HangHoa", "L7")
        Assert.Contains("Lưu thành công", Assert.Single(Click(Find(Of Button)("btnSave"))))
        Dim groups = Query("select MaNhom, TenNhom_V from S00T_NhomHang order by MaNhom")
        Assert.Equal({"N0:Nhóm gốc", "N1:Nhóm một", "N2:Nhóm hai"}, groups.Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1)))
        Dim goods = Query("select MaHang, MaHang2, TenHang_V, SuDung, HienThi from S00T_HangHoa order by MaHang")
        ' HH03 was already stored, so its old name and its empty MaHang2 and HienThi stay. The new
        ' goods get HienThi True, and the repeated HH01 is stored once.
        Assert.Equal({"HH01:A01:Hàng một:1:True", "HH02:A02:Hàng hai:1:True", "HH03::Hàng cũ:1:"},
                     goods.Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)))
        Click(Find(Of Button)("btnSave"))
        ' A second save of the same grid finds every code already stored and adds nothing; count
        ' comes back as Long.
        Assert.Equal(3L, Query("select count(*) from S00T_HangHoa").Rows(0)(0))
        Assert.Equal(3L, Query("select count(*) from S00T_NhomHang").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub SaveGoods_WritesNothing_WhenOneRowFails()
        Open()
        Import("HangHoa", "L7")
        ' A 60-character code on the second row makes the save fail, and no group or goods row is
        ' left from it.
        Shown.Rows(1)("MaHang") = New String("X"c, 60)
        Assert.StartsWith("Lỗi", Assert.Single(Click(Find(Of Button)("btnSave"))))
        Assert.Equal(0L, Query("select count(*) from S00T_NhomHang").Rows(0)(0))
        Assert.Equal(0L, Query("select count(*) from S00T_HangHoa").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub SaveCustomers_StoresGroupsDepartmentsAndCustomers_WithTheirKind()
        Open()
        Choose("radKhachHang")
        Import("KhachHang", "Q4")
        Assert.Contains("Lưu thành công", Assert.Single(Click(Find(Of Button)("btnSave"))))
        Dim customers = Query("select MaKH, LoaiKH, NhomKH, MaBoPhan, SuDung, Fax from S00T_KhachHang order by MaKH")
        ' LoaiKH comes out as 5 and 2 for the two customers, and Fax stays empty. Each customer
        ' keeps its group and department code.
        Assert.Equal({"KH01:5:NK1:BP1:1:", "KH02:2:NK1:BP2:1:"}, customers.Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)))
        Assert.Equal("NK1:Nhóm khách", String.Join(":", Query("select MaNhom, TenNhom_V from S00T_NhomKH").Rows(0).ItemArray))
        ' Both departments named in the sheet are stored.
        Assert.Equal(2L, Query("select count(*) from S00T_BoPhan where MaBoPhan in ('BP1', 'BP2')").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub SaveOpeningStock_StoresNewWarehousesAndStockRows()
        Exec("insert into S00T_DMKho values ('K2', 'Kho cũ', 'Store', 1)")
        ' A stored warehouse and a 2025 stock row, both of which the save must keep as they are.
        Exec("insert into S00T_DKTonKho (Nam, MaHang, MaKho, SoLuong, ThanhTien) values (2025, 'HH02', 'K2', 1, 10)")
        Open()
        Choose("radTonKhoDauKy")
        Import("TonKho", "I5")
        Assert.Contains("Lưu thành công", Assert.Single(Click(Find(Of Button)("btnSave"))))
        Dim stores = Query("select MaKho, TenKho_V, KhoMacDinh from S00T_DMKho order by MaKho")
        ' K1 is added as not the default, while K2 keeps its stored name and default flag.
        Assert.Equal({"K1:Kho một:0", "K2:Kho cũ:1"}, stores.Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)))
        Dim stock = Query("select Nam, MaHang, MaKho, SoLuong, ThanhTien from S00T_DKTonKho order by Nam, MaHang, MaKho")
        ' The 2025 row stays, and the sheet's rows are added for 2026, with HH01 once for each of
        ' K1 and K2.
        Assert.Equal({"2025:HH02:K2:1.000:10.00", "2026:HH01:K1:10.000:150000.00", "2026:HH01:K2:4.000:60000.00", "2026:HH02:K2:5.500:99000.00"}, stock.Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)))
    End Sub

    <Fact>
    Public Sub SavePrices_SetsTheChosenListForGoodsWithOnePriceRow()
        ' Three goods with one price row each, including the all-digit code 1001.
        Exec("insert into S00T_BangGia values ('HH01', 1, 2), ('HH02', 3, 4), ('1001', 5, 6)")
        Open()
        Choose("radBangGia")
        Find(Of sg_ComboTwoCol)("cboBangGia").aaValueCode = "BG01"
        Import("BangGia", "D6")
        Assert.Contains("Lưu thành công", Assert.Single(Click(Find(Of Button)("btnSave"))))
        Dim prices = Query("select MaHang, BG01, BG02 from S00T_BangGia order by MaHang")
        ' Only BG01 takes the imported prices; BG02 keeps its stored values.
        Assert.Equal({"1001:35000.00:6.00", "HH01:15000.00:2.00", "HH02:25000.00:4.00"}, prices.Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)))
    End Sub

    <Fact>
    Public Sub CtrlAltG_StoresTheLayout_WhichSwitchingKindAndReopeningApply()
        Open()
        ' The user drags the two columns' edges.
        Dim view As DataGridView = Grid
        ' Widths are set on the DataGridView, whose columns count from 0, just as a drag would set
        ' them.
        view.Columns(Grid.Cols("TenHang_V").Index - 1).Width = 150
        view.Columns(Grid.Cols("MaHang2").Index - 1).Width = 5
        UserInput("key ctrl+alt+g")
        ' The layout is stored per kind, under the form name and the kind's radio button, with the
        ' column name in lower case.
        Assert.Equal(150, Query("select Width from sys_FormatGrid where FormKey = 'S02F_ImportData.radHangHoa' and ColName = 'tenhang_v'").Rows(0)(0))
        Choose("radKhachHang")
        Choose("radHangHoa")
        Assert.Equal(150, Grid.Cols("TenHang_V").Width)
        ' Switching kind and back reapplies the layout, and MaHang2, stored 5 wide, comes back
        ' hidden.
        Assert.False(Grid.Cols("MaHang2").Visible)
        Exec("update sys_FormatGrid set Caption_V = 'Tên hàng', Caption_E = 'Name' where ColName = 'tenhang_v'")
        Open()
        ' The reopened form shows the stored Vietnamese caption.
        Assert.Equal("Tên hàng", Grid.Cols("TenHang_V").Caption)
        Assert.False(Grid.Cols("MaHang2").Visible)
        Assert.True(Grid.Cols("MaHang").Visible)
    End Sub

    <Fact>
    Public Sub Thoat_ClosesTheForm()
        Open()
        Find(Of Button)("btnThoat").PerformClick()
        Assert.True(Form.IsDisposed)
    End Sub
End Class
