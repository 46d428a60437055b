' Stand-in for sg_Controls.sg_Grid, the ERP's grid control: a C1FlexGrid (see ../C1FlexGrid) plus
' the aa* members the S07 forms use (required columns, clearing empty rows, Ctrl+C / Ctrl+V of a cell).
Imports System.Windows.Forms

Namespace sg_Controls
    Public Class sg_Grid
        Inherits C1.Win.C1FlexGrid.C1FlexGrid

        ''' <summary>Comma-separated column names that must not be empty (used by aaDeleteRowNull).</summary>
        Public Property aaColNotNull As String = ""
        ''' <summary>Ctrl+C copies the current cell's text.</summary>
        Public Property aaCopy As Boolean = True
        ''' <summary>Ctrl+V pastes text into the current cell (when AllowEditing is on).</summary>
        Public Property aaPaste As Boolean = True

        ''' <summary>Commits any open edit, then deletes (DataRow.Delete) every row of the bound table that has
        ''' an empty value in one of the aaColNotNull columns, or, when aaColNotNull is empty, whose cells are all empty.</summary>
        Public Sub aaDeleteRowNull()
            FinishEditing()
            Dim dt As DataTable = Nothing
            If TypeOf DataSource Is DataTable Then dt = DataSource
            If TypeOf DataSource Is DataView Then dt = CType(DataSource, DataView).Table
            If dt Is Nothing Then Return
            Dim names As New List(Of String)
            For Each s As String In aaColNotNull.Split(","c)
                If s.Trim() <> "" AndAlso dt.Columns.Contains(s.Trim()) Then names.Add(s.Trim())
            Next
            For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                Dim dr As DataRow = dt.Rows(i)
                If dr.RowState = DataRowState.Deleted Or dr.RowState = DataRowState.Detached Then Continue For
                Dim remove As Boolean
                If names.Count > 0 Then
                    remove = False
                    For Each n As String In names
                        If IsEmpty(dr(n)) Then remove = True
                    Next
                Else
                    remove = True
                    For Each v As Object In dr.ItemArray
                        If Not IsEmpty(v) Then remove = False
                    Next
                End If
                If remove Then dr.Delete()
            Next
        End Sub

        Private Shared Function IsEmpty(ByVal v As Object) As Boolean
            Return v Is Nothing OrElse IsDBNull(v) OrElse v.ToString().Trim() = ""
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Or Row < 1 Or Col < 1 Then Return
            Try
                If e.KeyData = (Keys.Control Or Keys.C) And aaCopy Then
                    Dim v As Object = Item(Row, Col)
                    If IsEmpty(v) Then Clipboard.Clear() Else Clipboard.SetText(v.ToString())
                    e.Handled = True
                ElseIf e.KeyData = (Keys.Control Or Keys.V) And aaPaste And AllowEditing Then
                    If Clipboard.ContainsText() Then Item(Row, Col) = Clipboard.GetText().Trim()
                    e.Handled = True
                End If
            Catch
            End Try
        End Sub
    End Class
End Namespace
