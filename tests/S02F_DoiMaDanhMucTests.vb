''' <summary>
''' Drives the form that renames codes: the constructor seeds four goods, one of them out of use,
''' and opening stock in two warehouses, then opens the form on the three goods in use. Tests type
''' new codes into MaMoi and press the check button, which colours rows whose code changes or
''' collides with another. They then press F4 to write the renames, and goods that end up sharing a
''' code have their stock merged. Cell and Rows turn grid positions and query results into values
''' the assertions compare.
''' </summary>
Public Class S02F_DoiMaDanhMucTests
    Inherits FormTest(Of S02_ImportData.S02F_DoiMaDanhMuc)

    Public Sub New()
        ' Runs after the base constructor empties the tables. HH03 has SuDung 0, so the form
        ' leaves it out. HH04 is stocked in both K1 and K2, so a merge into it adds to one
        ' warehouse and keeps the other.
        Exec("insert into S00T_HangHoa (MaHang, TenHang_V, SuDung) values ('HH01', 'Hàng một', 1), ('HH02', 'Hàng hai', 1), ('HH04', 'Hàng bốn', 1), ('HH03', 'Hàng ba', 0)")
        Exec("insert into S00T_DKTonKho (Nam, MaHang, MaKho, SoLuong, ThanhTien) values (2026, 'HH01', 'K1', 10, 100), (2026, 'HH02', 'K1', 5, 50), (2026, 'HH04', 'K1', 3, 30), (2026, 'HH04', 'K2', 7, 70)")
        Open()
    End Sub

    Private ReadOnly Property Grid As sg_Grid
        Get
            Return Find(Of sg_Grid)("g")
        End Get
    End Property

    Private Function Cell(row As Integer, col As String) As DataGridViewCell
        ' sg_Grid counts rows and columns from 1 and the DataGridView under it counts from 0, so
        ' both indexes shift down by one.
        Return CType(Grid, DataGridView).Rows(row - 1).Cells(Grid.Cols(col).Index - 1)
    End Function

    Private Function Rows(sql As String) As String()
        ' Each row becomes its values joined by colons. A null gives an empty field, and a decimal
        ' keeps the scale it comes back with, such as 8.000.
        Return Query(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)).ToArray()
    End Function

    ' Grid rows 1 to 3 hold HH01, HH02 and HH04: HH01 gets a new code, HH02 joins HH04, which is also stocked in K1.
    Private Sub RenameAndMerge()
        Grid(1, "MaMoi") = "HH05"
        Grid(2, "MaMoi") = "HH04"
    End Sub

    <Fact>
    Public Sub Open_ListsGoodsInUse_WithOnlyTheNewCodeEditable()
        ' Rows.Count is one more than the goods listed, so three goods give a count of 4 and the
        ' range 1 to 3; each MaMoi starts as the code itself.
        Assert.Equal({"HH01", "HH02", "HH04"}, Enumerable.Range(1, Grid.Rows.Count - 1).Select(Function(i) Grid(i, "MaMoi")))
        Dim view As DataGridView = Grid
        view.Focus()
        view.CurrentCell = Cell(1, "TenHang_V")
        ' Keys typed into the name column leave it unchanged, while keys typed into MaMoi take
        ' effect once Return ends the edit.
        UserInput("type zz")
        view.CurrentCell = Cell(1, "MaMoi")
        UserInput("type HH09")
        UserInput("key Return")
        Assert.Equal("HH09", Grid(1, "MaMoi"))
        Assert.Equal("HH01", Grid(1, "MaHang"))
        Assert.Equal("Hàng một", Grid(1, "TenHang_V"))
    End Sub

    <Fact>
    Public Sub Search_TypedThenEnter_KeepsMatchingCodesOrNames()
        Dim box = Find(Of sg_TextBox)("txtSearch").Controls.OfType(Of TextBox).Single()
        box.Focus()
        UserInput("type hai")
        UserInput("key Return")
        Assert.Equal(2, Grid.Rows.Count)
        Assert.Equal("HH02", Grid(1, "MaHang"))
    End Sub

    <Fact>
    Public Sub Check_MarksChangedCodesOrange_SharedCodesRed_AndClearsUnchangedRows()
        RenameAndMerge()
        Click(Find(Of Button)("btnKiemTra"))
        Assert.Equal(Color.Orange, Cell(1, "MaMoi").Style.BackColor)
        Assert.Equal(Color.Orange, Cell(1, "MaHang").Style.BackColor)
        ' Moving HH02 onto HH04 marks its new code red, and marks the existing HH04 row red as
        ' well.
        Assert.Equal(Color.Red, Cell(2, "MaMoi").Style.BackColor)
        Assert.Equal(Color.Red, Cell(3, "MaHang").Style.BackColor)
        ' Only the rows whose code changed get DoiMa set.
        Assert.Equal({True, True, False}, Enumerable.Range(1, 3).Select(Function(i) CBool(Grid(i, "DoiMa"))))
        Grid(1, "MaMoi") = "HH01"
        Click(Find(Of Button)("btnKiemTra"))
        Assert.Equal(Color.Empty, Cell(1, "MaMoi").Style.BackColor)
        Assert.False(Grid(1, "DoiMa"))
        ' The search keeps HH02 alone in the grid; it joins HH04, which the filter hides.
        Find(Of sg_TextBox)("txtSearch").Controls.OfType(Of TextBox).Single().Focus()
        UserInput("type hai")
        UserInput("key Return")
        Grid(1, "MaMoi") = "HH04"
        Click(Find(Of Button)("btnKiemTra"))
        ' The clash is still found, although the filter hides HH04.
        Assert.Equal(Color.Red, Cell(1, "MaHang").Style.BackColor)
    End Sub

    <Fact>
    Public Sub CustomerList_CheckAndF4_RenameTheCustomerInItsDocuments()
        Exec("insert into S00T_KhachHang (MaKH, TenKH_V) values ('KH01', 'Khách một')")
        Exec("insert into S04T_HOADONBAN_INFO (ID1, MaKH) values ('HD1', 'KH01')")
        Exec("insert into S04T_HOADONBAN_INFO_tmp (ID1, MaKH) values ('HD2', 'KH01')")
        ' The designer hides the list's button; shown, it is chosen as a user would.
        Dim list = Find(Of RadioButton)("radKhachHang")
        list.Visible = True
        list.PerformClick()
        Grid(1, "MaMoi") = "KH09"
        Click(Find(Of Button)("btnKiemTra"))
        Assert.Equal(Color.Orange, Cell(1, "MaKH").Style.BackColor)
        ' The last box shown is the result, which comes after the confirmation answered Yes.
        Assert.Contains("thành công", Click(Find(Of Button)("btnF4")).Last)
        Assert.Equal({"KH09"}, Rows("select MaKH from S00T_KhachHang"))
        Assert.Equal({"HD1:KH09", "HD2:KH09"}, Rows("select ID1, MaKH from S04T_HOADONBAN_INFO union all select ID1, MaKH from S04T_HOADONBAN_INFO_tmp order by 1"))
    End Sub

    <Fact>
    Public Sub F4_AfterYes_RenamesAndMergesCodesWithTheirStock()
        RenameAndMerge()
        Dim messages = Run(Sub() UserInput("key F4"))
        Assert.Equal(2, messages.Count)
        Assert.Contains("thành công", messages(1))
        Assert.Equal({"HH03", "HH04", "HH05"}, Rows("select MaHang from S00T_HangHoa order by MaHang"))
        ' HH02's 5 and 50 in K1 are added to HH04's 3 and 30 there, giving 8 and 80. HH04's K2 row
        ' stays, HH01's stock moves to HH05 unchanged, and HH03 is left untouched.
        Assert.Equal({"HH04:K1:8.000:80.00", "HH04:K2:7.000:70.00", "HH05:K1:10.000:100.00"}, Rows("select MaHang, MaKho, SoLuong, ThanhTien from S00T_DKTonKho order by MaHang, MaKho"))
    End Sub

    <Fact>
    Public Sub F4_WritesNothing_WhenNoRowChanged_OrTheAnswerIsNo()
        Assert.Empty(Click(Find(Of Button)("btnF4")))
        RenameAndMerge()
        ' When No is answered, only the confirmation shows and no code changes.
        Assert.Single(Click(Find(Of Button)("btnF4"), DialogResult.No))
        Assert.Equal({"HH01", "HH02", "HH03", "HH04"}, Rows("select MaHang from S00T_HangHoa order by MaHang"))
    End Sub

    <Fact>
    Public Sub F4_RollsEveryRenameBack_WhenOneFails()
        Grid(1, "MaMoi") = "HH05"
        ' This 60-character code makes the second rename fail, and both tables must come back
        ' exactly as seeded.
        Grid(2, "MaMoi") = New String("X"c, 60)
        Assert.ThrowsAny(Of Exception)(Sub() Click(Find(Of Button)("btnF4")))
        Assert.Equal({"HH01", "HH02", "HH03", "HH04"}, Rows("select MaHang from S00T_HangHoa order by MaHang"))
        Assert.Equal({"HH01", "HH02", "HH04", "HH04"}, Rows("select MaHang from S00T_DKTonKho order by MaHang"))
    End Sub

    <Fact>
    Public Sub Refresh_ReloadsFromTheDatabase_DroppingUnsavedEdits()
        Grid(1, "MaMoi") = "HH05"
        Exec("insert into S00T_HangHoa (MaHang, SuDung) values ('HH06', 1)")
        Dim link = Find(Of LinkLabel)("LnkRefresh")
        Dim spot = link.PointToScreen(New Point(10, link.Height \ 2))
        ' Clicks 10 pixels into the link, halfway down, in screen coordinates.
        UserInput("mousemove " & spot.X & " " & spot.Y & " click 1")
        ' The header row plus the four goods in use, HH06 now among them.
        Assert.Equal(5, Grid.Rows.Count)
        Assert.Equal("HH01", Grid(1, "MaMoi"))
    End Sub

    <Fact>
    Public Sub CtrlAltG_StoresTheLayout_AppliedOnTheNextLoad()
        CType(Grid, DataGridView).Columns(Grid.Cols("TenHang_V").Index - 1).Width = 160
        UserInput("key ctrl+alt+g")
        ' The layout is stored under the form and grid names, with the column name in lower case.
        Assert.Equal(160, Query("select Width from sys_FormatGrid where FormKey = 'S02F_DoiMaDanhMuc.gHangHoa' and ColName = 'tenhang_v'").Rows(0)(0))
        Open()
        Assert.Equal(160, Grid.Cols("TenHang_V").Width)
    End Sub

    <Fact>
    Public Sub EscapeAndEscThoat_CloseTheForm()
        UserInput("key Escape")
        Assert.True(Form.IsDisposed)
        Open()
        Find(Of Button)("btnESC").PerformClick()
        Assert.True(Form.IsDisposed)
    End Sub
End Class
