Imports S07_KhuyenMai

' J12: the promotions another module gets for a date.
Public Class CKhuyenMaiTests
    ''' <summary>
    ''' Checks which promotions count as running at a given moment.
    ''' </summary>
    <Fact>
    Public Sub J12_PromotionsRunningOnADateAreNotVoidedNorEndedAndHoldTheDate()
        Ui.Run(Sub()
                   ' The seven rows cover these cases: running, starting that day, ending later
                   ' that same day, voided (Huy), flagged ended (KetThuc), starting the next day
                   ' and ended the day before.
                   Db.Exec("INSERT INTO S07T_KhuyenMai (ID1, ID2, NgayBatDau, NgayKetThuc, KetThuc, Huy, LoaiKMai) VALUES " &
                           "('1', 'DANG', '2026-06-01', '2026-06-30', 0, 0, 'KMHoaDon'), " &
                           "('2', 'BATDAU', '2026-06-15', '2026-07-31', 0, 0, 'KMMaHang'), " &
                           "('3', 'KETTHUCNGAY', '2026-05-01', '2026-06-15 18:00', 0, 0, 'KMTangHang'), " &
                           "('4', 'HUY', '2026-06-01', '2026-06-30', 0, 1, 'KMHoaDon'), " &
                           "('5', 'DAKETTHUC', '2026-06-01', '2026-06-30', 1, 0, 'KMHoaDon'), " &
                           "('6', 'CHUATOI', '2026-06-16', '2026-06-30', 0, 0, 'KMHoaDon'), " &
                           "('7', 'DAQUA', '2026-05-01', '2026-06-14', 0, 0, 'KMHoaDon')")
                   ' The moment is 10:30, so KETTHUCNGAY, which ends at 18:00 the same day, still
                   ' counts as running.
                   Dim dt = New CKhuyenMai(New sys_ConData.sys_ConData).LayChuongTrinhKM(New Date(2026, 6, 15, 10, 30, 0))
                   ' Sorted before comparing, so the order in which rows are returned does not
                   ' matter.
                   Assert.Equal({"BATDAU", "DANG", "KETTHUCNGAY"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ID2"))).OrderBy(Function(x) x).ToArray())
               End Sub)
    End Sub
End Class
