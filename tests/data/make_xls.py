# Writes the workbook the tests import (tests/data/import.xls): a title row, then the header row
# (row 2) and the data of each import kind, one sheet each. The price sheet comes first, as
# S02F_ImportBangGia reads the first sheet.
import os, xlwt

sheets = {
    "BangGia": [["STT", "MaHang", "TenHang", "BangGia"],
                [1, "HH01", "Hàng một", 15000], [2, "hh02", "Hàng hai", 25000], [3, "HH05", "Hàng năm", 55000],
                [4, 1001, "Hàng số", 35000]],
    "HangHoa": [["STT", "MaHang", "MaHang2", "TenHang_V", "TenHang_E", "DVT", "NhomHang", "TenNhomHang",
                 "SuDung", "TinhTonKho", "CachTinhGiaVon", "LoaiHH"],
                [1, "HH01", "A01", "Hàng một", "Item one", "Cái", "N1", "Nhóm một", 1, 1, 1, 1],
                [2, "HH02", "A02", "Hàng hai", "Item two", "Hộp", "N2", "Nhóm hai", 1, 1, 1, 1],
                [],
                [3, "HH01", "A09", "Hàng trùng", "Duplicate", "Cái", "N1", "Nhóm lặp", 1, 1, 1, 1],
                [4, "HH03", "", "Hàng ba", "Item three", "Kg", "N0", "Nhóm có sẵn", 0, 0, 2, 2]],
    "KhachHang": [["STT", "MaKH", "TenKH_V", "TenKH_E", "DiaChi", "DienThoai", "MST", "Email", "Fax",
                   "NhanVien", "NguoiMua", "NguoiBan", "NhomKH", "TenNhomKH", "MaBoPhan", "TenBoPhan", "MoTa"],
                  [1, "KH01", "Khách một", "Customer one", "Hà Nội", "0901", "111", "a@x.vn", "", 1, 1, "", "NK1", "Nhóm khách", "BP1", "Kinh doanh", ""],
                  [2, "KH02", "Nhà cung cấp", "Supplier", "Huế", "0902", "222", "", "", 0, 0, 1, "NK1", "Nhóm khách", "BP2", "Kho", "ghi chú"]],
    "TonKho": [["STT", "Nam", "MaHang", "TenHang", "MaKho", "TenKho", "SoLuong", "ThanhTien", "MoTa"],
               [1, 2026, "HH01", "Hàng một", "K1", "Kho một", 10, 150000, ""],
               [2, 2026, "HH02", "Hàng hai", "K2", "Kho hai", 5.5, 99000, "lẻ"],
               [3, 2026, "HH01", "Hàng một", "K2", "Kho hai", 4, 60000, ""]],
}

book = xlwt.Workbook(encoding="utf-8")
for name, rows in sheets.items():
    sheet = book.add_sheet(name)
    sheet.write(0, 0, "DANH SÁCH " + name)
    for r, row in enumerate(rows, start=1):
        for c, value in enumerate(row):
            sheet.write(r, c, value)
book.save(os.path.join(os.path.dirname(os.path.abspath(__file__)), "import.xls"))
