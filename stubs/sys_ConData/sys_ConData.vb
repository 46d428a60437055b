' Stand-in for the host ERP's data-access library sys_ConData (not available here).
' SKELETON: signatures agreed between the stand-ins; the working body is being written.
Imports System.Data.Common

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

        Public Sub New()
        End Sub
        Public Sub Add_NewCommand(ByVal strCommand As String, ByVal type As cmdType)
            Throw New NotImplementedException()
        End Sub
        Public Sub Add_MyParametersCommand(ByVal name As String, ByVal type As SqlDbType, ByVal value As Object)
            Throw New NotImplementedException()
        End Sub
        Public Function Get_NewCommand() As DbCommand
            Throw New NotImplementedException()
        End Function
        Public Function ExecCommand_ReturnTable(ByVal cmd As DbCommand) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function ExecQuery_ReturnTable(ByVal strSQL As String) As DataTable
            Throw New NotImplementedException()
        End Function
        Public Function ExecCommand_NoReturn(ByVal cmd As DbCommand) As Integer
            Throw New NotImplementedException()
        End Function
        Public Sub BeginTransaction()
            Throw New NotImplementedException()
        End Sub
        Public Sub CommitTransaction()
            Throw New NotImplementedException()
        End Sub
        Public Sub RollBackTransaction()
            Throw New NotImplementedException()
        End Sub
        Public Sub UpdateTable(ByVal cmd As DbCommand, ByVal table As DataTable)
            Throw New NotImplementedException()
        End Sub
    End Class
End Namespace
