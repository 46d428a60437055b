-- Helpers of the S07 procedures. Safe to run again.

DELIMITER //

-- The forms pass dates as text (DateForSQL). Reads 'yyyy-MM-dd' / 'yyyy/MM/dd' / 'yyyyMMdd'
-- (a time part may follow) and, as SQL Server does, 'M/d/yyyy'; with a first number above 12,
-- 'd/M/yyyy'. Empty or NULL gives NULL.
CREATE OR REPLACE FUNCTION S07FN_ToDate(s VARCHAR(50)) RETURNS DATE DETERMINISTIC
BEGIN
    DECLARE t VARCHAR(50) DEFAULT TRIM(IFNULL(s, ''));
    IF t = '' THEN
        RETURN NULL;
    END IF;
    SET t = SUBSTRING_INDEX(REPLACE(t, 'T', ' '), ' ', 1);
    IF t REGEXP '^[0-9]{1,2}[/.-][0-9]{1,2}[/.-][0-9]{4}$' THEN
        SET t = REPLACE(REPLACE(t, '.', '/'), '-', '/');
        IF CAST(SUBSTRING_INDEX(t, '/', 1) AS UNSIGNED) > 12 THEN
            RETURN STR_TO_DATE(t, '%d/%m/%Y');
        END IF;
        RETURN STR_TO_DATE(t, '%m/%d/%Y');
    END IF;
    RETURN CAST(t AS DATE);
END //

DELIMITER ;

-- The VIP cards with their points and their card type: the discount band where
-- TuGiaTri <= SoDiemMacDinh + DiemTichLuy < DenGiaTri (the lowest such band).
CREATE OR REPLACE VIEW S07V_TheVip AS
SELECT t.*,
       IFNULL(t.SoDiemMacDinh, 0) + IFNULL(t.DiemTichLuy, 0) AS TongDiem,
       (SELECT m.MaLoaiThe FROM S07T_KhaiBaoMucChietKhau m
        WHERE m.TuGiaTri <= IFNULL(t.SoDiemMacDinh, 0) + IFNULL(t.DiemTichLuy, 0)
          AND IFNULL(t.SoDiemMacDinh, 0) + IFNULL(t.DiemTichLuy, 0) < m.DenGiaTri
        ORDER BY m.TuGiaTri LIMIT 1) AS LoaiThe
FROM S07T_TheVip t;
