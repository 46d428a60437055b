' Stand-in for the host ERP's Excel export library sys_ExportExcel (not available here). Md07
' only declares a variable of this type; the module writes its workbooks through the Excel
' objects (see stubs/Excel).
Namespace sys_ExportExcel
    Public Class sys_ExportExcel
    End Class
End Namespace
