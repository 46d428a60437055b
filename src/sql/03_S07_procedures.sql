-- The S07 module's procedures, for MariaDB. IN parameters are named as the VB code passes them
-- less the "@"; column references are always qualified with a table alias, since an unqualified
-- name would resolve to the parameter. Dates arrive as 'yyyy-MM-dd' text (DateForSQL).
-- Safe to run again.

DELIMITER //

-- ---------------------------------------------------------------- promotions

-- The header of one promotion (all columns of S07T_KhuyenMai).
CREATE OR REPLACE PROCEDURE S07S_GetDataInfo_KhuyenMai(IN ID1 VARCHAR(50))
BEGIN
    SELECT k.ID1, k.ID2, k.TenKM_V, k.NgayBatDau, k.NgayKetThuc, k.GhiChu, k.MaNVLap,
           k.KetThuc, k.Huy, k.LoaiKMai
    FROM S07T_KhuyenMai k
    WHERE k.ID1 = ID1;
END //

-- The tiers of an invoice-value promotion, not voided.
CREATE OR REPLACE PROCEDURE S07S_GetDataItem_KhuyenMaiHoaDon(IN ID1 VARCHAR(50), IN lang VARCHAR(10))
BEGIN
    SELECT d.ID1, d.ID2, d.Huy, d.TuGiaTri, d.DenGiaTri, d.CK, d.TienCK, d.STCK
    FROM S07T_KhuyenMai_HoaDon d
    WHERE d.ID1 = ID1 AND IFNULL(d.Huy, 0) = 0
    ORDER BY d.AutoID;
END //

-- The goods of an item promotion, not voided.
CREATE OR REPLACE PROCEDURE S07S_GetDataItem_KhuyenMaiMaHang(IN ID1 VARCHAR(50), IN lang VARCHAR(10))
BEGIN
    SELECT d.ID1, d.ID2, d.Huy, d.MaHang, d.TenHang, d.DVT, d.SoLuong, d.CK, d.TienCK, d.STCK
    FROM S07T_KhuyenMai_MaHang d
    WHERE d.ID1 = ID1 AND IFNULL(d.Huy, 0) = 0
    ORDER BY d.AutoID;
END //

-- The goods of a gift promotion, not voided.
CREATE OR REPLACE PROCEDURE S07S_GetDataItem_KhuyenMaiTangHang(IN ID1 VARCHAR(50), IN lang VARCHAR(10))
BEGIN
    SELECT d.ID1, d.ID2, d.Huy, d.NhomKM, d.MaHang, d.TenHang, d.SoLuong, d.KMai
    FROM S07T_KhuyenMai_TangHang d
    WHERE d.ID1 = ID1 AND IFNULL(d.Huy, 0) = 0
    ORDER BY d.NhomKM, d.AutoID;
END //

-- The promotion list: not voided, period meeting [TuNgay, DenNgay], code and name containing
-- MaKM and TenKM, of the checked types, ended or not as KetThuc says.
CREATE OR REPLACE PROCEDURE S07S_GetListKhuyenMai(IN TuNgay VARCHAR(50), IN DenNgay VARCHAR(50),
    IN MaKM VARCHAR(50), IN TenKM VARCHAR(255), IN CKHoaDon TINYINT, IN CKHangHoa TINYINT,
    IN CKHangTangHang TINYINT, IN KetThuc TINYINT, IN lang VARCHAR(10))
