' Stand-in for the module sys_Utility of the host ERP's utility library sys_Utility (not available
' here): grid layouts kept in S00T_FormatGrid, moving a record between a DataRow and the form's
' input controls, the code rule, and small helpers.
Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports C1.Win.C1FlexGrid
Imports sg_Controls

Namespace sys_Utility
    Public Module sys_Utility

        ' The language each grid was last laid out in by SetFormatGrid ("v" until then).
        Private gridLang As New ConditionalWeakTable(Of C1FlexGrid, String)()

        ' ---------------------------------------------------------------- grid layouts

        ''' <summary>Applies the layout saved under key: for each saved column found in the grid, its
        ''' caption in lang ("v": Caption_V, else Caption_E; an empty one is left as it is) and width.
        ''' A grid with nothing saved is left as it is.</summary>
        Public Sub SetFormatGrid(ByVal grid As C1FlexGrid, ByVal key As String, ByVal obj As sys_ConData.sys_ConData, ByVal lang As String)
            If lang Is Nothing Then lang = "v"
            gridLang.Remove(grid)
            gridLang.Add(grid, lang)
            If obj Is Nothing Then obj = New sys_ConData.sys_ConData()
            Dim captionCol As String = If(lang.Trim().ToLower() = "v", "Caption_V", "Caption_E")
            For Each r As DataRow In LoadFormat(key, obj).Rows
                Dim c As Integer = FindCol(grid, r("ColName").ToString())
                If c < 0 Then Continue For
                If Not IsDBNull(r(captionCol)) AndAlso r(captionCol).ToString() <> "" Then grid.Cols(c).Caption = r(captionCol).ToString()
                If Not IsDBNull(r("Width")) AndAlso CInt(r("Width")) >= 0 Then grid.Cols(c).Width = CInt(r("Width"))
            Next
        End Sub

        ''' <summary>Saves every data column's caption and width under key, in place of what was saved.
        ''' The caption goes to the language the grid was last laid out in; the other language keeps
        ''' its saved caption. A column at the default width (-1) is saved with its shown width.
        ''' A grid with no data columns saves nothing.</summary>
        Public Sub SaveFormatGrid(ByVal grid As C1FlexGrid, ByVal key As String, Optional ByVal obj As sys_ConData.sys_ConData = Nothing)
            ' A grid with no data columns yet (nothing loaded) keeps the layout saved before.
            If grid.Cols.Count <= grid.Cols.Fixed Then Exit Sub
            If obj Is Nothing Then obj = New sys_ConData.sys_ConData()
            Dim lang As String = Nothing
            If Not gridLang.TryGetValue(grid, lang) Then lang = "v"
            Dim isV As Boolean = lang.Trim().ToLower() = "v"
            Dim old As DataTable = LoadFormat(key, obj)
            obj.BeginTransaction()
            Try
                obj.Add_NewCommand("DELETE FROM S00T_FormatGrid WHERE GridKey = @GridKey", sys_ConData.sys_ConData.cmdType.Text)
                obj.Add_MyParametersCommand("@GridKey", SqlDbType.NVarChar, key)
                obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                For i As Integer = grid.Cols.Fixed To grid.Cols.Count - 1
                    Dim name As String = grid.Cols(i).Name
                    If String.IsNullOrEmpty(name) Then Continue For
                    Dim caption As String = If(grid.Cols(i).Caption, "")
                    Dim other As String = ""
                    For Each r As DataRow In old.Rows
                        If String.Equals(r("ColName").ToString(), name, StringComparison.OrdinalIgnoreCase) Then
                            other = r(If(isV, "Caption_E", "Caption_V")).ToString()
                        End If
                    Next
                    obj.Add_NewCommand("INSERT INTO S00T_FormatGrid (GridKey, ColName, ColIndex, Width, Caption_V, Caption_E) " &
                                       "VALUES (@GridKey, @ColName, @ColIndex, @Width, @Caption_V, @Caption_E)", sys_ConData.sys_ConData.cmdType.Text)
                    obj.Add_MyParametersCommand("@GridKey", SqlDbType.NVarChar, key)
                    obj.Add_MyParametersCommand("@ColName", SqlDbType.NVarChar, name)
                    obj.Add_MyParametersCommand("@ColIndex", SqlDbType.Int, i)
                    obj.Add_MyParametersCommand("@Width", SqlDbType.Int, ShownWidth(grid, i))
                    obj.Add_MyParametersCommand("@Caption_V", SqlDbType.NVarChar, If(isV, caption, other))
                    obj.Add_MyParametersCommand("@Caption_E", SqlDbType.NVarChar, If(isV, other, caption))
                    obj.ExecCommand_NoReturn(obj.Get_NewCommand())
                Next
                obj.CommitTransaction()
            Catch
                obj.RollBackTransaction()
                Throw
            End Try
        End Sub

        Private Function LoadFormat(ByVal key As String, ByVal obj As sys_ConData.sys_ConData) As DataTable
            obj.Add_NewCommand("SELECT ColName, ColIndex, Width, Caption_V, Caption_E FROM S00T_FormatGrid WHERE GridKey = @GridKey ORDER BY ColIndex", sys_ConData.sys_ConData.cmdType.Text)
            obj.Add_MyParametersCommand("@GridKey", SqlDbType.NVarChar, key)
            Return obj.ExecCommand_ReturnTable(obj.Get_NewCommand())
        End Function

        Private Function FindCol(ByVal grid As C1FlexGrid, ByVal name As String) As Integer
            For i As Integer = grid.Cols.Fixed To grid.Cols.Count - 1
                If String.Equals(grid.Cols(i).Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ' A column still at the default width (-1) is saved with the width it is shown at.
        Private Function ShownWidth(ByVal grid As C1FlexGrid, ByVal i As Integer) As Integer
            Return If(grid.Cols(i).Width >= 0, grid.Cols(i).Width, grid.Cols(i).WidthDisplay)
        End Function

        ' ---------------------------------------------------------------- record <-> controls

        ''' <summary>Copies each input control's value into the row column named as the control less
        ''' its three-letter prefix (txtTenKM_V -> TenKM_V); controls with no such column (or a read-only or computed one) are skipped.
        ''' Empty text into a non-string column gives DBNull.</summary>
        Public Sub GetDataFromControl(ByVal row As DataRow, ByVal form As Control)
            If row Is Nothing OrElse form Is Nothing Then Exit Sub
            For Each c As Control In InputControls(form)
                Dim col As DataColumn = ColumnFor(row, c)
                If col Is Nothing OrElse col.ReadOnly OrElse col.Expression <> "" Then Continue For
                Dim v As Object
                If TypeOf c Is sg_TextBox Then
                    v = CType(c, sg_TextBox).aaText
                ElseIf TypeOf c Is sg_ComboTwoCol Then
                    v = CType(c, sg_ComboTwoCol).aaValueCode
                ElseIf TypeOf c Is sg_DateTimePicker Then
                    v = CType(c, sg_DateTimePicker).aaValue
                Else
                    v = CType(c, sg_CheckBox).aaChecked
                End If
                row(col) = ToColumn(v, col.DataType)
            Next
        End Sub

        ''' <summary>Shows each row column in the input control named after it (see GetDataFromControl).
        ''' DBNull gives empty text, an unchecked box, an unchosen combo; a date control keeps its date.</summary>
        Public Sub SetDataToControl(ByVal row As DataRow, ByVal form As Control)
            If row Is Nothing OrElse form Is Nothing Then Exit Sub
            For Each c As Control In InputControls(form)
                Dim col As DataColumn = ColumnFor(row, c)
                If col Is Nothing Then Continue For
                Dim v As Object = row(col)
                If TypeOf c Is sg_TextBox Then
                    CType(c, sg_TextBox).aaText = ToText(v)
                ElseIf TypeOf c Is sg_ComboTwoCol Then
                    CType(c, sg_ComboTwoCol).aaValueCode = ToText(v)
                ElseIf TypeOf c Is sg_DateTimePicker Then
                    If IsDate(v) Then CType(c, sg_DateTimePicker).aaValue = CDate(v)
                Else
                    CType(c, sg_CheckBox).aaChecked = ToBool(v)
                End If
            Next
        End Sub

        ''' <summary>Enables or disables every input control of the form.</summary>
        Public Sub Enable_Control(ByVal [on] As Boolean, ByVal form As Control)
            If form Is Nothing Then Exit Sub
            For Each c As Control In InputControls(form)
                c.Enabled = [on]
            Next
        End Sub

        Private Function InputControls(ByVal parent As Control) As List(Of Control)
            Dim found As New List(Of Control)()
            For Each c As Control In parent.Controls
                If TypeOf c Is sg_TextBox OrElse TypeOf c Is sg_DateTimePicker OrElse TypeOf c Is sg_CheckBox OrElse TypeOf c Is sg_ComboTwoCol Then
                    found.Add(c)
                ElseIf c.HasChildren Then
                    found.AddRange(InputControls(c))
                End If
            Next
            Return found
        End Function

        Private Function ColumnFor(ByVal row As DataRow, ByVal c As Control) As DataColumn
            If c.Name Is Nothing OrElse c.Name.Length <= 3 Then Return Nothing
            Dim name As String = c.Name.Substring(3)
            If Not row.Table.Columns.Contains(name) Then Return Nothing
            Return row.Table.Columns(name)
        End Function

        Private Function ToColumn(ByVal v As Object, ByVal t As Type) As Object
            If t Is GetType(String) Then
                If TypeOf v Is Date Then Return DateForSQL(CDate(v))
                Return v.ToString()
            End If
            If TypeOf v Is String Then
                Dim s As String = CStr(v).Trim()
                If s = "" Then Return DBNull.Value
                If t Is GetType(Boolean) Then Return ToBool(s)
                If t Is GetType(Date) Then
                    Dim d As Date
                    If Date.TryParseExact(s, "dd/MM/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
                    Return Date.Parse(s, CultureInfo.InvariantCulture)
                End If
                Return Convert.ChangeType(s.Replace(",", ""), t, CultureInfo.InvariantCulture)
            End If
            If t Is GetType(Object) Then Return v
            Return Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
        End Function

        Private Function ToText(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single Then
                Return CDec(v).ToString("0.############################", CultureInfo.InvariantCulture)
            End If
            If TypeOf v Is Date Then Return CDate(v).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function

        Private Function ToBool(ByVal v As Object) As Boolean
            If v Is Nothing OrElse IsDBNull(v) Then Return False
            If TypeOf v Is Boolean Then Return CBool(v)
            Dim s As String = Convert.ToString(v, CultureInfo.InvariantCulture).Trim()
            Dim b As Boolean, d As Decimal
            If Boolean.TryParse(s, b) Then Return b
            If Decimal.TryParse(s, NumberStyles.Number, CultureInfo.InvariantCulture, d) Then Return d <> 0
            Return False
        End Function

        ' ---------------------------------------------------------------- rules and helpers

        ''' <summary>A code is not empty and holds only unaccented letters, digits and _ - . ;
        ''' otherwise False, with the reason (to follow "Mã ...") in msg.</summary>
        Public Function KiemTraQuyTacNhapMaChuongTrinh(ByVal code As String, ByRef msg As String) As Boolean
            msg = ""
            If code Is Nothing OrElse code.Trim() = "" Then
                msg = "không được để trống."
                Return False
            End If
            For Each ch As Char In code
                If Not ((ch >= "A"c AndAlso ch <= "Z"c) OrElse (ch >= "a"c AndAlso ch <= "z"c) OrElse (ch >= "0"c AndAlso ch <= "9"c) OrElse ch = "_"c OrElse ch = "-"c OrElse ch = "."c) Then
                    msg = "chỉ được chứa chữ không dấu, số và các ký tự _ - ."
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>The date as ISO text yyyy-MM-dd.</summary>
        Public Function DateForSQL(ByVal d As Date) As String
            Return d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Sum of the column over the table's rows (DBNull as 0, deleted rows skipped).</summary>
        Public Function Sum_Col(ByVal table As DataTable, ByVal column As String) As Decimal
            Dim s As Decimal = 0
            If table Is Nothing Then Return s
            For Each r As DataRow In table.Rows
                If r.RowState = DataRowState.Deleted Then Continue For
                If Not IsDBNull(r(column)) AndAlso r(column).ToString().Trim() <> "" Then s += Convert.ToDecimal(r(column), CultureInfo.InvariantCulture)
            Next
            Return s
        End Function
    End Module
End Namespace
