Imports System.Globalization
Imports S07_KhuyenMai

Public Class MucChietKhauTests
    Private Function Open() As S07F_KhaiBaoMucChietKhau
        Return Ui.Show(New S07F_KhaiBaoMucChietKhau(New sys_ConData.sys_ConData, New sg_Sercurity.sg_Sercurity, "v", "admin"))
    End Function

    ''' <summary>
    ''' Values other than Decimal are turned into text with their own ToString; a Decimal drops
    ''' trailing zeros, so 1000.00 reads 1000 and 5.00 reads 5.
    ''' </summary>
    Private Function Txt(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        If TypeOf v Is Decimal Then Return CDec(v).ToString("0.##", CultureInfo.InvariantCulture)
        Return v.ToString()
    End Function

    <Fact>
    Public Sub J2_CardTypeIsPickedRefusedOrClearedThenSavedAndRemoved()
        Ui.Run(Sub()
                   Db.Exec("INSERT INTO S07T_LoaiTheVip (MaLoaiThe, TenLoaiThe) VALUES ('GOLD', 'Vàng'), ('SILVER', 'Bạc')")
                   Db.Exec("INSERT INTO S07T_KhaiBaoMucChietKhau (MaLoaiThe, TenLoaiThe, ChietKhau, TuGiaTri, DenGiaTri) VALUES ('GOLD', 'Vàng', 10, 1000, 5000)")
                   Dim f = Open()
                   ' The three rows are the fixed header row, the saved GOLD level and a blank row
                   ' for a new one.
                   Assert.Equal(3, f.g.Rows.Count)

                   ' A pick from the search, prefilled with the typed text, fills code and name.
                   Dim found = PickFirstInSearch()
                   ' Row 2 is that blank row; the search opens with SIL, and its first hit fills
                   ' the code SILVER and the name Bạc.
                   TypeCell(f.g, 2, "MaLoaiThe", "SIL")
                   Assert.Equal("SIL|1", found())
                   Assert.Equal("SILVER|Bạc", Txt(f.g(2, "MaLoaiThe")) & "|" & Txt(f.g(2, "TenLoaiThe")))

                   ' A type already listed is refused and its code cleared.
                   Dim r As Integer = f.g.Rows.Count - 1
                   ' The handler selects the first row of the search list and presses btnChon
                   ' through Later.
                   Ui.OnDialog(Of sys_Utility.FormSearch)(Sub(d)
                                                              d.dgvList.CurrentCell = d.dgvList.Rows(0).Cells(0)
                                                              Later(d.btnChon)
                                                          End Sub)
                   TypeCell(f.g, r, "MaLoaiThe", "GOLD")
                   Assert.Equal({"Loại thẻ Vip vừa chọn đã tồn tại trong danh sách."}, Ui.Messages.ToArray())
                   Assert.Equal("", Txt(f.g(r, "MaLoaiThe")))

                   ' An unknown code with the search closed unpicked is cleared.
                   r = f.g.Rows.Count - 1
                   ' This time the search is closed with btnBoQua, so nothing is picked and no
                   ' message is added.
                   Ui.OnDialog(Of sys_Utility.FormSearch)(Sub(d) Later(d.btnBoQua))
                   TypeCell(f.g, r, "MaLoaiThe", "XYZ")
                   Assert.Equal("", Txt(f.g(r, "MaLoaiThe")))

                   ' F4 saves the typed levels (rows without a range are dropped); F5 removes after its question.
                   TypeCell(f.g, 2, "ChietKhau", "5")
                   TypeCell(f.g, 2, "TuGiaTri", "0")
                   TypeCell(f.g, 2, "DenGiaTri", "1000")
                   ' Row 1 is GOLD, which F5 removes after the queued Yes, before F4 saves.
                   f.g.Row = 1
                   Ui.Answers.Enqueue("Yes")
                   Ui.Press(f, Keys.F5)
                   Ui.Press(f, Keys.F4)
                   ' Skip(1) passes over the refusal message from the duplicate pick.
                   Assert.Equal({"Bạn có chắc muốn xoá: GOLD ?", "Lưu thành công!"}, Ui.Messages.Skip(1).ToArray())
                   Dim dt = Db.Query("SELECT MaLoaiThe, TenLoaiThe, ChietKhau, TuGiaTri, DenGiaTri FROM S07T_KhaiBaoMucChietKhau")
                   ' Only SILVER remains; the rows whose codes were cleared have no range and are
                   ' not saved.
                   Assert.Equal({"SILVER|Bạc|5|0|1000"}, dt.Rows.Cast(Of DataRow).Select(Function(x) String.Join("|", x.ItemArray.Select(AddressOf Txt))).ToArray())
               End Sub)
    End Sub
End Class
