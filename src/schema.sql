-- The catalogue tables that the import forms read and write, in PostgreSQL (schema dbo, on the
-- role's search_path). Safe to load again: nothing that exists is dropped.
CREATE SCHEMA IF NOT EXISTS dbo;
SET search_path = dbo;

CREATE TABLE IF NOT EXISTS S00T_NhomHang (
    MaNhom varchar(50) PRIMARY KEY,
    TenNhom_V varchar(255),
    TenNhom_E varchar(255)
);

CREATE TABLE IF NOT EXISTS S00T_HangHoa (
    MaHang varchar(50) PRIMARY KEY,
    MaHang2 varchar(50),
    TenHang_V varchar(255),
    TenHang_E varchar(255),
    DVT varchar(50),
    NhomHang varchar(50),
    SuDung int,
    TinhTonKho int,
    CachTinhGiaVon int,
    LoaiHH int,
    NgayTao timestamp,
    HienThi boolean
);

CREATE TABLE IF NOT EXISTS S00T_NhomKH (
    MaNhom varchar(50) PRIMARY KEY,
    TenNhom_V varchar(255),
    TenNhom_E varchar(255)
);

CREATE TABLE IF NOT EXISTS S00T_BoPhan (
    MaBoPhan varchar(50) PRIMARY KEY,
    TenBoPhan_V varchar(255),
    TenBoPhan_E varchar(255)
);

CREATE TABLE IF NOT EXISTS S00T_KhachHang (
    MaKH varchar(50) PRIMARY KEY,
    TenKH_V varchar(255),
    TenKH_E varchar(255),
    DiaChi varchar(255),
    DienThoai varchar(50),
    MST varchar(50),
    Email varchar(100),
    Fax varchar(50),
    LoaiKH int,
    NhomKH varchar(50),
    MaBoPhan varchar(50),
    MoTa varchar(255),
    SuDung int,
    NgayTao timestamp
);

CREATE TABLE IF NOT EXISTS S00T_DMKho (
    MaKho varchar(50) PRIMARY KEY,
    TenKho_V varchar(255),
    TenKho_E varchar(255),
    KhoMacDinh int
);

CREATE TABLE IF NOT EXISTS S00T_DKTonKho (
    Nam int,
    MaHang varchar(50),
    MaKho varchar(50),
    NgayNhap timestamp,
    SoLuong numeric(18, 3),
    ThanhTien numeric(18, 2),
    MoTa varchar(255),
    PRIMARY KEY (Nam, MaHang, MaKho)
);

-- Each price list's code (MaBG) is a column of S00T_BangGia.
CREATE TABLE IF NOT EXISTS S00T_DMBangGia (
    MaBG varchar(20) PRIMARY KEY,
    TenBG_V varchar(255)
);

CREATE TABLE IF NOT EXISTS S00T_BangGia (
    MaHang varchar(50) PRIMARY KEY,
    BG01 numeric(18, 2),
    BG02 numeric(18, 2)
);

INSERT INTO S00T_DMBangGia VALUES ('BG01', 'Giá bán lẻ'), ('BG02', 'Giá bán sỉ')
    ON CONFLICT DO NOTHING;

-- The table list with its areas, and the document headers that a customer or table rename updates
-- (only the columns those updates name).
CREATE TABLE IF NOT EXISTS S00T_KhuVuc (
    MaKV varchar(50) PRIMARY KEY,
    TenKV_V varchar(255)
);

CREATE TABLE IF NOT EXISTS S00T_Ban (
    MaBan varchar(50),
    MaKV varchar(50),
    TenBan_V varchar(255),
    TenBan_E varchar(255),
    PRIMARY KEY (MaBan, MaKV)
);

CREATE TABLE IF NOT EXISTS S04T_HOADONBAN_INFO (
    ID1 varchar(50) PRIMARY KEY,
    MaBan varchar(50),
    MaKV varchar(50),
    MaKH varchar(50),
    MaNVLap varchar(50),
    NVPVu varchar(50),
    NVChonMon varchar(50),
    MaNVKD varchar(50)
);
CREATE TABLE IF NOT EXISTS S04T_HOADONBAN_INFO_tmp (LIKE S04T_HOADONBAN_INFO INCLUDING ALL);
CREATE TABLE IF NOT EXISTS S04T_PhieuTraHangKH_INFO (LIKE S04T_HOADONBAN_INFO INCLUDING ALL);
CREATE TABLE IF NOT EXISTS S04T_PhieuTraHangKH_INFO_tmp (LIKE S04T_HOADONBAN_INFO INCLUDING ALL);
CREATE TABLE IF NOT EXISTS S04T_DonDatHangBan_INFO (ID1 varchar(50) PRIMARY KEY, MaNVLap varchar(50), MaNVKD varchar(50));
CREATE TABLE IF NOT EXISTS S03T_DonDatHangMua_INFO (ID1 varchar(50) PRIMARY KEY, MaNVLap varchar(50));
CREATE TABLE IF NOT EXISTS S03T_HoaDonMua_INFO (LIKE S03T_DonDatHangMua_INFO INCLUDING ALL);
CREATE TABLE IF NOT EXISTS S03T_PhieuTraHangNCC_INFO (LIKE S03T_DonDatHangMua_INFO INCLUDING ALL);
CREATE TABLE IF NOT EXISTS S01T_PhieuNXCKho_INFO (ID1 varchar(50) PRIMARY KEY, MaNV varchar(50));
CREATE TABLE IF NOT EXISTS S05T_ThuChiTien (ID1 varchar(50) PRIMARY KEY, MaNV varchar(50));

-- Grid layouts stored by sys_Utility.SaveFormatGrid: a width and captions per form key and column.
CREATE TABLE IF NOT EXISTS sys_FormatGrid (
    FormKey varchar(100),
    ColName varchar(100),
    Width int,
    Caption_V varchar(255),
    Caption_E varchar(255),
    PRIMARY KEY (FormKey, ColName)
);

-- Renames a goods code. Where the new code already exists (a merge), the old goods row goes, and an old
-- stock row whose year and warehouse the new code already holds is added into that row (quantity and
-- amount) and deleted. The old code's other stock rows move to the new code.
CREATE OR REPLACE FUNCTION sys_DoiMaDanhMuc("strMaMoi" varchar, "strMaCu" varchar) RETURNS void AS $$
BEGIN
    IF EXISTS (SELECT 1 FROM S00T_HangHoa WHERE MaHang = "strMaMoi") THEN
        DELETE FROM S00T_HangHoa WHERE MaHang = "strMaCu";
        UPDATE S00T_DKTonKho t SET SoLuong = t.SoLuong + o.SoLuong, ThanhTien = t.ThanhTien + o.ThanhTien
            FROM S00T_DKTonKho o
            WHERE t.MaHang = "strMaMoi" AND o.MaHang = "strMaCu" AND o.Nam = t.Nam AND o.MaKho = t.MaKho;
        DELETE FROM S00T_DKTonKho o WHERE o.MaHang = "strMaCu" AND EXISTS (SELECT 1 FROM S00T_DKTonKho t
            WHERE t.MaHang = "strMaMoi" AND t.Nam = o.Nam AND t.MaKho = o.MaKho);
    ELSE
        UPDATE S00T_HangHoa SET MaHang = "strMaMoi" WHERE MaHang = "strMaCu";
    END IF;
    UPDATE S00T_DKTonKho SET MaHang = "strMaMoi" WHERE MaHang = "strMaCu";
END
$$ LANGUAGE plpgsql;
