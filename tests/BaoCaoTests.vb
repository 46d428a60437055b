Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports ClosedXML.Excel
Imports S07_KhuyenMai

' J9 VIP sales report, J10 its detail report, J11 their export to Excel.
Public Class BaoCaoTests
    ''' <summary>
    ''' Seeds three cards and four receipts so that report totals can be traced: card C1 has two
    ''' receipts (105 + 230 = 335), C2 has one (55) and C3 has one (77).
    ''' </summary>
    Private Shared Sub Rows()
        Db.Exec("INSERT INTO S07T_TheVip (MaThe, TenThe_V, TenKH, DiaChi) VALUES ('C1', 'Thẻ 1', 'Nguyễn Văn An', 'Hà Nội'), ('C2', 'Thẻ 2', 'Nguyễn Thị Bình', 'Huế'), ('C3', 'Thẻ 3', 'Trần Cư', 'Vinh')")
        ' Each receipt's TongTien equals TienHang + TienThue − TienCK + PhiPhucVu, for example 100
        ' + 10 − 5 + 0 = 105 and 200 + 20 − 0 + 10 = 230. J10 checks these columns one by one.
        Db.Exec("INSERT INTO S00T_PhieuBanHang (MaPhieu, NgayPhieu, MaTheVip, TienHang, TienThue, TienCK, PhiPhucVu, TongTien) VALUES " &
                "('P1', '2026-05-01', 'C1', 100, 10, 5, 0, 105), ('P2', '2026-05-02', 'C1', 200, 20, 0, 10, 230), ('P3', '2026-05-03', 'C2', 50, 5, 0, 0, 55), ('P4', '2026-05-04', 'C3', 70, 7, 0, 0, 77)")
    End Sub

    ''' <summary>
    ''' Arms the next S07F_DKL_BCDoanhSoTheVip with a card code and customer-name text, then presses
    ''' Nhận. It must be called before the report is opened or F6 is pressed. An empty code puts no
    ''' limit on the card, as J9 shows.
    ''' </summary>
    Private Shared Sub CriteriaBC(ByVal maThe As String, ByVal tenKH As String)
        Ui.OnDialog(Of S07F_DKL_BCDoanhSoTheVip)(Sub(d)
                                                      d.cboTheVip.aaValueCode = maThe : d.txtTenKH.aaText = tenKH
                                                      d.btnNhan.PerformClick()
                                                  End Sub)
    End Sub

    ''' <summary>
    ''' Opens the summary report in language "v" for user "admin", with a fresh connection and
    ''' security object.
    ''' </summary>
    Private Shared Function OpenBC() As S07F_BCDoanhSoTheVip
        Return Ui.Show(New S07F_BCDoanhSoTheVip(New sys_ConData.sys_ConData, New sg_Sercurity.sg_Sercurity, "v", "admin"))
    End Function

    ''' <summary>
    ''' The detail report asks for its own criteria, so the card is armed first. Only then is the
    ''' form shown.
    ''' </summary>
    Private Shared Function OpenChiTiet(ByVal maThe As String) As S07F_BCDoanhSoTheVipChiTiet
        Ui.OnDialog(Of S07F_DKL_BCDoanhSoTheVipChiTiet)(Sub(d)
                                                             d.cboTheVip.aaValueCode = maThe
                                                             d.btnNhan.PerformClick()
                                                         End Sub)
        Return Ui.Show(New S07F_BCDoanhSoTheVipChiTiet(New sys_ConData.sys_ConData, New sg_Sercurity.sg_Sercurity, "v", "admin"))
    End Function

    ''' <summary>Each data row as "col1|col2|…" over the named columns (amounts without decimals).</summary>
    Private Shared Function Lines(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ParamArray cols As String()) As String()
        ' Row 0 is the header and is skipped. The range therefore covers the data rows plus the
        ' closing total row. Decimals are formatted with "0" so that 335.00 compares as "335".
        ' DBNull becomes "", which gives the empty TenKH in the total row: "TỔNG CỘNG:||390".
        Return Enumerable.Range(1, g.Rows.Count - 1).Select(
            Function(i) String.Join("|", cols.Select(Function(c) If(TypeOf g(i, c) Is Decimal, CDec(g(i, c)).ToString("0"), CStr(If(IsDBNull(g(i, c)), "", g(i, c))))))).ToArray()
    End Function

    ''' <summary>The back colour the grid paints the cell with (its CellFormatting, as on screen).</summary>
    Private Shared Function BackColorAt(ByVal g As C1.Win.C1FlexGrid.C1FlexGrid, ByVal row As Integer, ByVal col As Integer) As Color
        ' The flex grid's row and column are shifted down by one to address the inner DataGridView
        ' cell. For example, (3, 1) becomes cell (0, 2), the third data row. A fresh style is
        ' passed, so any colour found afterwards was set by the form's handler.
        Dim e As New DataGridViewCellFormattingEventArgs(col - 1, row - 1, g(row, col), GetType(String), New DataGridViewCellStyle())
        ' Invokes the protected OnCellFormatting through reflection, so the form's CellFormatting
        ' handler runs as it would during painting.
        GetType(DataGridView).GetMethod("OnCellFormatting", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g.dgv, {e})
        Return e.CellStyle.BackColor
    End Function

    ''' <summary>
    ''' Only cards with a name containing "Nguyễn" are listed: C1 with 335 and C2 with 55, totalling
    ''' 390. Flex row 3 is the total row and must be Moccasin, while data row 2 must not.
    ''' </summary>
    <Fact>
    Public Sub J9_SalesByCardWithHighlightedTotalOpensDetailAndSearchesAgain()
        Ui.Run(Sub()
                   Rows()
                   CriteriaBC("", "Nguyễn")
                   Dim f = OpenBC()
                   Assert.Equal({"C1|Nguyễn Văn An|335", "C2|Nguyễn Thị Bình|55", "TỔNG CỘNG:||390"}, Lines(f.g, "MaTheVip", "TenKH", "TongTien"))
                   Assert.Equal(Color.Moccasin, BackColorAt(f.g, 3, 1))
                   Assert.NotEqual(Color.Moccasin, BackColorAt(f.g, 2, 1))

                   ' Selects C1's row, then raises the protected OnDoubleClick. Pump lets the
                   ' detail form open before it is looked up.
                   f.g.Row = 1
                   GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.g, {EventArgs.Empty})
                   Ui.Pump()
                   ' Single fails if the double-click opened no detail form or more than one.
                   Dim d = Application.OpenForms.OfType(Of S07F_BCDoanhSoTheVipChiTiet)().Single()
                   ' The header joins code, customer name and address with " - ". The receipts and
                   ' total (335) match C1's row in the summary.
                   Assert.Equal("C1 - Nguyễn Văn An - Hà Nội", d.lblThongTinTheVip.Text)
                   Assert.Equal({"P1|105", "P2|230", "TỔNG CỘNG:|335"}, Lines(d.g, "MaPhieu", "TongTien"))

                   ' F6 shows the criteria again. The wait lasts until the grid holds the header,
                   ' C3's row and the total row, which is 3 rows.
                   CriteriaBC("C3", "")
                   Ui.Press(f, Keys.F6)
                   Ui.WaitFor(Function() f.g.Rows.Count = 3)
                   Assert.Equal({"C3|77", "TỔNG CỘNG:|77"}, Lines(f.g, "MaTheVip", "TongTien"))
               End Sub)
    End Sub

    ''' <summary>
    ''' Checks that the card is required and that the detail report lists the chosen card's
    ''' receipts.
    ''' </summary>
    <Fact>
    Public Sub J10_DetailNeedsACardAndListsItsReceiptsWithTotals()
        Ui.Run(Sub()
                   Rows()
                   ' Set inside the deferred callback, while the dialog is still up after the
                   ' first Nhận.
                   Dim stayedOpen As Boolean
                   ' Nhận with no card: the message, and the dialog stays; then the card is chosen.
                   Ui.OnDialog(Of S07F_DKL_BCDoanhSoTheVipChiTiet)(
                       Sub(d) d.BeginInvoke(New MethodInvoker(Sub()
                                                                  ' BeginInvoke defers both clicks until the dialog's
                                                                  ' own message loop runs. The first Nhận has no card,
                                                                  ' so it must raise the message and leave the dialog
                                                                  ' visible.
                                                                  d.btnNhan.PerformClick()
                                                                  stayedOpen = d.Visible
                                                                  d.cboTheVip.aaValueCode = "C1"
                                                                  d.btnNhan.PerformClick()
                                                              End Sub)))
                   Dim f = Ui.Show(New S07F_BCDoanhSoTheVipChiTiet(New sys_ConData.sys_ConData, New sg_Sercurity.sg_Sercurity, "v", "admin"))
                   ' Exactly one message is expected, the one from the empty card code.
                   Assert.Equal({"Mã thẻ không được để trống."}, Ui.Messages)
                   Assert.True(stayedOpen)
                   ' The total row sums each column over P1 and P2: 100 + 200 = 300, 10 + 20 = 30,
                   ' 5 + 0 = 5, 0 + 10 = 10, 105 + 230 = 335.
                   Assert.Equal({"P1|100|10|5|0|105", "P2|200|20|0|10|230", "TỔNG CỘNG:|300|30|5|10|335"},
                                Lines(f.g, "MaPhieu", "TienHang", "TienThue", "TienCK", "PhiPhucVu", "TongTien"))
                   Assert.Equal(Color.Moccasin, BackColorAt(f.g, 3, 1))
               End Sub)
    End Sub

    ''' <summary>The next save-file dialog (under Mono a DialogForm in Application.OpenForms) gets this file name and Save.</summary>
    Private Shared Sub SaveAs(ByVal file As String)
        ' The dialog form type is internal, so it is looked up by name in the Windows Forms
        ' assembly.
        Dim t As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.CommonDialog+DialogForm")
        Dim act As Action(Of Form) = Sub(d)
                                         ' The DialogForm's owner field holds the file dialog. Its
                                         ' private file-name combo and Save button are driven
                                         ' directly.
                                         Dim dlg As Object = FieldOf(d, "owner")
                                         CType(FieldOf(dlg, "fileNameComboBox"), ComboBox).Text = file
                                         CType(FieldOf(dlg, "openSaveButton"), Button).PerformClick()
                                     End Sub
        ' Ui.OnDialog is generic over a type known only at run time. The Action(Of Form) is
        ' therefore rebound as an Action of that type, and OnDialog is invoked through
        ' MakeGenericMethod.
        Dim typed As [Delegate] = [Delegate].CreateDelegate(GetType(Action(Of )).MakeGenericType(t), act.Target, act.Method)
        GetType(Ui).GetMethod("OnDialog").MakeGenericMethod(t).Invoke(Nothing, {typed})
    End Sub

    ''' <summary>
    ''' Walks up the base types, because GetField with NonPublic does not return private fields
    ''' declared on a base class.
    ''' </summary>
    Private Shared Function FieldOf(ByVal o As Object, ByVal name As String) As Object
        Dim t As Type = o.GetType()
        While t IsNot Nothing
            Dim fi = t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            t = t.BaseType
        End While
        ' Reached only when no type in the chain declares the field.
        Throw New MissingFieldException(o.GetType().Name, name)
    End Function

    ''' <summary>The written sheet's rows, the chosen columns of each as "a|b|…".</summary>
    Private Shared Function Sheet(ByVal file As String, ParamArray cols As Integer()) As String()
        ' Reads the first worksheet from row 1, the header row, down to the last used row.
        Using book As New XLWorkbook(file)
            Dim ws = book.Worksheet(1)
            ' Column numbers are 1-based. GetString gives each cell's text, so numbers compare
            ' without decimals.
            Return Enumerable.Range(1, ws.LastRowUsed().RowNumber()).Select(
                Function(r) String.Join("|", cols.Select(Function(c) ws.Cell(r, c).GetString()))).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub J11_ReportsExportTheirRowsToTheChosenWorkbook()
        Ui.Run(Sub()
                   Rows()
                   ' Unique temporary names keep runs apart. Both files are deleted in Finally.
                   Dim file1 = Path.Combine(Path.GetTempPath(), "s07_bc_" & Guid.NewGuid().ToString("N") & ".xlsx")
                   Dim file2 = Path.Combine(Path.GetTempPath(), "s07_ct_" & Guid.NewGuid().ToString("N") & ".xlsx")
                   Try
                       CriteriaBC("", "Nguyễn")
                       Dim f = OpenBC()
                       ' The save dialog is armed before F8, because the export asks for the file
                       ' name.
                       SaveAs(file1)
                       Ui.Press(f, Keys.F8)
                       Assert.True(File.Exists(file1), "F8 wrote no workbook")
                       ' Columns 1, 2 and 4 are read. The header row carries the grid's column
                       ' names, and the total row keeps the empty TenKH.
                       Assert.Equal({"MaTheVip|TenKH|TongTien", "C1|Nguyễn Văn An|335", "C2|Nguyễn Thị Bình|55", "TỔNG CỘNG:||390"}, Sheet(file1, 1, 2, 4))

                       ' C2 has only P3, so its total row repeats that receipt's amounts.
                       Dim d = OpenChiTiet("C2")
                       SaveAs(file2)
                       d.btnF8.PerformClick()
                       Assert.True(File.Exists(file2), "Export wrote no workbook")
                       ' Columns 1, 3 and 7 hold MaPhieu, TienHang and TongTien.
                       Assert.Equal({"MaPhieu|TienHang|TongTien", "P3|50|55", "TỔNG CỘNG:|50|55"}, Sheet(file2, 1, 3, 7))
                       Using book As New XLWorkbook(file2)
                           ' Cell (2, 2) is the first data row's NgayPhieu. It must be written as
                           ' a real date with a date format, not as text.
                           Dim ngay = book.Worksheet(1).Cell(2, 2)
                           Assert.Equal("dd/mm/yyyy", ngay.Style.NumberFormat.Format) ' NgayPhieu shows as a date
                           Assert.Equal(#5/3/2026#, ngay.GetDateTime())
                       End Using
                   Finally
                       ' File.Delete does not throw for a file that was never written, so cleanup
                       ' holds even when an assertion fails early.
                       File.Delete(file1) : File.Delete(file2)
                   End Try
               End Sub)
    End Sub
End Class
