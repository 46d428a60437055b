' Stand-in for the Excel program (Microsoft.Office.Interop.Excel), which can't run here: a plain
' in-memory workbook whose SaveAs writes the cells to an .xlsx file through ClosedXML.
Namespace Microsoft.Office.Interop.Excel
    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks
    End Class

    Public Class Workbooks
        Public Function Add() As Workbook
            Return New Workbook
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets

        Public Sub SaveAs(ByVal Filename As String)
            Using book As New ClosedXML.Excel.XLWorkbook()
                Dim n As Integer = 0
                For Each ws As Worksheet In Worksheets
                    n += 1
                    Dim xs = book.Worksheets.Add("Sheet" & n)
                    For Each cell In ws.Cells.Values
                        Dim x = xs.Cell(cell.Key.Item1, cell.Key.Item2)
                        x.Value = cell.Value
                        ' A date shows as a date, as the Excel program shows one (the Vietnamese short date).
                        If TypeOf cell.Value Is Date Then x.Style.NumberFormat.Format = "dd/mm/yyyy"
                    Next
                Next
                book.SaveAs(Filename)
            End Using
        End Sub

        Public Sub Close()
        End Sub
    End Class

    Public Class Sheets
        Inherits List(Of Worksheet)
        Public Sub New()
            Add(New Worksheet)
        End Sub
        ''' <summary>Sheets are numbered from 1, as in Excel.</summary>
        Default Public Shadows ReadOnly Property Item(ByVal index As Integer) As Worksheet
            Get
                Return MyBase.Item(index - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Public ReadOnly Property Cells As New Range
    End Class

    ''' <summary>The sheet's cells, by (row, column) from 1.</summary>
    Public Class Range
        Friend ReadOnly Values As New Dictionary(Of Tuple(Of Integer, Integer), Object)
        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Dim v As Object = Nothing
                Values.TryGetValue(Tuple.Create(row, col), v)
                Return v
            End Get
            Set(ByVal value As Object)
                Values(Tuple.Create(row, col)) = value
            End Set
        End Property
    End Class
End Namespace
