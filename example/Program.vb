' The host's part, as the ERP's main program does it: creates the data and security objects, the
' language and the user, and opens the screen named on the command line. "CKhuyenMai <date>"
' prints, one row a line, the promotions that CKhuyenMai.LayChuongTrinhKM returns for that date.
Imports System.Configuration

Module Program
    ''' <summary>
    ''' STAThread is needed because Windows Forms and its dialogs require a single-threaded
    ''' apartment on the main thread.
    ''' </summary>
    <STAThread()>
    Function Main(ByVal args As String()) As Integer
        Dim objData As New sys_ConData.sys_ConData
        Dim objSec As New sg_Sercurity.sg_Sercurity
        ' The same data object, security object, language and user are handed to every screen
        ' constructor below.
        Dim strLang As String = "v"
        ' AppSettings gives Nothing when the key is absent, and that Nothing is passed on as the
        ' user.
        Dim User As String = ConfigurationManager.AppSettings("User")
        If args.Length = 0 Then
            Console.Error.WriteLine("S07Example <screen> | CKhuyenMai <yyyy-MM-dd>")
            ' Exit code 2 marks a usage error, and 0 marks success.
            Return 2
        End If
        ' This path needs no window: it returns before visual styles are enabled or any form is
        ' created.
        If args(0) = "CKhuyenMai" Then
            Dim dt As DataTable = New S07_KhuyenMai.CKhuyenMai(objData).LayChuongTrinhKM(Date.Parse(args(1)))
            For Each r As DataRow In dt.Rows
                ' String.Join calls ToString on each field, so a DBNull or Nothing field prints as
                ' an empty column between tabs.
                Console.WriteLine(String.Join(vbTab, r.ItemArray))
            Next
            Return 0
        End If
        ' Visual styles must be enabled before the first control is created, so this call comes
        ' before the Select.
        Application.EnableVisualStyles()
        Dim frm As Form
        Select Case args(0)
            Case "S07F_LoaiTheVip" : frm = New S07_KhuyenMai.S07F_LoaiTheVip(objData, objSec, strLang, User)
            Case "S07F_KhaiBaoMucChietKhau" : frm = New S07_KhuyenMai.S07F_KhaiBaoMucChietKhau(objData, objSec, strLang, User)
            Case "S07F_BK_KhuyenMai" : frm = New S07_KhuyenMai.S07F_BK_KhuyenMai(objData, objSec, strLang, User)
            Case "S07F_KhuyenMaiHoaDon" : frm = New S07_KhuyenMai.S07F_KhuyenMaiHoaDon(objData, objSec, strLang, User)
            Case "S07F_KhuyenMaiMaHang" : frm = New S07_KhuyenMai.S07F_KhuyenMaiMaHang(objData, objSec, strLang, User)
            Case "S07F_KhuyenMaiHangTangHang" : frm = New S07_KhuyenMai.S07F_KhuyenMaiHangTangHang(objData, objSec, strLang, User)
            Case "S07F_BK_TheVip" : frm = New S07_KhuyenMai.S07F_BK_TheVip(objData, objSec, strLang, User)
            Case "S07F_TheVip" : frm = New S07_KhuyenMai.S07F_TheVip(objData, objSec, strLang, User)
            Case "S07F_BCDoanhSoTheVip" : frm = New S07_KhuyenMai.S07F_BCDoanhSoTheVip(objData, objSec, strLang, User)
            Case "S07F_BCDoanhSoTheVipChiTiet" : frm = New S07_KhuyenMai.S07F_BCDoanhSoTheVipChiTiet(objData, objSec, strLang, User)
            Case Else
                Console.Error.WriteLine("Unknown screen: " & args(0))
                Return 2
        End Select
        ' Application.Run blocks until the form closes, and 0 is returned whatever happened on the
        ' screen.
        Application.Run(frm)
        Return 0
    End Function
End Module
