''' <summary>
''' Tests the price-list import form. Import picks the test workbook through the file dialog and
''' reads A2:D5 into the grid. Save writes the prices read into the price-list column chosen in
''' cboPriceID. Prices gives the stored rows as colon-joined text, with an empty field standing for
''' a null.
''' </summary>
Public Class S02F_ImportBangGiaTests
    Inherits FormTest(Of S02_ImportData.S02F_ImportBangGia)

    Private Function Prices() As String()
        Return Query("select MaHang, BG01, BG02 from S00T_BangGia order by MaHang").Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)).ToArray()
    End Function

    ' Browse to the test workbook and Import A2:D5 of its first sheet.
    Private Sub Import()
        ' Run answers the file dialog that Browse opens with the workbook path.
        Run(AddressOf Find(Of Button)("btnBrowse").PerformClick, file:=Workbook)
        Find(Of sg_TextBox)("txtDocViTriTu").aaText = "A2"
        Find(Of sg_TextBox)("txtDocViTriDen").aaText = "D5"
        Click(Find(Of Button)("btnImport"))
    End Sub

    <Fact>
    Public Sub Open_ListsThePriceLists()
        Open()
        Dim lists = Find(Of sg_ComboTwoCol)("cboPriceID").aaDataSource.Rows.Cast(Of DataRow).Select(Function(r) r("Code") & ":" & r("Name"))
        Assert.Equal({"BG01:Giá bán lẻ", "BG02:Giá bán sỉ"}, lists.OrderBy(Function(c) c))
    End Sub

    <Fact>
    Public Sub BrowseAndImport_ReadTheFirstSheetUnderFixedColumnNames()
        Open()
        Import()
        Assert.Equal(Workbook, Find(Of sg_TextBox)("txtLocation").aaText)
        Dim read = CType(Find(Of sg_Grid)("g").DataSource, DataTable)
        Assert.Equal("STT,MaHang,TenHang,BangGia", String.Join(",", read.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)))
        ' Codes come through as they are written in the sheet, lowercase hh02 included.
        Assert.Equal({"HH01", "hh02", "HH05"}, read.Rows.Cast(Of DataRow).Select(Function(r) r("MaHang")))
    End Sub

    <Fact>
    Public Sub Save_WritesTheChosenList_UpdatingStoredGoodsAddingNewOnes_AndKeepsTheRest()
        Exec("insert into S00T_BangGia values ('HH01', 1, 2), ('HH02', 3, 4), ('HH09', 9, 9)")
        Open()
        Import()
        Find(Of sg_ComboTwoCol)("cboPriceID").aaValueCode = "BG02"
        Assert.Contains("Lưu thành công", Assert.Single(Click(Find(Of Button)("btnSave"))))
        ' Only BG02 changes. The lowercase hh02 still updates HH02, HH05 is added with BG01 empty,
        ' and HH09, absent from the sheet, keeps its prices.
        Assert.Equal({"HH01:1.00:15000.00", "HH02:3.00:25000.00", "HH05::55000.00", "HH09:9.00:9.00"}, Prices())
    End Sub

    <Fact>
    Public Sub Save_RefusesWithoutAPriceListOrBeforeImport_AndWritesNothing()
        Exec("insert into S00T_BangGia values ('HH01', 1, 2)")
        Open()
        Find(Of sg_ComboTwoCol)("cboPriceID").aaValueCode = "BG01"
        ' Saving before any import is refused with an error message.
        Assert.StartsWith("Lỗi", Assert.Single(Click(Find(Of Button)("btnSave"))))
        Find(Of sg_ComboTwoCol)("cboPriceID").aaValueCode = ""
        Import()
        Assert.Contains("chưa chọn bảng giá", Assert.Single(Click(Find(Of Button)("btnSave"))))
        ' Neither refusal changes the stored row.
        Assert.Equal({"HH01:1.00:2.00"}, Prices())
    End Sub

    <Fact>
    Public Sub Thoat_ClosesTheForm()
        Open()
        Find(Of Button)("btnThoat").PerformClick()
        Assert.True(Form.IsDisposed)
    End Sub
End Class