BEGIN
    DECLARE dTu DATE DEFAULT CAST(TuNgay AS DATE);
    DECLARE dDen DATE DEFAULT CAST(DenNgay AS DATE);
    SELECT k.ID1, k.ID2, k.TenKM_V AS TenKM, k.NgayBatDau, k.NgayKetThuc, k.LoaiKMai,
           k.KetThuc, k.GhiChu, k.MaNVLap
    FROM S07T_KhuyenMai k
    WHERE IFNULL(k.Huy, 0) = 0
      AND (dDen IS NULL OR DATE(k.NgayBatDau) <= dDen)
      AND (dTu IS NULL OR DATE(k.NgayKetThuc) >= dTu)
      AND INSTR(IFNULL(k.ID2, ''), IFNULL(MaKM, '')) > 0
      AND INSTR(IFNULL(k.TenKM_V, ''), IFNULL(TenKM, '')) > 0
      AND (   (IFNULL(CKHoaDon, 0) <> 0 AND k.LoaiKMai = 'KMHoaDon')
           OR (IFNULL(CKHangHoa, 0) <> 0 AND k.LoaiKMai = 'KMMaHang')
           OR (IFNULL(CKHangTangHang, 0) <> 0 AND k.LoaiKMai = 'KMTangHang'))
      AND IFNULL(k.KetThuc, 0) = (IFNULL(KetThuc, 0) <> 0)
    ORDER BY k.NgayBatDau, k.ID2;
END //

-- The promotions running on a date: not voided, not ended, period holding the date.
CREATE OR REPLACE PROCEDURE S07F_LayChuongTrinhKM(IN Ngay VARCHAR(50), IN lang VARCHAR(10))
BEGIN
    DECLARE d DATE DEFAULT CAST(Ngay AS DATE);
    SELECT k.ID1, k.ID2, k.TenKM_V, k.NgayBatDau, k.NgayKetThuc, k.LoaiKMai, k.GhiChu, k.MaNVLap
    FROM S07T_KhuyenMai k
    WHERE IFNULL(k.Huy, 0) = 0
      AND IFNULL(k.KetThuc, 0) = 0
      AND DATE(k.NgayBatDau) <= d
      AND DATE(k.NgayKetThuc) >= d
    ORDER BY k.NgayBatDau, k.ID2;
END //

-- Goods of a group for the quick add: MaHang, TenHang (in the language), DVT.
CREATE OR REPLACE PROCEDURE S07S_GetHangHoaByNhomHang(IN NhomHang VARCHAR(50), IN lang VARCHAR(10))
BEGIN
    SELECT h.MaHang,
           CASE WHEN LOWER(IFNULL(lang, 'v')) = 'v' THEN h.TenHang_V ELSE h.TenHang_E END AS TenHang,
           h.DVT
    FROM S00T_HangHoa h
    WHERE h.MaNhomHang = NhomHang
    ORDER BY h.MaHang;
END //

-- ---------------------------------------------------------------- VIP cards

-- Card types: Code, Name.
CREATE OR REPLACE PROCEDURE GetCodeName_LoaiTheVip()
BEGIN
    SELECT l.MaLoaiThe AS Code, l.TenLoaiThe AS Name
    FROM S07T_LoaiTheVip l
    ORDER BY l.MaLoaiThe;
END //

-- Cards: Code, Name (card name in the language). Type 0: all cards; otherwise cards in use.
CREATE OR REPLACE PROCEDURE S07S_GetCodeName_TheVip(IN Type INT, IN lang VARCHAR(10))
BEGIN
    SELECT t.MaThe AS Code,
           CASE WHEN LOWER(IFNULL(lang, 'v')) = 'v' OR IFNULL(t.TenThe_E, '') = ''
                THEN t.TenThe_V ELSE t.TenThe_E END AS Name
    FROM S07T_TheVip t
    WHERE IFNULL(Type, 0) = 0 OR IFNULL(t.SuDung, 0) <> 0
    ORDER BY t.MaThe;
END //

-- The card list (Type 0) and the sales receipts of the listed cards (Type 1). Cards: issued in
-- [TuNgay, DenNgay], TenKH and DienThoai containing the texts, SuDung as the box, and, when
-- LoaiThe is given, of that card type (the discount band of their points, see S07V_TheVip).
CREATE OR REPLACE PROCEDURE S07S_GetList_TheVip_InfoItem(IN TuNgay VARCHAR(50), IN DenNgay VARCHAR(50),
    IN LoaiThe VARCHAR(50), IN TenKH VARCHAR(255), IN DienThoai VARCHAR(50), IN SuDung TINYINT,
    IN Type INT)
