Imports System.Reflection
Imports S07_KhuyenMai

' J3 promotion list, J7 VIP card list, J13 grid layouts, and the list criteria.
Public Class DanhSachTests
    Private Shared Sub Promo(ByVal id1 As String, ByVal id2 As String, ByVal ten As String, ByVal tu As String, ByVal den As String,
                             ByVal loai As String, Optional ByVal ketThuc As Integer = 0, Optional ByVal huy As Integer = 0)
        Db.Exec("INSERT INTO S07T_KhuyenMai (ID1, ID2, TenKM_V, NgayBatDau, NgayKetThuc, LoaiKMai, KetThuc, Huy) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
                id1, id2, ten, tu, den, loai, ketThuc, huy)
    End Sub

    ''' <summary>The next S07F_DKL_KhuyenMai gets these criteria and Nhận.</summary>
    Private Shared Sub CriteriaKM(ByVal tu As Date, ByVal den As Date, Optional ByVal hoaDon As Boolean = True, Optional ByVal hangHoa As Boolean = True,
                                  Optional ByVal tangHang As Boolean = True, Optional ByVal ketThuc As Boolean = False,
                                  Optional ByVal ma As String = "", Optional ByVal ten As String = "")
        ' Fills every criteria field of the next S07F_DKL_KhuyenMai, so no earlier value carries
        ' over.
        Ui.OnDialog(Of S07F_DKL_KhuyenMai)(Sub(d)
                                                d.dtpTuNgay.aaValue = tu : d.dtpDenNgay.aaValue = den
                                                d.chkCK_HoaDon.aaChecked = hoaDon : d.chkCK_HangHoa.aaChecked = hangHoa
                                                d.chkCK_TangHang.aaChecked = tangHang : d.chkKetThuc.aaChecked = ketThuc
                                                d.txtMaKM.aaText = ma : d.txtTenKM.aaText = ten
                                                d.btnNhan.PerformClick()
                                            End Sub)
    End Sub

    ''' <summary>
    ''' Opens the promotion list in language "v" for user "admin". The list asks for its criteria
    ''' while opening.
    ''' </summary>
    Private Shared Function OpenKM() As S07F_BK_KhuyenMai
        Return Ui.Show(New S07F_BK_KhuyenMai(New sys_ConData.sys_ConData, New sg_Sercurity.sg_Sercurity, "v", "admin"))
    End Function

    ''' <summary>The column's values over the grid's data rows.</summary>
    Private Shared Function Col(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal name As String) As String()
        ' Starts at 1 to skip the header row.
        Return Enumerable.Range(1, g.Rows.Count - 1).Select(Function(i) CStr(g(i, name))).ToArray()
    End Function

    ''' <summary>Raises a protected On… event method of a control (Validated, DoubleClick), as the user's action would.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String)
        ' Reflection on Control finds the protected On… method. Pump lets the work it queues
        ' finish before asserting.
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Ui.Pump()
    End Sub

    ''' <summary>
    ''' Single fails on zero or on several open forms of the type, which is how J3 proves an editor
    ''' is not opened twice.
    ''' </summary>
    Private Shared Function OpenOne(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Single()
    End Function

    <Fact>
    Public Sub J3_PromotionListIsSearchedFilteredAndOpensEachRowInItsEditor()
        Ui.Run(Sub()
                   ' There is one promotion of each type, and the criteria cover the whole year
                   ' with every type checked, so all three are listed.
                   Promo("H1", "HD01", "Giảm hoá đơn", "2026-01-10", "2026-12-31", "KMHoaDon")
                   Promo("M1", "MH01", "Giảm mặt hàng", "2026-02-10", "2026-12-31", "KMMaHang")
                   Promo("T1", "TH01", "Tặng hàng", "2026-03-10", "2026-12-31", "KMTangHang")
                   CriteriaKM(#1/1/2026#, #12/31/2026#)
                   Dim f = OpenKM()
                   Assert.Equal({"HD01", "MH01", "TH01"}, Col(f.g, "ID2"))
                   ' The code box filters the loaded rows, keeping only codes that match "MH".
                   f.txtID2.aaText = "MH" : Raise(f.txtID2, "OnValidated")
                   Assert.Equal({"MH01"}, Col(f.g, "ID2"))
                   ' The code filter is cleared first, so only the name filter applies.
                   f.txtID2.aaText = "" : f.txtTenKM.aaText = "Tặng" : Raise(f.txtTenKM, "OnValidated")
                   Assert.Equal({"TH01"}, Col(f.g, "ID2"))
                   ' A name the filter cannot read is reported, and the grid draws again.
                   f.txtTenKM.aaText = "Giảm 10% Tết" : Raise(f.txtTenKM, "OnValidated")
                   ' After the failed filter, drawing must be switched back on and a single
                   ' message shown.
                   Assert.True(f.g.Redraw)
                   Assert.Single(Ui.Messages)
                   ' Clearing the name brings all three rows back for the steps that follow.
                   f.txtTenKM.aaText = "" : Raise(f.txtTenKM, "OnValidated")

                   ' F2 opens the selected row in the editor for its LoaiKMai: KMHoaDon gives
                   ' S07F_KhuyenMaiHoaDon.
                   f.g.Row = 1 : Ui.Press(f, Keys.F2)
                   Assert.Equal("HD01", OpenOne(Of S07F_KhuyenMaiHoaDon)().txtID2.aaText)
                   ' A double-click also opens the row, here a KMMaHang editor.
                   f.g.Row = 2 : Raise(f.g, "OnDoubleClick")
                   Assert.Equal("MH01", OpenOne(Of S07F_KhuyenMaiMaHang)().txtID2.aaText)
                   ' The counter holds prefix TH, current number 4 and length 3. F3 then opens a
                   ' new record whose code is TH plus 5 padded to three digits, giving TH005.
                   Db.Exec("INSERT INTO S00T_Counter (MaCT, TienTo, SoHienTai, DoDai) VALUES ('KMTangHang', 'TH', 4, 3)")
                   f.g.Row = 3 : Ui.Press(f, Keys.F3)
                   Assert.Equal("TH005", OpenOne(Of S07F_KhuyenMaiHangTangHang)().txtID2.aaText)

                   ' After one editor closes and another opens, an editor already open is brought forward, not opened again.
                   OpenOne(Of S07F_KhuyenMaiHoaDon)().Close() : Ui.Pump()
                   ' The HoaDon editor was closed, so F3 on row 1 opens a new one. F2 on row 3
                   ' targets the TangHang editor that is still open.
                   f.g.Row = 1 : Ui.Press(f, Keys.F3)
                   f.g.Row = 3 : Ui.Press(f, Keys.F2)
                   ' There is still only the earlier message, and the open editor keeps TH005
                   ' instead of loading TH01.
                   Assert.Single(Ui.Messages)
                   Assert.Equal("TH005", OpenOne(Of S07F_KhuyenMaiHangTangHang)().txtID2.aaText)
                   ' A throwaway form that only shares the list's Name is reported as loaded, so
                   ' the check goes by name.
                   Assert.True(Md07.CheckFormIsLoad(New Form With {.Name = f.Name}))

                   ' F6: the criteria again (not modal); Nhận refills the list.
                   CriteriaKM(#1/1/2026#, #12/31/2026#, hangHoa:=False, tangHang:=False)
                   ' F6 shows the criteria without blocking, so the test waits for the header plus
                   ' HD01, which is 2 rows.
                   Ui.Press(f, Keys.F6)
                   Ui.WaitFor(Function() f.g.Rows.Count = 2)
                   Assert.Equal({"HD01"}, Col(f.g, "ID2"))

                   ' Bỏ qua: the list form closes in Load, never shown.
                   Ui.OnDialog(Of S07F_DKL_KhuyenMai)(Sub(d) d.btnBoQua.PerformClick())
                   ' The criteria were cancelled, so the form closes itself while loading and is
                   ' already disposed.
                   Dim cancelled = OpenKM()
                   Assert.False(cancelled.Visible)
                   Assert.True(cancelled.IsDisposed)
               End Sub)
    End Sub

    ''' <summary>
    ''' Checks each list criterion with a promotion that fails only that criterion.
    ''' </summary>
    <Fact>
    Public Sub PromotionListCriteria_TypeEndedPeriodAndText()
        Ui.Run(Sub()
                   Promo("1", "KM01", "Giảm A", "2026-02-01", "2026-03-01", "KMHoaDon")
                   ' KM02 starts before the period but ends inside it, so overlapping is enough.
                   Promo("2", "KM02", "Giảm B", "2025-12-01", "2026-01-15", "KMTangHang")   ' overlaps the period's start
                   Promo("3", "KM03", "Giảm C", "2026-02-01", "2026-03-01", "KMMaHang")     ' type not checked
                   Promo("4", "KM04", "Giảm D", "2026-02-01", "2026-03-01", "KMHoaDon", 1)  ' ended
                   Promo("5", "KM05", "Giảm E", "2025-01-01", "2025-12-31", "KMHoaDon")     ' period outside
                   Promo("6", "KM06", "Giảm F", "2026-02-01", "2026-03-01", "KMHoaDon", 0, 1) ' voided
                   Promo("7", "XX07", "Giảm G", "2026-02-01", "2026-03-01", "KMHoaDon")     ' code
                   Promo("8", "KM08", "Khác H", "2026-02-01", "2026-03-01", "KMHoaDon")     ' name
                   ' KM03 (type unchecked), KM04 (ended), KM05 (outside), KM06 (voided), XX07
                   ' (code) and KM08 (name) drop out.
                   CriteriaKM(#1/1/2026#, #6/30/2026#, hangHoa:=False, ma:="KM", ten:="Giảm")
                   Dim f = OpenKM()
                   Assert.Equal({"KM02", "KM01"}, Col(f.g, "ID2"))
                   ' With ketThuc set, only ended promotions are listed, so KM04 is the only one
                   ' that passes every other criterion.
                   CriteriaKM(#1/1/2026#, #6/30/2026#, hangHoa:=False, ketThuc:=True, ma:="KM", ten:="Giảm")
                   Ui.Press(f, Keys.F6)
                   Ui.WaitFor(Function() f.g.Rows.Count = 2)
                   Assert.Equal({"KM04"}, Col(f.g, "ID2"))
               End Sub)
    End Sub

    Private Shared Sub Card(ByVal ma As String, ByVal tenKH As String, ByVal dienThoai As String, ByVal ngayPhatHanh As String,
                            ByVal suDung As Integer, ByVal diem As Integer)
        Db.Exec("INSERT INTO S07T_TheVip (MaThe, TenThe_V, TenKH, DienThoai, NgayPhatHanh, SuDung, SoDiemMacDinh) VALUES (@p0, @p0, @p1, @p2, @p3, @p4, @p5)",
                ma, tenKH, dienThoai, ngayPhatHanh, suDung, diem)
    End Sub

    ''' <summary>The next S07F_DKL_TheVip gets these criteria and Nhận.</summary>
    Private Shared Sub CriteriaThe(ByVal loaiThe As String)
        ' Criteria: issued within the year, name containing "Nguyễn", phone containing "090", and
        ' in use. An empty loaiThe puts no limit on the card type.
        Ui.OnDialog(Of S07F_DKL_TheVip)(Sub(d)
                                             d.dtpTuNgay.aaValue = #1/1/2026# : d.dtpDenNgay.aaValue = #12/31/2026#
                                             d.cboLoaiThe.aaValueCode = loaiThe
                                             d.txtTenKH.aaText = "Nguyễn" : d.txtDienThoai.aaText = "090" : d.chkSuDung.aaChecked = True
                                             d.btnNhan.PerformClick()
                                         End Sub)
    End Sub

    <Fact>
    Public Sub J7_CardListIsSearchedShowsEachCardsReceiptsAndOpensCards()
        Ui.Run(Sub()
                   ' Bands by points: BAC covers 0–100 and VANG covers 100–1000.
                   Db.Exec("INSERT INTO S07T_LoaiTheVip (MaLoaiThe, TenLoaiThe) VALUES ('BAC', 'Bạc'), ('VANG', 'Vàng')")
                   Db.Exec("INSERT INTO S07T_KhaiBaoMucChietKhau (MaLoaiThe, TenLoaiThe, ChietKhau, TuGiaTri, DenGiaTri) VALUES ('BAC', 'Bạc', 5, 0, 100), ('VANG', 'Vàng', 10, 100, 1000)")
                   Card("C1", "Nguyễn Văn An", "0901111", "2026-03-01", 1, 150)
                   Card("C2", "Nguyễn Thị Bình", "0902222", "2026-04-01", 1, 50)
                   ' X1 to X4 each fail one criterion: issue date, in use, name and phone. P4
                   ' belongs to X4, so it never shows.
                   Card("X1", "Nguyễn Văn Xa", "0903333", "2025-06-01", 1, 50)  ' issued before the range
                   Card("X2", "Nguyễn Văn Yên", "0904444", "2026-05-01", 0, 50) ' not in use
                   Card("X3", "Trần Văn Cư", "0905555", "2026-05-01", 1, 50)    ' name
                   Card("X4", "Nguyễn Văn Dũng", "0123456", "2026-05-01", 1, 50) ' phone
                   Db.Exec("INSERT INTO S00T_PhieuBanHang (MaPhieu, NgayPhieu, MaTheVip, TongTien) VALUES ('P1', '2026-05-01', 'C1', 100), ('P2', '2026-05-02', 'C1', 200), ('P3', '2026-05-03', 'C2', 50), ('P4', '2026-05-03', 'X4', 70)")
                   CriteriaThe("")
                   Dim f = Ui.Show(New S07F_BK_TheVip(New sys_ConData.sys_ConData, New sg_Sercurity.sg_Sercurity, "v", "admin"))
                   Assert.Equal({"C1", "C2"}, Col(f.g, "MaThe"))
                   ' The g1 list follows the selected card: C1 gives P1 and P2, and C2 gives P3.
                   Assert.Equal({"P1", "P2"}, Col(f.g1, "MaPhieu"))
                   f.g.Row = 2
                   Assert.Equal({"P3"}, Col(f.g1, "MaPhieu"))
                   ' The same box matches a phone ("0901") and a name ("Bình").
                   f.txtTenKM.aaText = "0901" : Raise(f.txtTenKM, "OnValidated")
                   Assert.Equal({"C1"}, Col(f.g, "MaThe"))
                   f.txtTenKM.aaText = "Bình" : Raise(f.txtTenKM, "OnValidated")
                   Assert.Equal({"C2"}, Col(f.g, "MaThe"))

                   ' Only C2 is left after the name filter. F2 opens it with F4 disabled, and F3
                   ' opens an empty card with F4 enabled.
                   f.g.Row = 1 : Ui.Press(f, Keys.F2)
                   Dim tv = OpenOne(Of S07F_TheVip)()
                   Assert.Equal("C2", tv.txtMaThe.aaText)
                   Assert.False(tv.btnF4.Enabled)
                   tv.Close() : Ui.Pump()
                   Ui.Press(f, Keys.F3)
                   tv = OpenOne(Of S07F_TheVip)()
                   Assert.Equal("", tv.txtMaThe.aaText)
                   Assert.True(tv.btnF4.Enabled)

                   Assert.True(f.panChiTiet.Visible)
                   ' btnMoRong hides the detail panel, and a second press shows it again.
                   f.btnMoRong.PerformClick()
                   Assert.False(f.panChiTiet.Visible)
                   f.btnMoRong.PerformClick()
                   Assert.True(f.panChiTiet.Visible)

                   ' C1 has 150 points, which falls in VANG's 100–1000 band. C2 has 50, which
                   ' falls in BAC's band.
                   CriteriaThe("VANG")
                   Ui.Press(f, Keys.F6)
                   Ui.WaitFor(Function() f.g.Rows.Count = 2)
                   Assert.Equal({"C1"}, Col(f.g, "MaThe"))
               End Sub)
    End Sub

    <Fact>
    Public Sub J13_SavedGridLayoutIsRestoredAndNarrowColumnsHidden()
        Ui.Run(Sub()
                   Promo("H1", "HD01", "Giảm hoá đơn", "2026-01-10", "2026-12-31", "KMHoaDon")
                   CriteriaKM(#1/1/2026#, #12/31/2026#)
                   Dim f = OpenKM()
                   ' The caption change and the 2-pixel width are made before F11, so that the
                   ' layout saved includes them.
                   f.g.Cols("TenKM").Caption = "Tên chương trình"
                   f.g.Cols("GhiChu").Width = 2
                   Ui.Press(f, Keys.F11)
                   ' Pump lets the close finish before the list is opened again.
                   f.Close() : Ui.Pump()

                   CriteriaKM(#1/1/2026#, #12/31/2026#)
                   f = OpenKM()
                   ' After reopening, the saved caption is shown again. The narrow GhiChu column
                   ' is hidden while ID2 stays visible.
                   Assert.Equal("Tên chương trình", f.g.Cols("TenKM").Caption)
                   Assert.False(f.g.Cols("GhiChu").Visible)
                   Assert.True(f.g.Cols("ID2").Visible)
               End Sub)
    End Sub
End Class
