' Stand-in for the host ERP's data-access library sys_ConData (not available here), over
' MySqlConnector and MariaDB (database `dbo`).
' - The connection string is the "sys_ConData" entry of <connectionStrings> in the program's App.config.
' - Every instance shares one connection and its open transaction (Shared fields), so rows saved
'   through one instance and counters moved through another commit or roll back together.
' - The command being built (Add_NewCommand / Add_MyParametersCommand) belongs to the instance.
' - Text SQL written for SQL Server is adapted where MariaDB differs: "delete T where ..." gets FROM.
Option Strict Off
Imports System.Collections.Generic
Imports System.Configuration
Imports System.Data.Common
Imports System.Text
Imports System.Text.RegularExpressions
Imports MySqlConnector

Namespace sys_ConData
    Public Class sys_ConData
        Public Enum cmdType
            Text
            Commandtext
            ActionAssignPara
            StoredProcedure
            StoreProcedure
            aaProcedure
        End Enum

        Private Const ConnectionStringName As String = "sys_ConData"

        Private Shared sConnString As String
        Private Shared sConn As MySqlConnection
        Private Shared sTrans As MySqlTransaction
        ' Rows written inside the open transaction, accepted when it commits.
        Private Shared sWritten As New List(Of DataRow)

        Private mCommand As MySqlCommand

        Public Sub New()
            Dim cs As ConnectionStringSettings = ConfigurationManager.ConnectionStrings(ConnectionStringName)
            If cs Is Nothing OrElse String.IsNullOrEmpty(cs.ConnectionString) Then
                Throw New ConfigurationErrorsException("App.config has no connection string named """ & ConnectionStringName & """.")
            End If
            sConnString = cs.ConnectionString
        End Sub

        ' ---------------------------------------------------------------- the shared connection

        Private Shared Function Connection() As MySqlConnection
            If sConn Is Nothing Then sConn = New MySqlConnection(sConnString)
            If sConn.State <> ConnectionState.Open Then
                If sTrans IsNot Nothing Then Throw New InvalidOperationException("The connection was lost inside a transaction.")
                sConn.Close()
                sConn.Open()
            End If
            Return sConn
        End Function

        ' Puts a command on the shared connection and in the open transaction, if any.
        Private Shared Function Enlist(ByVal cmd As DbCommand) As MySqlCommand
            If cmd Is Nothing Then Throw New ArgumentNullException("cmd")
            Dim c As MySqlCommand = CType(cmd, MySqlCommand)
            c.Connection = Connection()
            c.Transaction = sTrans
            Return c
        End Function

        ' SQL Server accepts "DELETE table WHERE ..."; MariaDB needs "DELETE FROM table ...".
        Private Shared Function AdaptSql(ByVal sql As String) As String
            Return Regex.Replace(sql, "^(\s*)delete\s+(?!from\b)", "$1DELETE FROM ", RegexOptions.IgnoreCase)
        End Function

        ' ---------------------------------------------------------------- building a command

        Public Sub Add_NewCommand(ByVal strCommand As String, ByVal type As cmdType)
            mCommand = New MySqlCommand()
            Select Case type
                Case cmdType.StoredProcedure, cmdType.StoreProcedure, cmdType.aaProcedure
                    mCommand.CommandType = CommandType.StoredProcedure
                    mCommand.CommandText = strCommand.Trim()
                Case Else
                    mCommand.CommandType = CommandType.Text
                    mCommand.CommandText = AdaptSql(strCommand)
            End Select
        End Sub

        ' The SqlDbType is not needed: MariaDB converts the value to the parameter's type.
        Public Sub Add_MyParametersCommand(ByVal name As String, ByVal type As SqlDbType, ByVal value As Object)
            If mCommand Is Nothing Then Throw New InvalidOperationException("Add_NewCommand must come first.")
            If value Is Nothing Then value = DBNull.Value
            mCommand.Parameters.AddWithValue(name, value)
        End Sub

        Public Function Get_NewCommand() As DbCommand
            If mCommand Is Nothing Then Throw New InvalidOperationException("Add_NewCommand must come first.")
            Return Enlist(mCommand)
        End Function

        ' ---------------------------------------------------------------- running commands

        Public Function ExecCommand_ReturnTable(ByVal cmd As DbCommand) As DataTable
            Dim dt As New DataTable()
            Using da As New MySqlDataAdapter(Enlist(cmd))
                da.Fill(dt)
            End Using
            Return dt
        End Function

        Public Function ExecQuery_ReturnTable(ByVal strSQL As String) As DataTable
            Using cmd As New MySqlCommand(AdaptSql(strSQL))
                Return ExecCommand_ReturnTable(cmd)
            End Using
        End Function

        Public Function ExecCommand_NoReturn(ByVal cmd As DbCommand) As Integer
            Return Enlist(cmd).ExecuteNonQuery()
        End Function

        ' ---------------------------------------------------------------- transactions

        Public Sub BeginTransaction()
            If sTrans Is Nothing Then sTrans = Connection().BeginTransaction()
        End Sub

        Public Sub CommitTransaction()
            If sTrans Is Nothing Then Return
            Try
                sTrans.Commit()
                For Each r As DataRow In sWritten
                    If r.RowState <> DataRowState.Detached Then r.AcceptChanges()
                Next
            Finally
                EndTransaction()
            End Try
        End Sub

        Private Shared Sub EndTransaction()
            sWritten.Clear()
            sTrans.Dispose()
            sTrans = Nothing
        End Sub

        ' With no transaction open this does nothing.
        Public Sub RollBackTransaction()
            If sTrans Is Nothing Then Return
            Try
                sTrans.Rollback()
            Finally
                EndTransaction()
            End Try
        End Sub

        ' ---------------------------------------------------------------- writing a DataTable

        ' Writes the Added, Modified and Deleted rows of table to the table that the command's
        ' SELECT names, inside the open transaction if any. A row is accepted when that transaction
        ' commits (at once when none is open), so after a rollback the rows keep their changes.
        ' Inserts take the row's columns that the db table has, leaving out DBNull so the column
        ' defaults apply. Updates and deletes find the row by the primary key's original values when
        ' the DataTable holds every key column, else by all its original values (LIMIT 1).
        Public Sub UpdateTable(ByVal cmd As DbCommand, ByVal table As DataTable)
            If table Is Nothing Then Return
            Dim m As Match = Regex.Match(cmd.CommandText, "\bfrom\s+([\w\.\[\]`]+)", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New ArgumentException("No table named in: " & cmd.CommandText)
            Dim parts() As String = m.Groups(1).Value.Replace("[", "").Replace("]", "").Replace("`", "").Split("."c)
            Dim tableName As String = parts(parts.Length - 1)
            Dim schemaName As String = If(parts.Length > 1, parts(parts.Length - 2), Nothing)
            Dim target As String = If(schemaName Is Nothing, "", Quote(schemaName) & ".") & Quote(tableName)

            ' The db table's columns that the DataTable also has, and its primary key.
            Dim cols As New List(Of String)
            Dim keys As New List(Of String)
            Using info As New MySqlCommand("SELECT COLUMN_NAME, COLUMN_KEY FROM information_schema.COLUMNS " &
                                           "WHERE TABLE_SCHEMA = IFNULL(@schema, DATABASE()) AND TABLE_NAME = @table ORDER BY ORDINAL_POSITION")
                info.Parameters.AddWithValue("@schema", If(schemaName, CObj(DBNull.Value)))
                info.Parameters.AddWithValue("@table", tableName)
                Dim dtInfo As DataTable = ExecCommand_ReturnTable(info)
                If dtInfo.Rows.Count = 0 Then Throw New ArgumentException("No such table: " & target)
                For Each r As DataRow In dtInfo.Rows
                    Dim name As String = CStr(r("COLUMN_NAME"))
                    If table.Columns.Contains(name) Then cols.Add(name)
                    If CStr(r("COLUMN_KEY")) = "PRI" Then keys.Add(name)
                Next
            End Using
            Dim byKey As Boolean = keys.Count > 0 AndAlso keys.TrueForAll(Function(k) table.Columns.Contains(k))
            Dim whereCols As List(Of String) = If(byKey, keys, cols)

            ' Deletes first, then updates, then inserts, so a key removed and typed again is free.
            Dim rows As New List(Of DataRow)
            For Each state As DataRowState In New DataRowState() {DataRowState.Deleted, DataRowState.Modified, DataRowState.Added}
                For Each r As DataRow In table.Rows
                    If r.RowState = state Then rows.Add(r)
                Next
            Next

            For Each r As DataRow In rows
                Using c As New MySqlCommand()
                    Dim sql As New StringBuilder()
                    Select Case r.RowState
                        Case DataRowState.Added
                            Dim names As New List(Of String)
                            Dim pars As New List(Of String)
                            For Each col As String In cols
                                If Not IsDBNull(r(col)) Then
                                    names.Add(Quote(col))
                                    pars.Add(AddPar(c, r(col)))
                                End If
                            Next
                            sql.Append("INSERT INTO ").Append(target).Append(" (").Append(String.Join(", ", names)) _
                               .Append(") VALUES (").Append(String.Join(", ", pars)).Append(")")
                        Case DataRowState.Modified
                            Dim sets As New List(Of String)
                            For Each col As String In cols
                                sets.Add(Quote(col) & " = " & AddPar(c, r(col)))
                            Next
                            sql.Append("UPDATE ").Append(target).Append(" SET ").Append(String.Join(", ", sets))
                            AppendWhere(sql, c, r, whereCols, byKey)
                        Case DataRowState.Deleted
                            sql.Append("DELETE FROM ").Append(target)
                            AppendWhere(sql, c, r, whereCols, byKey)
                    End Select
                    c.CommandText = sql.ToString()
                    Dim state As DataRowState = r.RowState
                    Dim n As Integer = ExecCommand_NoReturn(c)
                    If n = 0 AndAlso state <> DataRowState.Added Then
                        Throw New DBConcurrencyException("Concurrency violation: the " & If(state = DataRowState.Deleted, "DELETE", "UPDATE") &
                                                         " on " & target & " affected 0 of the expected 1 records.", Nothing, New DataRow() {r})
                    End If
                    If sTrans Is Nothing Then r.AcceptChanges() Else sWritten.Add(r)
                End Using
            Next
        End Sub

        Private Shared Sub AppendWhere(ByVal sql As StringBuilder, ByVal c As MySqlCommand, ByVal r As DataRow,
                                       ByVal whereCols As List(Of String), ByVal byKey As Boolean)
            Dim conds As New List(Of String)
            For Each col As String In whereCols
                Dim v As Object = r(col, DataRowVersion.Original)
                conds.Add(Quote(col) & If(byKey, " = ", " <=> ") & AddPar(c, v))
            Next
            If conds.Count = 0 Then conds.Add("1 = 0")
            sql.Append(" WHERE ").Append(String.Join(" AND ", conds))
            If Not byKey Then sql.Append(" LIMIT 1")
        End Sub

        Private Shared Function AddPar(ByVal c As MySqlCommand, ByVal value As Object) As String
            Dim name As String = "@p" & c.Parameters.Count
            c.Parameters.AddWithValue(name, If(value, DBNull.Value))
            Return name
        End Function

        Private Shared Function Quote(ByVal identifier As String) As String
            Return "`" & identifier.Replace("`", "``") & "`"
        End Function
    End Class
End Namespace
