' Fetches one non-deleted user group lookup item by key from the local table, building on
' LookupSQL and ReadLookup.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class UserGroupProxy
    Inherits TortenixBaseProxy

    <DebuggerStepThrough>
    Public Async Function UserGroupLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKUserGroupModel))
        Dim vrn = ValidateLocalTable(UseMasterDatabase)
        If Not vrn.Success Then Return New ServerLKModelReplyContext(Of LKUserGroupModel) With {.Success = False, .ErrorContext = vrn.ErrorContext}
        Dim tableName As String = "tblUserGroup"
        If UseMasterDatabase Then tableName &= "Master"
        Dim lResult As New ServerLKModelReplyContext(Of LKUserGroupModel)

        ' UserGroup is the primary key in the table that ValidateLocalTable creates, so at most
        ' one row matches; the key is placed in the text in its ToString form.
        Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where UserGroup = '{0}' and " & tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    ' When no row matches, the loop never runs, Model keeps its unset value and no
                    ' error is recorded.
                    Do While sdr.Read
                        lResult.Model = UserGroupProxy.ReadLookup(sdr)
                    Loop
                End Using
            Catch ex As Exception
                lResult.Success = False
                lResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                lResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return lResult
    End Function

End Class
