Imports S07_KhuyenMai

Public Class LoaiTheVipTests
    ''' <summary>
    ''' Opens the card-type list with a new data object and a new security object.
    ''' </summary>
    Private Function Open() As S07F_LoaiTheVip
        Return Ui.Show(New S07F_LoaiTheVip(New sys_ConData.sys_ConData, New sg_Sercurity.sg_Sercurity, "v", "admin"))
    End Function

    <Fact>
    Public Sub J1_CardTypesAreAddedEditedRemovedAndSaved()
        Ui.Run(Sub()
                   Db.Exec("INSERT INTO S07T_LoaiTheVip (MaLoaiThe, TenLoaiThe) VALUES ('GOLD', 'Vang'), ('OLD', 'Cu')")
                   Dim f = Open()
                   ' The four grid rows are the fixed header row, the two seeded types and a blank
                   ' row for a new entry.
                   Assert.Equal(4, f.g.Rows.Count)
                   f.g(1, "TenLoaiThe") = "Vàng"
                   f.g(f.g.Rows.Count - 1, "MaLoaiThe") = "SILVER"
                   ' Typing a code into the blank row adds another blank row below it, so
                   ' Rows.Count - 2 now points at the SILVER row.
                   f.g(f.g.Rows.Count - 2, "TenLoaiThe") = "Bạc"
                   ' Row 2 holds OLD, which F5 removes after the queued Yes; the later F4 then
                   ' writes the rename, the new type and the removal.
                   f.g.Row = 2
                   Ui.Answers.Enqueue("Yes")
                   Ui.Press(f, Keys.F5)
                   Assert.Equal("Bạn có chắc muốn xoá: OLD ?", Ui.Messages(0))
                   Ui.Press(f, Keys.F4)
                   Assert.Equal("Lưu thành công!", Ui.Messages(1))
                   Dim dt = Db.Query("SELECT MaLoaiThe, TenLoaiThe FROM S07T_LoaiTheVip ORDER BY MaLoaiThe")
                   Assert.Equal({"GOLD|Vàng", "SILVER|Bạc"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r(0) & "|" & r(1)).ToArray())
               End Sub)
    End Sub

    <Fact>
    Public Sub CodeRuleRefusesABadCodeAtSaveAndWritesNothing()
        Ui.Run(Sub()
                   Dim f = Open()
                   ' The same row's code is typed twice, and only the last text, with a space and
                   ' marked letters, is there when F4 runs.
                   f.g(f.g.Rows.Count - 1, "MaLoaiThe") = "GOLD"
                   f.g(f.g.Rows.Count - 1, "MaLoaiThe") = "THẺ BẠC"
                   Ui.Press(f, Keys.F4)
                   ' Exactly one message, the code-rule refusal, and no row is written at all.
                   Assert.StartsWith("Mã loại thẻ ", Ui.Messages.Single())
                   Assert.Equal(0L, CLng(Db.Scalar("SELECT COUNT(*) FROM S07T_LoaiTheVip")))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClosingAsksOnlyWhenThereAreUnsavedChanges()
        Ui.Run(Sub()
                   Db.Exec("INSERT INTO S07T_LoaiTheVip (MaLoaiThe, TenLoaiThe) VALUES ('GOLD', 'Vang')")
                   Dim f = Open()
                   ' An unchanged list closes without asking.
                   f.Close()
                   Assert.Empty(Ui.Messages)
                   f = Open()
                   f.g(1, "TenLoaiThe") = "Vàng"
                   Ui.Answers.Enqueue("No")
                   f.Close()
                   Assert.Equal("Dữ liệu đã thay đổi, bạn có muốn thoát không ?", Ui.Messages.Single())
                   Assert.True(f.Visible)
                   Ui.Press(f, Keys.F4)
                   f.Close()
                   Assert.False(f.Visible)
                   Assert.Equal(2, Ui.Messages.Count)
               End Sub)
    End Sub
End Class
