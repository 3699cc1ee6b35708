Public Class S02F_DoiMaDanhMucTests
    Inherits FormTest(Of S02_ImportData.S02F_DoiMaDanhMuc)

    <Fact>
    Public Sub Open_ListsGoodsInUse()
        Exec("insert into S00T_HangHoa (MaHang, TenHang_V, SuDung) values ('HH01', 'Hàng một', 1), ('HH02', 'Hàng hai', 1), ('HH03', 'Hàng ba', 0)")
        Open()
        Dim g = Find(Of sg_Controls.sg_Grid)("g")
        Assert.Equal(3, g.Rows.Count)
        Keyboard("key Escape")
        Assert.True(Form.IsDisposed)
    End Sub
End Class
