-- Stand-in for the host ERP's own tables (its SQL Server schema is not available here).
-- Only the tables and columns that the S07 module and its stand-ins use. No data rows.
-- Safe to run again.

-- Employees; UserID is the sign-in name that S00S_GetEmpID_ByUser looks up.
CREATE TABLE IF NOT EXISTS S00T_NhanVien (
    MaNV        VARCHAR(50)  NOT NULL PRIMARY KEY,
    TenNV_V     VARCHAR(255) NULL DEFAULT '',
    TenNV_E     VARCHAR(255) NULL DEFAULT '',
    UserID      VARCHAR(50)  NULL DEFAULT ''
);

-- Goods groups.
CREATE TABLE IF NOT EXISTS S00T_NhomHang (
    MaNhomHang     VARCHAR(50)  NOT NULL PRIMARY KEY,
    TenNhomHang_V  VARCHAR(255) NULL DEFAULT '',
    TenNhomHang_E  VARCHAR(255) NULL DEFAULT ''
);

-- Goods.
CREATE TABLE IF NOT EXISTS S00T_HangHoa (
    MaHang      VARCHAR(50)   NOT NULL PRIMARY KEY,
    TenHang_V   VARCHAR(255)  NULL DEFAULT '',
    TenHang_E   VARCHAR(255)  NULL DEFAULT '',
    DVT         VARCHAR(50)   NULL DEFAULT '',
    MaNhomHang  VARCHAR(50)   NULL DEFAULT '',
    GiaBanSi    DECIMAL(18,2) NULL DEFAULT 0,
    ThanhPham   TINYINT(1)    NULL DEFAULT 0,
    KEY IX_S00T_HangHoa_Nhom (MaNhomHang)
);

-- Tax rates.
CREATE TABLE IF NOT EXISTS S00T_ThueSuat (
    MaThue      VARCHAR(50)   NOT NULL PRIMARY KEY,
    TenThue_V   VARCHAR(255)  NULL DEFAULT '',
    TenThue_E   VARCHAR(255)  NULL DEFAULT '',
    ThueSuat    DECIMAL(18,2) NULL DEFAULT 0
);

-- Document-code counters (e.g. MaCT 'KMHoaDon', 'TheVip'): prefix, current number, digits.
CREATE TABLE IF NOT EXISTS S00T_Counter (
    MaCT        VARCHAR(50) NOT NULL PRIMARY KEY,
    TienTo      VARCHAR(50) NULL DEFAULT '',
    SoHienTai   INT         NULL DEFAULT 0,
    DoDai       INT         NULL DEFAULT 0
);

-- Internal-key counters (ID1 of the promotions).
CREATE TABLE IF NOT EXISTS S00T_MaDVCS (
    MaCT        VARCHAR(50) NOT NULL PRIMARY KEY,
    SoHienTai   INT         NULL DEFAULT 0
);

-- Saved grid layouts, one row a column of a grid (GridKey such as 'S07F_BK_TheVip.g').
CREATE TABLE IF NOT EXISTS S00T_FormatGrid (
    GridKey     VARCHAR(100) NOT NULL,
    ColName     VARCHAR(100) NOT NULL,
    ColIndex    INT          NULL DEFAULT 0,
    Width       INT          NULL DEFAULT -1,
    Caption_V   VARCHAR(255) NULL DEFAULT '',
    Caption_E   VARCHAR(255) NULL DEFAULT '',
    PRIMARY KEY (GridKey, ColName)
);

-- Sales receipts paid with a VIP card (the host's sales module writes them).
CREATE TABLE IF NOT EXISTS S00T_PhieuBanHang (
    MaPhieu     VARCHAR(50)   NOT NULL PRIMARY KEY,
    NgayPhieu   DATETIME      NULL DEFAULT NULL,
    MaTheVip    VARCHAR(50)   NULL DEFAULT '',
    TienHang    DECIMAL(18,2) NULL DEFAULT 0,
    TienThue    DECIMAL(18,2) NULL DEFAULT 0,
    TienCK      DECIMAL(18,2) NULL DEFAULT 0,
    PhiPhucVu   DECIMAL(18,2) NULL DEFAULT 0,
    TongTien    DECIMAL(18,2) NULL DEFAULT 0,
    KEY IX_S00T_PhieuBanHang_The (MaTheVip)
);
