-- The S07 module's own tables (promotions and VIP cards), for MariaDB. No data rows.
-- Every non-key column has a default, so a row typed in a grid with blanks inserts.
-- Flags are TINYINT(1) (read back as Boolean). Safe to run again.

-- Promotion headers. ID1 is the internal key (from the S00T_MaDVCS counter), ID2 the code shown.
-- LoaiKMai: 'KMHoaDon' (invoice value), 'KMMaHang' (item), 'KMTangHang' (gift goods).
CREATE TABLE IF NOT EXISTS S07T_KhuyenMai (
    ID1          VARCHAR(50)   NOT NULL PRIMARY KEY,
    ID2          VARCHAR(50)   NULL DEFAULT '',
    TenKM_V      VARCHAR(255)  NULL DEFAULT '',
    NgayBatDau   DATETIME      NULL DEFAULT NULL,
    NgayKetThuc  DATETIME      NULL DEFAULT NULL,
    GhiChu       VARCHAR(1000) NULL DEFAULT '',
    MaNVLap      VARCHAR(50)   NULL DEFAULT '',
    KetThuc      TINYINT(1)    NULL DEFAULT 0,
    Huy          TINYINT(1)    NULL DEFAULT 0,
    LoaiKMai     VARCHAR(20)   NULL DEFAULT '',
    KEY IX_S07T_KhuyenMai_ID2 (ID2)
);

-- Invoice-value tiers of a promotion. AutoID is the row key; the procedures don't return it.
CREATE TABLE IF NOT EXISTS S07T_KhuyenMai_HoaDon (
    AutoID     INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    ID1        VARCHAR(50)   NULL DEFAULT '',
    ID2        VARCHAR(50)   NULL DEFAULT '',
    Huy        TINYINT(1)    NULL DEFAULT 0,
    TuGiaTri   DECIMAL(18,2) NULL DEFAULT 0,
    DenGiaTri  DECIMAL(18,2) NULL DEFAULT 0,
    CK         DECIMAL(18,2) NULL DEFAULT 0,
    TienCK     DECIMAL(18,2) NULL DEFAULT 0,
    STCK       TINYINT(1)    NULL DEFAULT 0,
    KEY IX_S07T_KhuyenMai_HoaDon_ID1 (ID1)
);

-- Discounted goods of an item promotion.
CREATE TABLE IF NOT EXISTS S07T_KhuyenMai_MaHang (
    AutoID     INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    ID1        VARCHAR(50)   NULL DEFAULT '',
    ID2        VARCHAR(50)   NULL DEFAULT '',
    Huy        TINYINT(1)    NULL DEFAULT 0,
    MaHang     VARCHAR(50)   NULL DEFAULT '',
    TenHang    VARCHAR(255)  NULL DEFAULT '',
    DVT        VARCHAR(50)   NULL DEFAULT '',
    SoLuong    DECIMAL(18,2) NULL DEFAULT 0,
    CK         DECIMAL(18,2) NULL DEFAULT 0,
    TienCK     DECIMAL(18,2) NULL DEFAULT 0,
    STCK       TINYINT(1)    NULL DEFAULT 0,
    KEY IX_S07T_KhuyenMai_MaHang_ID1 (ID1)
);

-- Goods of a gift promotion: per group NhomKM, the goods bought (KMai 0) and given (KMai 1).
CREATE TABLE IF NOT EXISTS S07T_KhuyenMai_TangHang (
    AutoID     INT           NOT NULL AUTO_INCREMENT PRIMARY KEY,
    ID1        VARCHAR(50)   NULL DEFAULT '',
    ID2        VARCHAR(50)   NULL DEFAULT '',
    Huy        TINYINT(1)    NULL DEFAULT 0,
    NhomKM     INT           NULL DEFAULT 0,
    MaHang     VARCHAR(50)   NULL DEFAULT '',
    TenHang    VARCHAR(255)  NULL DEFAULT '',
    SoLuong    DECIMAL(18,2) NULL DEFAULT 0,
    KMai       TINYINT(1)    NULL DEFAULT 0,
    KEY IX_S07T_KhuyenMai_TangHang_ID1 (ID1)
);

-- VIP card types.
CREATE TABLE IF NOT EXISTS S07T_LoaiTheVip (
    MaLoaiThe   VARCHAR(50)  NOT NULL PRIMARY KEY,
    TenLoaiThe  VARCHAR(255) NULL DEFAULT ''
);

-- Discount levels: a card whose points (SoDiemMacDinh + DiemTichLuy) fall in
-- [TuGiaTri, DenGiaTri) is of type MaLoaiThe and gets ChietKhau percent.
CREATE TABLE IF NOT EXISTS S07T_KhaiBaoMucChietKhau (
    MaLoaiThe   VARCHAR(50)   NOT NULL PRIMARY KEY,
    TenLoaiThe  VARCHAR(255)  NULL DEFAULT '',
    ChietKhau   DECIMAL(18,2) NULL DEFAULT 0,
    TuGiaTri    DECIMAL(18,2) NULL DEFAULT 0,
    DenGiaTri   DECIMAL(18,2) NULL DEFAULT 0
);

-- VIP cards: one column per input control of S07F_TheVip (the control name less its prefix).
CREATE TABLE IF NOT EXISTS S07T_TheVip (
    MaThe                   VARCHAR(50)   NOT NULL PRIMARY KEY,
    MaThe2                  VARCHAR(50)   NULL DEFAULT '',
    TenThe_V                VARCHAR(255)  NULL DEFAULT '',
    TenThe_E                VARCHAR(255)  NULL DEFAULT '',
    TenKH                   VARCHAR(255)  NULL DEFAULT '',
    DiaChi                  VARCHAR(500)  NULL DEFAULT '',
    DienThoai               VARCHAR(50)   NULL DEFAULT '',
    SinhNhat                DATETIME      NULL DEFAULT NULL,
    NgayPhatHanh            DATETIME      NULL DEFAULT NULL,
    NgayHetHan              DATETIME      NULL DEFAULT NULL,
    NgayTao                 DATETIME      NULL DEFAULT CURRENT_TIMESTAMP,
    SuDung                  TINYINT(1)    NULL DEFAULT 0,
    GhiChu                  VARCHAR(1000) NULL DEFAULT '',
    HeSoQuyDoiDiem          DECIMAL(18,4) NULL DEFAULT 0,
    HeSoQuyDoiDiem_SoDiem   DECIMAL(18,4) NULL DEFAULT 0,
    SoDiemMacDinh           DECIMAL(18,2) NULL DEFAULT 0,
    DiemTichLuy             DECIMAL(18,2) NULL DEFAULT 0,
    MucChietKhau            DECIMAL(18,2) NULL DEFAULT 0
);