BEGIN
    DECLARE dTu DATE DEFAULT CAST(TuNgay AS DATE);
    DECLARE dDen DATE DEFAULT CAST(DenNgay AS DATE);
    IF IFNULL(Type, 0) = 0 THEN
        SELECT v.MaThe, v.TenThe_V, v.TenKH, v.DienThoai, v.DiaChi, v.NgayPhatHanh, v.NgayHetHan,
               v.LoaiThe, l.TenLoaiThe, v.SoDiemMacDinh, v.DiemTichLuy, v.TongDiem,
               v.MucChietKhau, v.SuDung
        FROM S07V_TheVip v
        LEFT JOIN S07T_LoaiTheVip l ON l.MaLoaiThe = v.LoaiThe
        WHERE (dTu IS NULL OR DATE(v.NgayPhatHanh) >= dTu)
          AND (dDen IS NULL OR DATE(v.NgayPhatHanh) <= dDen)
          AND INSTR(IFNULL(v.TenKH, ''), IFNULL(TenKH, '')) > 0
          AND INSTR(IFNULL(v.DienThoai, ''), IFNULL(DienThoai, '')) > 0
          AND IFNULL(v.SuDung, 0) = (IFNULL(SuDung, 0) <> 0)
          AND (IFNULL(LoaiThe, '') = '' OR v.LoaiThe = LoaiThe)
        ORDER BY v.MaThe;
    ELSE
        SELECT p.MaTheVip AS MaThe, p.MaPhieu, p.NgayPhieu, p.TienHang, p.TienThue, p.TienCK,
               p.PhiPhucVu, p.TongTien
        FROM S00T_PhieuBanHang p
        JOIN S07V_TheVip v ON v.MaThe = p.MaTheVip
        WHERE (dTu IS NULL OR DATE(v.NgayPhatHanh) >= dTu)
          AND (dDen IS NULL OR DATE(v.NgayPhatHanh) <= dDen)
          AND INSTR(IFNULL(v.TenKH, ''), IFNULL(TenKH, '')) > 0
          AND INSTR(IFNULL(v.DienThoai, ''), IFNULL(DienThoai, '')) > 0
          AND IFNULL(v.SuDung, 0) = (IFNULL(SuDung, 0) <> 0)
          AND (IFNULL(LoaiThe, '') = '' OR v.LoaiThe = LoaiThe)
        ORDER BY p.MaTheVip, p.NgayPhieu, p.MaPhieu;
    END IF;
END //

-- ---------------------------------------------------------------- reports

-- VIP sales: one row a card (all cards when MaTheVip is empty; TenKH containing the text) with
-- the total of its receipts.
CREATE OR REPLACE PROCEDURE S07S_BCDoanhSoTheVip(IN MaTheVip VARCHAR(50), IN TenKH VARCHAR(255), IN lang VARCHAR(10))
BEGIN
    SELECT t.MaThe AS MaTheVip, IFNULL(t.TenKH, '') AS TenKH, IFNULL(t.DiaChi, '') AS DiaChi,
           IFNULL((SELECT SUM(p.TongTien) FROM S00T_PhieuBanHang p WHERE p.MaTheVip = t.MaThe), 0)
               AS TongTien
    FROM S07T_TheVip t
    WHERE (IFNULL(MaTheVip, '') = '' OR t.MaThe = MaTheVip)
      AND INSTR(IFNULL(t.TenKH, ''), IFNULL(TenKH, '')) > 0
    ORDER BY t.MaThe;
END //

-- VIP sales detail: the receipts of one card.
CREATE OR REPLACE PROCEDURE S07S_BCDoanhSoTheVipChiTiet(IN MaTheVip VARCHAR(50), IN lang VARCHAR(10))
BEGIN
    SELECT p.MaPhieu, p.NgayPhieu, p.TienHang, p.TienThue, p.TienCK, p.PhiPhucVu, p.TongTien
    FROM S00T_PhieuBanHang p
    WHERE p.MaTheVip = MaTheVip
    ORDER BY p.NgayPhieu, p.MaPhieu;
END //

DELIMITER ;
