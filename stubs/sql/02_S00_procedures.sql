-- Stand-in for the host ERP's S00S_ procedures that the S07 module calls.
-- IN parameters are named as the VB code passes them less the "@"; column references are
-- always qualified, since an unqualified name would resolve to the parameter.
-- Safe to run again.

DELIMITER //

-- The employee code (MaNV) of a sign-in name.
CREATE OR REPLACE PROCEDURE S00S_GetEmpID_ByUser(IN UserID VARCHAR(50), IN lang VARCHAR(10))
BEGIN
    SELECT n.MaNV
    FROM S00T_NhanVien n
    WHERE n.UserID = UserID;
END //

-- The goods for the item search: Code, Name (in the language), DVT, GiaBanSi.
-- KhoHang (a warehouse) and Type are accepted and ignored here.
CREATE OR REPLACE PROCEDURE S00S_GetDataHangHoa(IN KhoHang VARCHAR(50), IN lang VARCHAR(10), IN Type INT)
BEGIN
    SELECT h.MaHang AS Code,
           CASE WHEN LOWER(IFNULL(lang, 'v')) = 'v' THEN h.TenHang_V ELSE h.TenHang_E END AS Name,
           h.DVT,
           h.GiaBanSi
    FROM S00T_HangHoa h
    ORDER BY h.MaHang;
END //

DELIMITER ;
