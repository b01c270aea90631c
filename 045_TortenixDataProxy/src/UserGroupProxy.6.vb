' Lists the non-deleted user groups in the local table for lookup use, optionally narrowed by a
' caller-supplied SQL condition. The query starts from LookupSQL, adds the filter and a sort
' order, then maps each row through ReadLookup into the reply's list.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class UserGroupProxy
    Inherits TortenixBaseProxy

    <DebuggerStepThrough>
    Public Async Function UserGroupLookupAsync(Optional Predicate As String = "",
                                        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKUserGroupModel))
        Dim lResult As New ServerLKModelListReplyContext(Of LKUserGroupModel)
        Dim vrn = ValidateLocalTable(UseMasterDatabase)
        Dim tableName As String = "tblUserGroup"
        If UseMasterDatabase Then tableName &= "Master"

        If vrn.Success Then
            Dim SQL As String = ""
            Dim sortOrder = Me.GetLookupListSortOrder
            ' GetLookupListSortOrder must return a full clause that includes order by, since it is
            ' appended as is; when it is empty, rows sort by description.
            If sortOrder = "" Then sortOrder = "order by " & tableName & ".UserGroupDsc"
            SQL = Me.LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL &= " where " & tableName & ".RecordDeleted = 0 " & sortOrder
            Else
                ' The predicate is wrapped in parentheses so an or inside it cannot bypass the
                ' deletion filter: A or B becomes (A or B) and ...RecordDeleted = 0.
                SQL &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
            End If

            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            lResult.ModelList.Add(UserGroupProxy.ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    lResult.Success = False
                    lResult.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    lResult.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            lResult.Success = False
            lResult.ErrorContext = vrn.ErrorContext
        End If

        Return lResult
    End Function

End Class
