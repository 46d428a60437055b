-- The view the S07 card procedures read. Safe to run again.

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
