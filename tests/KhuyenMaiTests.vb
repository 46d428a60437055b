Imports System.Globalization
Imports System.Reflection
Imports S07_KhuyenMai

' The three promotion editors (J4 invoice value, J5 item, J6 gift goods) and the rules they share.
Public Class KhuyenMaiTests
    ''' <summary>
    ''' Each form is given its own new data object and security object through these two helpers.
    ''' </summary>
    Private Function Data() As sys_ConData.sys_ConData
        Return New sys_ConData.sys_ConData
    End Function

    Private Function Sec() As sg_Sercurity.sg_Sercurity
        Return New sg_Sercurity.sg_Sercurity
    End Function

    ' Types a row's cells in order (name, text, name, text, ...).
    Private Sub TypeRow(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal row As Integer, ByVal ParamArray cells As String())
        ' Takes the arguments two at a time, column name then text, and types them through
        ' TypeCell in the order given, so each cell is typed after any effect of the earlier ones.
        For i As Integer = 0 To cells.Length - 1 Step 2
            TypeCell(g, row, cells(i), cells(i + 1))
        Next
    End Sub

    ''' <summary>
    ''' Turns a cell or column value into the text the asserts compare: Nothing and DBNull give "",
    ''' a Decimal drops trailing zeros and keeps at most two places (1000000.00 gives 1000000, 5.50
    ''' gives 5.5), and anything else is converted with the invariant culture, so a bit column reads
    ''' True or False.
    ''' </summary>
    Private Function Txt(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        If TypeOf v Is Decimal Then Return CDec(v).ToString("0.##", CultureInfo.InvariantCulture)
        Return Convert.ToString(v, CultureInfo.InvariantCulture)
    End Function

    ' The rows of a query, each as its values joined with "|".
    Private Function Rows(ByVal sql As String, ByVal ParamArray args As Object()) As String()
        ' Joins each row's columns through Txt in column order, so a whole row is compared as one
        ' string; rows come in the query's own order, which is why detail queries sort by AutoID.
        Return Db.Query(sql, args).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(AddressOf Txt))).ToArray()
    End Function

    ' Current numbers of the internal-key counter and of the document-code counter of a key ("" when none).
    Private Function Counters(ByVal key As String) As String
        ' The result is the MaDVCS number, a slash, then the Counter number; a table with no row
        ' for the key adds nothing, so "/" means neither row exists and "1/" means only the MaDVCS
        ' row does.
        Return Txt(Db.Scalar("SELECT SoHienTai FROM S00T_MaDVCS WHERE MaCT = @p0", key)) & "/" & Txt(Db.Scalar("SELECT SoHienTai FROM S00T_Counter WHERE MaCT = @p0", key))
    End Function

    Private Sub ClickLink(ByVal l As LinkLabel)
        ' OnLinkClicked is protected, so it is invoked by reflection with the label's first link,
        ' raising LinkClicked as a click would; Ui.Pump then runs before the test reads the form.
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(l, {New LinkLabelLinkClickedEventArgs(l.Links(0))})
        Ui.Pump()
    End Sub

    <Fact>
    Public Sub J4_InvoicePromotionIsNumberedSavedThenOpenedEditedAndVoided()
        Ui.Run(Sub()
                   Db.Exec("INSERT INTO S00T_NhanVien (MaNV, TenNV_V, UserID) VALUES ('NV01', 'Nguyễn An', 'admin')")
                   Db.Exec("INSERT INTO S00T_MaDVCS (MaCT, SoHienTai) VALUES ('KMHoaDon', 4)")
                   Db.Exec("INSERT INTO S00T_Counter (MaCT, TienTo, SoHienTai, DoDai) VALUES ('KMHoaDon', 'HD', 7, 4)")
                   Dim f = Ui.Show(New S07F_KhuyenMaiHoaDon(Data, Sec, "v", "admin"))
                   ' With MaDVCS at 4 and Counter at 7 (prefix HD, length 4), the form shows the
                   ' next numbers before any save: 4 + 1 padded to six digits gives
                   ' KMHoaDon000005, 7 + 1 padded to four gives HD0008, and the code box is locked
                   ' because the counter supplies it.
                   Assert.Equal("KMHoaDon000005|HD0008|False", f.txtID1.aaText & "|" & f.txtID2.aaText & "|" & f.txtID2.Enabled)
                   ' The employee box defaults to the row whose UserID matches the user name
                   ' passed to the form, admin, which is NV01.
                   Assert.Equal("NV01|Nguyễn An", f.cboMaNVLap.aaValueCode & "|" & f.cboMaNVLap.aaValueName)
                   f.txtTenKM_V.aaText = "Giảm theo hóa đơn"
                   TypeRow(f.g, 1, "TuGiaTri", "0", "DenGiaTri", "1000000", "CK", "5", "TienCK", "0")
                   TypeRow(f.g, 2, "TuGiaTri", "1000000", "DenGiaTri", "5000000", "TienCK", "50000")
                   ' The form fills STCK from the typed tier: row 1, with 5 percent and a zero
                   ' amount, reads False; row 2, with only an amount of 50000, reads True.
                   Assert.Equal("False|True", Txt(f.g(1, "STCK")) & "|" & Txt(f.g(2, "STCK")))
                   Ui.Press(f, Keys.F4)
                   Assert.Equal({"Lưu thành công!"}, Ui.Messages.ToArray())
                   Assert.Equal({"HD0008|Giảm theo hóa đơn|NV01|KMHoaDon|False"}, Rows("SELECT ID2, TenKM_V, MaNVLap, LoaiKMai, Huy FROM S07T_KhuyenMai WHERE ID1 = 'KMHoaDon000005'"))
                   ' Each tier row carries both the internal key and the code of its header, and
                   ' keeps the STCK value the grid showed.
                   Assert.Equal({"KMHoaDon000005|HD0008|0|1000000|5|0|False", "KMHoaDon000005|HD0008|1000000|5000000|0|50000|True"},
                                Rows("SELECT ID1, ID2, TuGiaTri, DenGiaTri, CK, TienCK, STCK FROM S07T_KhuyenMai_HoaDon ORDER BY AutoID"))
                   ' The counters advance on the successful save and land on the numbers the form
                   ' showed when it opened.
                   Assert.Equal("5/8", Counters("KMHoaDon"))
                   f.Close()

                   ' Opened by ID: read-only; the refresh link brings an employee added since.
                   Dim v = Ui.Show(New S07F_KhuyenMaiHoaDon("KMHoaDon000005", Data, Sec, "v", "admin"))
                   ' The three grid rows are the fixed header row and the two saved tiers; no
                   ' blank row for a new tier is offered while read-only.
                   Assert.Equal("HD0008|Giảm theo hóa đơn|3", v.txtID2.aaText & "|" & v.txtTenKM_V.aaText & "|" & v.g.Rows.Count)
                   Assert.False(v.btnF4.Enabled)
                   Assert.False(v.g.StartEditing(1, v.g.Cols("CK").Index))
                   Db.Exec("INSERT INTO S00T_NhanVien (MaNV, TenNV_V) VALUES ('NV02', 'Trần Bình')")
                   ' The refresh link reloads the employee list so NV02 can be chosen; the header
                   ' saved after F2 still names NV01, so this choice made while read-only does not
                   ' reach the save.
                   ClickLink(v.lnkRefesh)
                   v.cboMaNVLap.aaValueCode = "NV02"
                   Assert.Equal("NV02|Trần Bình", v.cboMaNVLap.aaValueCode & "|" & v.cboMaNVLap.aaValueName)

                   ' F2 edits (no new numbers, no extra tiers); F5 voids header and tiers after its question.
                   Ui.Press(v, Keys.F2)
                   Assert.True(v.btnF4.Enabled And v.g.AllowEditing)
                   v.txtTenKM_V.aaText = "Giảm theo hóa đơn (sửa)"
                   TypeCell(v.g, 1, "CK", "7")
                   Ui.Press(v, Keys.F4)
                   Ui.Answers.Enqueue("Yes")
                   Ui.Press(v, Keys.F5)
                   Assert.Equal({"Lưu thành công!", "Lưu thành công!", "Bạn có chắc muốn xoá: HD0008 ?", "Xoá thành công!"}, Ui.Messages.ToArray())
                   ' Voiding keeps every row and sets Huy on the header and on each tier, as the
                   ' two selects below read back.
                   Assert.Equal({"HD0008|Giảm theo hóa đơn (sửa)|NV01|True"}, Rows("SELECT ID2, TenKM_V, MaNVLap, Huy FROM S07T_KhuyenMai"))
                   Assert.Equal({"7|True", "0|True"}, Rows("SELECT CK, Huy FROM S07T_KhuyenMai_HoaDon ORDER BY AutoID"))
                   Assert.Equal("5/8", Counters("KMHoaDon"))
               End Sub)
    End Sub

    <Fact>
    Public Sub J5_ItemPromotionTakesSearchedAndQuickPickedGoods()
        Ui.Run(Sub()
                   ' Only a Counter row is seeded (MH, from 0, three digits), so the code becomes
                   ' MH001, while the internal key starts at KMMaHang000001 with no MaDVCS row
                   ' yet.
                   Db.Exec("INSERT INTO S00T_Counter (MaCT, TienTo, SoHienTai, DoDai) VALUES ('KMMaHang', 'MH', 0, 3)")
                   Db.Exec("INSERT INTO S00T_NhomHang (MaNhomHang, TenNhomHang_V) VALUES ('NUOC', 'Nước ngọt'), ('BANH', 'Bánh')")
                   Db.Exec("INSERT INTO S00T_HangHoa (MaHang, TenHang_V, DVT, MaNhomHang, GiaBanSi) VALUES " &
                           "('COCA', 'Coca Cola', 'lon', 'NUOC', 9000), ('PEPSI', 'Pepsi', 'chai', 'NUOC', 8000), ('OREO', 'Oreo', 'gói', 'BANH', 15000)")
                   Dim f = Ui.Show(New S07F_KhuyenMaiMaHang(Data, Sec, "v", "admin"))
                   f.txtTenKM_V.aaText = "Giảm nước ngọt"

                   ' Enter in MaHang opens the item search with the typed text; a pick fills code, name and unit.
                   Dim found = PickFirstInSearch()
                   TypeCell(f.g, 1, "MaHang", "coca")
                   Assert.Equal("coca|1", found())
                   Assert.Equal("COCA|Coca Cola|lon", Txt(f.g(1, "MaHang")) & "|" & Txt(f.g(1, "TenHang")) & "|" & Txt(f.g(1, "DVT")))

                   ' Quick pick: no group gives its message; a group adds its goods not yet listed with the %CK and amount typed.
                   f.btnChonNhanh.PerformClick()
                   f.cboNhomHang.aaValueCode = "NUOC"
                   f.txtCK.aaText = "10"
                   f.txtTienCK.aaText = "2000"
                   ' With group NUOC chosen, COCA is already listed and is skipped, so only PEPSI
                   ' is added, taking 10 percent and 2000 from the boxes while COCA keeps its
                   ' zeros.
                   f.btnChonNhanh.PerformClick()
                   Ui.Press(f, Keys.F4)
                   Assert.Equal({"Bạn chưa chọn nhóm hàng.", "Lưu thành công!"}, Ui.Messages.ToArray())
                   ' Each row gets quantity 1; STCK is True for the quick-picked row with an
                   ' amount and False for the searched row without one.
                   Assert.Equal({"KMMaHang000001|MH001|COCA|Coca Cola|lon|1|0|0|False", "KMMaHang000001|MH001|PEPSI|Pepsi|chai|1|10|2000|True"},
                                Rows("SELECT ID1, ID2, MaHang, TenHang, DVT, SoLuong, CK, TienCK, STCK FROM S07T_KhuyenMai_MaHang ORDER BY AutoID"))
                   Assert.Equal({"MH001|KMMaHang"}, Rows("SELECT ID2, LoaiKMai FROM S07T_KhuyenMai"))
                   ' 1/1: after the save the MaDVCS row exists at 1, and the Counter has moved
                   ' from 0 to 1.
                   Assert.Equal("1/1", Counters("KMMaHang"))
               End Sub)
    End Sub

    <Fact>
    Public Sub J6_GiftPromotionQuickAddsBoughtAndFreeGoods()
        Ui.Run(Sub()
                   Db.Exec("INSERT INTO S00T_Counter (MaCT, TienTo, SoHienTai, DoDai) VALUES ('KMTangHang', 'TH', 0, 3)")
                   Db.Exec("INSERT INTO S00T_HangHoa (MaHang, TenHang_V, DVT, ThanhPham) VALUES ('COCA', 'Coca Cola', 'lon', 1), ('OREO', 'Oreo', 'gói', 1)")
                   Dim f = Ui.Show(New S07F_KhuyenMaiHangTangHang(Data, Sec, "v", "admin"))
                   f.txtTenKM_V.aaText = "Mua Coca tặng Oreo"

                   ' No item (group 1 is the default), then an emptied group, is refused with its message.
                   f.btnChonNhanh.PerformClick()
                   f.cboMaHang.aaValueCode = "COCA"
                   f.txtNhomKM.aaText = ""
                   f.btnChonNhanh.PerformClick()
                   f.txtNhomKM.aaText = "1"
                   ' Bought, free, an exact repeat (refused), the same goods as free (kept).
                   For Each pick In {"COCA|False", "OREO|True", "OREO|True", "COCA|True"}
                       f.cboMaHang.aaValueCode = pick.Split("|"c)(0)
                       f.chkHangKM.aaChecked = CBool(pick.Split("|"c)(1))
                       f.btnChonNhanh.PerformClick()
                   Next
                   ' The four grid rows are the fixed header row and the three kept picks.
                   Assert.Equal(4, f.g.Rows.Count)
                   Ui.Press(f, Keys.F4)
                   Assert.Equal({"Mã hàng không được bỏ trống.", "Nhóm khuyến mãi không được bỏ trống.", "Lưu thành công!"}, Ui.Messages.ToArray())
                   ' Every row carries group 1 and quantity 1, and KMai holds the free-goods flag
                   ' taken from chkHangKM.
                   Assert.Equal({"KMTangHang000001|TH001|1|COCA|Coca Cola|1|False", "KMTangHang000001|TH001|1|OREO|Oreo|1|True", "KMTangHang000001|TH001|1|COCA|Coca Cola|1|True"},
                                Rows("SELECT ID1, ID2, NhomKM, MaHang, TenHang, SoLuong, KMai FROM S07T_KhuyenMai_TangHang ORDER BY AutoID"))
                   Assert.Equal({"TH001|Mua Coca tặng Oreo|KMTangHang"}, Rows("SELECT ID2, TenKM_V, LoaiKMai FROM S07T_KhuyenMai"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Rule_SaveChecksCodeNameAndRows()
        Ui.Run(Sub()
                   ' No counter rows exist in this test, so the code is typed by hand, and each
                   ' save below is refused before anything is written.
                   Dim f = Ui.Show(New S07F_KhuyenMaiHoaDon(Data, Sec, "v", "admin"))
                   ' An empty form gathers every problem into one message, one line per problem,
                   ' each ending in a line break; an empty code produces two of those lines.
                   Ui.Press(f, Keys.F4)
                   ' The code now holds a space and a marked letter, which the code rule refuses;
                   ' with a name typed, the name line drops out.
                   f.txtID2.aaText = "KM TẾT"
                   f.txtTenKM_V.aaText = "Tết"
                   Ui.Press(f, Keys.F4)
                   f.txtID2.aaText = "KMTET"
                   TypeCell(f.g, 1, "CK", "5") ' a row without its value range is not a tier
                   Ui.Press(f, Keys.F4)
                   Assert.Equal({"Chưa nhập mã khuyến mãi." & vbCrLf & "Mã khuyến mãi không được để trống." & vbCrLf & "Chưa nhập tên khuyến mãi." & vbCrLf & "Lưới dữ liệu không có chi tiết." & vbCrLf,
                                 "Mã khuyến mãi chỉ được chứa chữ không dấu, số và các ký tự _ - ." & vbCrLf & "Lưới dữ liệu không có chi tiết." & vbCrLf,
                                 "Lưới dữ liệu không có chi tiết." & vbCrLf}, Ui.Messages.ToArray())
                   Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM S07T_KhuyenMai")))
                   ' "/" shows that the refused saves created neither counter row.
                   Assert.Equal("/", Counters("KMHoaDon"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Rule_CodeIsTypedWhenNoCounterIsConfigured()
        Ui.Run(Sub()
                   Db.Exec("INSERT INTO S00T_HangHoa (MaHang, TenHang_V, ThanhPham) VALUES ('COCA', 'Coca Cola', 1)")
                   ' No counter is configured for gift promotions: the code is typed and saved as typed.
                   Dim f = Ui.Show(New S07F_KhuyenMaiHangTangHang(Data, Sec, "v", "admin"))
                   ' Even with no counter row, the internal key starts at KMTangHang000001; only
                   ' the code box is left empty and open.
                   Assert.Equal("KMTangHang000001||True", f.txtID1.aaText & "|" & f.txtID2.aaText & "|" & f.txtID2.Enabled)
                   f.txtID2.aaText = "TANG-01"
                   f.txtTenKM_V.aaText = "Tặng Coca"
                   f.cboMaHang.aaValueCode = "COCA"
                   f.btnChonNhanh.PerformClick()
                   Ui.Press(f, Keys.F4)
                   Assert.Equal({"Lưu thành công!"}, Ui.Messages.ToArray())
                   Assert.Equal({"KMTangHang000001|TANG-01"}, Rows("SELECT ID1, ID2 FROM S07T_KhuyenMai"))
                   Assert.Equal({"KMTangHang000001|TANG-01|COCA"}, Rows("SELECT ID1, ID2, MaHang FROM S07T_KhuyenMai_TangHang"))
                   ' 1/: the save left a MaDVCS row at 1, and no Counter row is created for a
                   ' typed code.
                   Assert.Equal("1/", Counters("KMTangHang"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Rule_FailedSaveMovesNeitherRowsNorCounters()
        Ui.Run(Sub()
                   Db.Exec("INSERT INTO S00T_MaDVCS (MaCT, SoHienTai) VALUES ('KMHoaDon', 4)")
                   Db.Exec("INSERT INTO S00T_Counter (MaCT, TienTo, SoHienTai, DoDai) VALUES ('KMHoaDon', 'HD', 7, 4)")
                   Dim f = Ui.Show(New S07F_KhuyenMaiHoaDon(Data, Sec, "v", "admin"))
                   f.txtTenKM_V.aaText = "Giảm lớn"
                   ' The header goes in first; the tier is beyond DECIMAL(18,2), so the database refuses it.
                   TypeRow(f.g, 1, "TuGiaTri", "100000000000000000", "DenGiaTri", "200000000000000000")
                   Ui.Press(f, Keys.F4)
                   Assert.StartsWith("Lưu thất bại!", Ui.Messages(0))
                   ' Both counts are zero: the header that was written first is not left behind
                   ' when its tier fails.
                   Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM S07T_KhuyenMai")) + CLng(Db.Scalar("SELECT COUNT(*) FROM S07T_KhuyenMai_HoaDon")))
                   ' The counters stay at 4/7, so the failed attempt used up no numbers.
                   Assert.Equal("4/7", Counters("KMHoaDon"))
                   ' Mended, the same promotion saves under the next numbers, once.
                   TypeRow(f.g, 1, "TuGiaTri", "0", "DenGiaTri", "1000")
                   Ui.Press(f, Keys.F4)
                   Assert.Equal("Lưu thành công!", Ui.Messages(1))
                   Assert.Equal({"KMHoaDon000005|HD0008"}, Rows("SELECT ID1, ID2 FROM S07T_KhuyenMai"))
                   Assert.Equal({"KMHoaDon000005|0|1000"}, Rows("SELECT ID1, TuGiaTri, DenGiaTri FROM S07T_KhuyenMai_HoaDon"))
                   Assert.Equal("5/8", Counters("KMHoaDon"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Rule_FailedEditSaveCanBeMendedAndSaved()
        Ui.Run(Sub()
                   ' Seeds a saved promotion, one header with two tiers, which the form opens by
                   ' its internal key.
                   Db.Exec("INSERT INTO S07T_KhuyenMai (ID1, ID2, TenKM_V, LoaiKMai) VALUES ('KMHoaDon000001', 'HD0001', 'Cũ', 'KMHoaDon')")
                   Db.Exec("INSERT INTO S07T_KhuyenMai_HoaDon (ID1, ID2, TuGiaTri, DenGiaTri, CK) VALUES ('KMHoaDon000001', 'HD0001', 0, 1000, 5), ('KMHoaDon000001', 'HD0001', 1000, 5000, 8)")
                   Dim f = Ui.Show(New S07F_KhuyenMaiHoaDon("KMHoaDon000001", Data, Sec, "v", "admin"))
                   Ui.Press(f, Keys.F2)
                   f.txtTenKM_V.aaText = "Mới"
                   TypeCell(f.g, 1, "CK", "6")
                   TypeCell(f.g, 2, "DenGiaTri", "100000000000000000")
                   Ui.Press(f, Keys.F4)
                   Assert.StartsWith("Lưu thất bại!", Ui.Messages(0))
                   ' After the failed edit, the old name and both old tiers are unchanged; no part
                   ' of the edit was written.
                   Assert.Equal({"Cũ|0|1000|5", "Cũ|1000|5000|8"}, Rows("SELECT k.TenKM_V, d.TuGiaTri, d.DenGiaTri, d.CK FROM S07T_KhuyenMai k JOIN S07T_KhuyenMai_HoaDon d ON d.ID1 = k.ID1 ORDER BY d.AutoID"))
                   ' Mended, the same edit saves.
                   TypeCell(f.g, 2, "DenGiaTri", "6000")
                   Ui.Press(f, Keys.F4)
                   Assert.Equal("Lưu thành công!", Ui.Messages(1))
                   Assert.Equal({"Mới|0|1000|6", "Mới|1000|6000|8"}, Rows("SELECT k.TenKM_V, d.TuGiaTri, d.DenGiaTri, d.CK FROM S07T_KhuyenMai k JOIN S07T_KhuyenMai_HoaDon d ON d.ID1 = k.ID1 ORDER BY d.AutoID"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Rule_CloseAsksOnlyWhileChangesAreUnsaved()
        Ui.Run(Sub()
                   Db.Exec("INSERT INTO S00T_Counter (MaCT, TienTo, SoHienTai, DoDai) VALUES ('KMMaHang', 'MH', 0, 3)")
                   Db.Exec("INSERT INTO S00T_NhomHang (MaNhomHang, TenNhomHang_V) VALUES ('NUOC', 'Nước ngọt')")
                   Db.Exec("INSERT INTO S00T_HangHoa (MaHang, TenHang_V, MaNhomHang) VALUES ('COCA', 'Coca Cola', 'NUOC')")
                   Dim f = Ui.Show(New S07F_KhuyenMaiMaHang(Data, Sec, "v", "admin"))
                   ' Even an untouched new form asks on closing, and the queued No keeps it open.
                   Ui.Answers.Enqueue("No")
                   f.Close()
                   Ui.Pump()
                   Assert.True(f.Visible)
                   f.txtTenKM_V.aaText = "Giảm nước ngọt"
                   f.cboNhomHang.aaValueCode = "NUOC"
                   f.txtCK.aaText = "5"
                   f.txtTienCK.aaText = "0"
                   f.btnChonNhanh.PerformClick()
                   Ui.Press(f, Keys.F4)
                   ' After a successful save, closing asks nothing and the form goes, so the
                   ' question appears only once in the messages.
                   f.Close()
                   Ui.Pump()
                   Assert.False(f.Visible)
                   Assert.Equal({"Dữ liệu đã thay đổi, bạn có muốn thoát không ?", "Lưu thành công!"}, Ui.Messages.ToArray())
               End Sub)
    End Sub
End Class
