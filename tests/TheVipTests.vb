Imports System.Reflection
Imports S07_KhuyenMai

' J8 VIP card, its discount band and its checks.
Public Class TheVipTests
    ''' <summary>
    ''' Opens a new, empty card form with a new data object and a new security object.
    ''' </summary>
    Private Shared Function OpenNew() As S07F_TheVip
        Return Ui.Show(New S07F_TheVip(New sys_ConData.sys_ConData, New sg_Sercurity.sg_Sercurity, "v", "admin"))
    End Function

    ''' <summary>
    ''' OnValidated is protected, so it is invoked by reflection to raise Validated as leaving the
    ''' box would; the form fills in the discount and the English name on that event.
    ''' </summary>
    Private Shared Sub Validated(ByVal c As Control)
        GetType(Control).GetMethod("OnValidated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Seeds two bands: BAC at 5 percent from 100 up to 200, and VANG at 10 percent from 200 up to
    ''' 500.
    ''' </summary>
    Private Shared Sub Bands()
        Db.Exec("INSERT INTO S07T_KhaiBaoMucChietKhau (MaLoaiThe, TenLoaiThe, ChietKhau, TuGiaTri, DenGiaTri) VALUES ('BAC', 'Bạc', 5, 100, 200), ('VANG', 'Vàng', 10, 200, 500)")
    End Sub

    <Fact>
    Public Sub J8_NewCardTakesCounterCodeDatesAndDiscountAndSaves()
        Ui.Run(Sub()
                   Db.Exec("INSERT INTO S00T_Counter (MaCT, TienTo, SoHienTai, DoDai) VALUES ('TheVip', 'VIP', 7, 4)")
                   Bands()
                   Dim f = OpenNew()
                   ' The Counter row (VIP, at 7, four digits) gives VIP0008, and the code box is
                   ' locked because the counter supplies it.
                   Assert.Equal("VIP0008", f.txtMaThe.aaText)
                   Assert.False(f.txtMaThe.Enabled)
                   Assert.Equal(Today, f.dtpNgayPhatHanh.aaValue)
                   Assert.Equal(Today, f.dtpNgayTao.aaValue)
                   ' Issue and creation dates default to today, and the expiry to 31 December five
                   ' years ahead.
                   Assert.Equal(New Date(Today.Year + 5, 12, 31), f.dtpNgayHetHan.aaValue)
                   f.txtSoDiemMacDinh.aaText = "150" : f.txtDiemTichLuy.aaText = "100" : Validated(f.txtSoDiemMacDinh)
                   ' The two point boxes are added: 150 + 100 = 250 falls in VANG, from 200 up to
                   ' 500, so the discount shown is 10.
                   Assert.Equal("10", f.txtMucChietKhau.aaText)
                   f.txtTenThe_V.aaText = "Thẻ Vàng" : Validated(f.txtTenThe_V)
                   ' The English name is copied from the Vietnamese name while it is empty; once
                   ' it is filled, later changes to the Vietnamese name leave it as it is.
                   Assert.Equal("Thẻ Vàng", f.txtTenThe_E.aaText)
                   f.txtTenThe_V.aaText = "Thẻ Vàng 2" : Validated(f.txtTenThe_V)
                   Assert.Equal("Thẻ Vàng", f.txtTenThe_E.aaText)
                   Ui.Press(f, Keys.F4)
                   Assert.Equal({"Lưu thành công!"}, Ui.Messages)
                   Dim r = Db.Query("SELECT TenThe_V, TenThe_E, MucChietKhau, NgayHetHan FROM S07T_TheVip WHERE MaThe = 'VIP0008'").Rows(0)
                   Assert.Equal("Thẻ Vàng 2|Thẻ Vàng|10", r(0) & "|" & r(1) & "|" & CDec(r(2)).ToString("0"))
                   Assert.Equal(New Date(Today.Year + 5, 12, 31), CDate(r(3)).Date)
                   ' The save moved the counter from 7 to 8.
                   Assert.Equal(8, CInt(Db.Scalar("SELECT SoHienTai FROM S00T_Counter WHERE MaCT = 'TheVip'")))
               End Sub)
    End Sub

    <Fact>
    Public Sub J8_TypedCardIsOpenedReadOnlyEditedAndDeleted()
        Ui.Run(Sub()
                   Dim f = OpenNew()
                   ' With no Counter row, the code box is open for a typed code.
                   Assert.True(f.txtMaThe.Enabled)
                   f.txtMaThe.aaText = "C01" : f.txtTenThe_V.aaText = "Thẻ một"
                   Ui.Press(f, Keys.F4)
                   Assert.Equal("Thẻ một", Db.Scalar("SELECT TenThe_V FROM S07T_TheVip WHERE MaThe = 'C01'"))
                   f.Close() : Ui.Pump()

                   f = Ui.Show(New S07F_TheVip("C01", New sys_ConData.sys_ConData, New sg_Sercurity.sg_Sercurity, "v", "admin"))
                   Assert.Equal("Thẻ một", f.txtTenThe_V.aaText)
                   ' Opened by its code, the card is read-only: its boxes and the save button stay
                   ' disabled until F2.
                   Assert.False(f.txtTenThe_V.Enabled)
                   Assert.False(f.btnF4.Enabled)
                   Ui.Press(f, Keys.F2)
                   Assert.True(f.txtTenThe_V.Enabled)
                   f.txtTenThe_V.aaText = "Thẻ sửa"
                   Ui.Press(f, Keys.F4)
                   Assert.Equal("Thẻ sửa", Db.Scalar("SELECT TenThe_V FROM S07T_TheVip WHERE MaThe = 'C01'"))
                   Ui.Answers.Enqueue("Yes")
                   Ui.Press(f, Keys.F5)
                   ' F5 deletes the card row after its question, rather than voiding it, and the
                   ' form then closes.
                   Assert.Equal({"Lưu thành công!", "Lưu thành công!", "Bạn có chắc muốn xoá: C01 ?", "Xoá thành công!"}, Ui.Messages)
                   Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM S07T_TheVip")))
                   Assert.False(f.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub DiscountBand_FromInclusiveToExclusiveNoneGivesZero()
        Ui.Run(Sub()
                   Bands()
                   Dim f = OpenNew()
                   ' Sets both point boxes, raises Validated on the first one and returns the
                   ' discount the form then shows.
                   Dim shown = Function(macDinh As String, tichLuy As String)
                                   f.txtSoDiemMacDinh.aaText = macDinh : f.txtDiemTichLuy.aaText = tichLuy
                                   Validated(f.txtSoDiemMacDinh)
                                   Return f.txtMucChietKhau.aaText
                               End Function
                   Assert.Equal("5", shown("100", "0"))    ' TuGiaTri inclusive
                   Assert.Equal("10", shown("150", "50"))  ' 200: DenGiaTri of BAC exclusive
                   Assert.Equal("0", shown("99", "0"))     ' below every band
               End Sub)
    End Sub

    <Fact>
    Public Sub CardChecks_EmptyCodeBadCodeEmptyNameAndIssueDateSaveNothing()
        Ui.Run(Sub()
                   Dim f = OpenNew()
                   ' An empty form reports the missing code and the missing name together in its
                   ' first message.
                   Ui.Press(f, Keys.F4)
                   Assert.Contains("Chưa nhập mã thẻ.", Ui.Messages(0))
                   Assert.Contains("Tên thẻ không được bỏ trống.", Ui.Messages(0))
                   f.txtMaThe.aaText = "THẺ 1" : f.txtTenThe_V.aaText = "Thẻ"
                   Ui.Press(f, Keys.F4)
                   Assert.Contains("Mã thẻ chỉ được chứa chữ không dấu, số và các ký tự _ - .", Ui.Messages(1))
                   ' With a name typed, the second message no longer mentions the name, while the
                   ' code with a space and marked letters is refused.
                   Assert.DoesNotContain("Tên thẻ", Ui.Messages(1))
                   ' An issue date of 1 January 1900 counts as empty and is then the only problem
                   ' reported.
                   f.txtMaThe.aaText = "THE1" : f.dtpNgayPhatHanh.aaValue = #1/1/1900#
                   Ui.Press(f, Keys.F4)
                   Assert.Equal("Ngày phát hành không được bỏ trống.", Ui.Messages(2))
                   Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM S07T_TheVip")))
               End Sub)
    End Sub
End Class
