' Holds the application's shared state and data-access helpers. That state is the connection
' object `obj`, an Excel instance, a registry of shown forms, message texts and the language flag.
' Each query helper builds a command in a fixed order and returns the resulting table. The order
' is `Add_NewCommand`, then its parameters, then `ExecCommand_ReturnTable(Get_NewCommand)`.
' Helpers without their own connection argument use the module's `obj`, which stays Nothing until
' a caller assigns it. `ExportExcel` writes through the shared `oExcel` and leaves the chosen path
' in `strFile`.
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports sys_ConData.sys_ConData
Imports S00_DanhMuc
Imports sys_COUNTER
Imports sys_ExportExcel.sys_ExportExcel
Imports Excel = Microsoft.Office.Interop.Excel
Imports sg_Sercurity

Imports C1.Win.C1FlexGrid

Module Md07
    Public sec As sg_Sercurity.sg_Sercurity
    Public obj As sys_ConData.sys_ConData
    Public objDanhMuc As S00C_DanhMuc
    Public fCT As sys_cCounter
    Public objExportExcel As sys_ExportExcel.sys_ExportExcel
    Public wBook As Excel.Workbook
    Public wSheets As Excel.Sheets
    Private arr_f As FormCollection

    ''' <summary>
    ''' Runs two procedures in turn on the shared `obj`, first the common promotion header and then
    ''' the invoice items, and hands both tables back through ByRef. If the first call throws,
    ''' `dtItem` keeps whatever the caller passed in.
    ''' </summary>
    Public Sub GetItemKhuyenMaiHoaDon(ByRef dtInfo As DataTable, ByRef dtItem As DataTable, ByVal ID1 As String, ByVal lang As String)
        Try
            obj.Add_NewCommand("S07S_GetDataInfo_KhuyenMai", obj.cmdType.StoreProcedure)
            obj.Add_MyParametersCommand("@ID1", SqlDbType.NVarChar, ID1)
            dtInfo = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)

            obj.Add_NewCommand("S07S_GetDataItem_KhuyenMaiHoaDon", obj.cmdType.StoreProcedure)
            obj.Add_MyParametersCommand("@ID1", SqlDbType.NVarChar, ID1)
            obj.Add_MyParametersCommand("@lang", SqlDbType.NVarChar, lang)
            dtItem = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Same header procedure as the invoice variant; only the item procedure differs, here keyed by
    ''' item code.
    ''' </summary>
    Public Sub GetItemKhuyenMaiMaHang(ByRef dtInfo As DataTable, ByRef dtItem As DataTable, ByVal ID1 As String, ByVal lang As String)
        Try
            obj.Add_NewCommand("S07S_GetDataInfo_KhuyenMai", obj.cmdType.StoreProcedure)
            obj.Add_MyParametersCommand("@ID1", SqlDbType.NVarChar, ID1)
            dtInfo = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)

            obj.Add_NewCommand("S07S_GetDataItem_KhuyenMaiMaHang", obj.cmdType.StoreProcedure)
            obj.Add_MyParametersCommand("@ID1", SqlDbType.NVarChar, ID1)
            obj.Add_MyParametersCommand("@lang", SqlDbType.NVarChar, lang)
            dtItem = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Same header procedure again, with the item list taken from the gift-item procedure.
    ''' </summary>
    Public Sub GetItemKhuyenMaiHangTangHang(ByRef dtInfo As DataTable, ByRef dtItem As DataTable, ByVal ID1 As String, ByVal lang As String)
        Try
            obj.Add_NewCommand("S07S_GetDataInfo_KhuyenMai", obj.cmdType.StoreProcedure)
            obj.Add_MyParametersCommand("@ID1", SqlDbType.NVarChar, ID1)
            dtInfo = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)

            obj.Add_NewCommand("S07S_GetDataItem_KhuyenMaiTangHang", obj.cmdType.StoreProcedure)
            obj.Add_MyParametersCommand("@ID1", SqlDbType.NVarChar, ID1)
            obj.Add_MyParametersCommand("@lang", SqlDbType.NVarChar, lang)
            dtItem = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' The `obj` parameter shadows the module field, so this runs on whichever connection the
    ''' caller supplies. The first cell comes back only when exactly one row is found; zero or
    ''' several rows give an empty string.
    ''' </summary>
    Public Function GetEmpID_byUser(ByVal obj As sys_ConData.sys_ConData, ByVal strUser As String, ByVal lg As String) As String
        Dim dt As New DataTable
        obj.Add_NewCommand("S00S_GetEmpID_ByUser", obj.cmdType.StoreProcedure)
        obj.Add_MyParametersCommand("@UserID", SqlDbType.NVarChar, strUser)
        obj.Add_MyParametersCommand("@lang", SqlDbType.NVarChar, lg)
        dt = obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
        If dt.Rows.Count = 1 Then
            Return CStr(dt.Rows(0)(0))
        Else
            Return ""
        End If
    End Function

    Public Function GetDataHangHoa(ByVal KhoHang As String, ByVal lang As String, ByVal Type As Integer) As DataTable
        Try
            obj.Add_NewCommand("S00S_GetDataHangHoa", obj.cmdType.StoreProcedure)
            obj.Add_MyParametersCommand("@KhoHang", SqlDbType.NVarChar, KhoHang)
            obj.Add_MyParametersCommand("@lang", SqlDbType.NVarChar, lang)
            ' `Type` is the only parameter sent as an integer; the others are NVarChar.
            obj.Add_MyParametersCommand("@Type", SqlDbType.Int, Type)
            Return obj.ExecCommand_ReturnTable(obj.Get_NewCommand)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetHangHoaByNhomHang(ByVal o As sys_ConData.sys_ConData, ByVal NhomHang As String, ByVal lang As String) As DataTable
        Try
            o.Add_NewCommand("S07S_GetHangHoaByNhomHang", o.cmdType.StoreProcedure)
            o.Add_MyParametersCommand("@NhomHang", SqlDbType.NVarChar, NhomHang)
            o.Add_MyParametersCommand("@lang", SqlDbType.NVarChar, lang)
            Return o.ExecCommand_ReturnTable(o.Get_NewCommand)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function GetDataMucChietKhau(ByVal o As sys_ConData.sys_ConData) As DataTable
        Try

            ' A plain text query with no parameters that reads every column of the table.
            o.Add_NewCommand("Select * from S07T_KhaiBaoMucChietKhau", o.cmdType.Text)
            Return o.ExecCommand_ReturnTable(o.Get_NewCommand)
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Writes the report's rows as the grid shows them (the visible columns under their captions,
    ''' the total row included) into a new workbook, saved to the file the user picks.
    ''' </summary>
    Public Sub ExportExcel(ByVal g As C1FlexGrid)
        Dim dlg As New SaveFileDialog
        dlg.Filter = "Excel (*.xlsx)|*.xlsx"
        If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The chosen path is kept in the module field and stays there after the export.
        strFile = dlg.FileName
        ' A fresh workbook on the shared Excel instance; sheet indexing is 1-based in Excel, so
        ' `wSheets(1)` is its first sheet.
        wBook = oExcel.Workbooks.Add()
        wSheets = wBook.Worksheets
        Dim wSheet As Excel.Worksheet = wSheets(1)
        ' `c` advances only for visible columns, so hidden ones leave no gaps. With fixed column
        ' 0, column 1 visible, column 2 hidden and column 3 visible, grid columns 1 and 3 land in
        ' sheet columns 1 and 2.
        Dim c As Integer = 0
        For j As Integer = g.Cols.Fixed To g.Cols.Count - 1
            If g.Cols(j).Visible Then
                c += 1
                ' Row 0 is the header, so the captions land on the sheet's first row.
                For i As Integer = 0 To g.Rows.Count - 1
                    wSheet.Cells(i + 1, c) = g(i, j)
                Next
            End If
        Next
        ' Only the workbook is closed; `oExcel` stays running for later exports.
        wBook.SaveAs(strFile)
        wBook.Close()
    End Sub
    Public Function CheckFormIsLoad(ByVal frm As Form) As Boolean

        Dim isLoad As Boolean = False
        Dim i, j As Integer
        ' Forms are matched by Name, not by instance. A second instance of a form with the same
        ' Name counts as already open and is not shown; the open one is activated.
        arr_f = Application.OpenForms
        For i = 0 To arr_f.Count - 1
            If (frm.Name = arr_f.Item(i).Name) Then
                isLoad = True
                ' Starts at 1 because slot 0 of `myForm` is never filled.
                For j = 1 To TotalForm - 1
                    If (myForm(j) Is arr_f.Item(i)) Then
                        myForm(j).Activate()
                        Return isLoad
                    End If
                Next
                ' Reached when the matching open form is not one recorded in `myForm`; it reports
                ' True without activating anything.
                Return isLoad
            End If
        Next
        ' Each shown form keeps its own slot; the array grows past its 50 slots when needed.
        If TotalForm > UBound(myForm) Then ReDim Preserve myForm(TotalForm)
        frm.Show()
        myForm(TotalForm) = frm
        TotalForm += 1
        Return isLoad
    End Function
    ''' <summary>
    ''' Slot 0 stays unused; `TotalForm` is the next free slot and starts at 1.
    ''' </summary>
    Private myForm(50) As Form
    Private TotalForm As Integer = 1
    ''' <summary>
    ''' Paired Vietnamese and English texts for the same unsaved-changes prompt and its title; `lg`
    ''' defaults to "v".
    ''' </summary>
    Public MsgCloseV As String = "Dữ liệu đã thay đổi, bạn có muốn thoát không ?"
    Public MsgTitleV As String = "Thong Bao"
    Public MsgCloseE As String = "Data has changed, Do you want exit?"
    Public MsgTitleE As String = "Message"
    Public lg As String = "v"
    Public strUser As String = ""
    Public sdCT As Boolean = False
    ''' <summary>
    ''' Created as soon as the module is first used, and shared by every export.
    ''' </summary>
    Public oExcel As New Excel.Application
    Public strFile As String = "", strTemplate As String = ""
End Module
