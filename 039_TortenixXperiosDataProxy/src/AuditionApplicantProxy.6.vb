' Removes audition applicant rows from a SQLite table and reads lightweight lookup models from
' that same table, choosing the "Master" variant of the table when UseMasterDatabase is set. The
' two delete methods run inside a transaction and either physically delete rows (RecordInSync
' true) or only set RecordDeleted = 1. Exceptions from the commands are caught and reported
' through the reply context rather than rethrown. Both lookups build SQL from LookupSQL plus a
' filter that hides soft-deleted rows, and the single-item lookup reuses the list lookup with a
' key predicate.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy


    Public Async Function DeleteAuditionApplicantToSyncAsync(RecordInSync as Boolean,AuditionApplicant as System.Guid) As Task(Of ServerReplyContext)
        Dim returnMessage As New ServerReplyContext
        Dim DeleteTableName As String = "tblAuditionApplicant"
        ' Appending the suffix turns "tblAuditionApplicant" into "tblAuditionApplicantMaster", so
        ' every statement below targets the chosen table.
        If UseMasterDatabase then  DeleteTableName &= "Master"
        Using db As new DatabaseConnection
            Using tran As SqliteTransaction = db.Connection.BeginTransaction(True)
                ' When RecordInSync is true the row is physically removed. Otherwise it stays in
                ' the table with RecordDeleted = 1, which the lookups below filter out.
                If RecordInSync Then
                    Using cmd As new SqliteCommand ("Delete from " & DeleteTableName & " where [AuditionApplicant] = @AuditionApplicant", db.Connection, tran)
                        Try
                            cmd.CommandType = System.Data.CommandType.Text
                            ' The Guid is bound as its string form, so the key column is compared
                            ' against text.
                            cmd.Parameters.AddWithValue("@AuditionApplicant",AuditionApplicant.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            returnMessage.Success = false
                            returnMessage.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            returnMessage.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    end using
                Else
                    Using cmd As new SqliteCommand("Update " &  DeleteTableName & " Set RecordDeleted = 1 where [AuditionApplicant] = @AuditionApplicant", db.Connection, tran)
                        Try
                            cmd.CommandType = System.Data.CommandType.Text
                            cmd.Parameters.AddWithValue("@AuditionApplicant",AuditionApplicant.ToString)
                            Await cmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            returnMessage.Success = false
                            returnMessage.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            returnMessage.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' Commit is reached whether or not the command threw, because the catch does not
                ' rethrow. A failure is visible only through Success = false on the returned
                ' message.
                tran.Commit
            End Using
        End using
        Return returnMessage
    End Function


    Public Async Function DeleteAuditionApplicantListToSyncAsync(RecordInSync as Boolean,syncAuditionApplicantGuids As List(Of System.Guid)) As Task(Of ServerReplyContext)
        Dim returnMessage As New ServerReplyContext
        Dim DeleteTableName As String = "tblAuditionApplicant"
        If UseMasterDatabase then  DeleteTableName &= "Master"
        Dim RecList As String = ""
        ' Builds a quoted, comma-separated list for the IN clause. For example, two Guids g1 and
        ' g2 give 'g1','g2'. An empty list leaves RecList empty and yields "In ()".
        For Each Rec in syncAuditionApplicantGuids
            If RecList <> "" Then
                RecList &= ","
            End If
            RecList &= "'" & Rec.ToString & "'"
        Next
        Using db As New DatabaseConnection
            Using tran As SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync Then
                ' One statement covers every Guid in the list, so a single command either affects
                ' all matching rows or throws.
                Using cmd As new SqliteCommand ("Delete from " & DeleteTableName & " where [AuditionApplicant] In (" & RecList & ")", db.Connection, tran)
                    Try
                        cmd.CommandType = System.Data.CommandType.Text
                        Await cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        returnMessage.Success = false
                        returnMessage.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        returnMessage.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    End Try
                End Using
                Else
                ' The soft-delete variant flags every listed row in one Update instead of removing
                ' it.
                Using cmd As new SqliteCommand ("Update " & DeleteTableName & " Set RecordDeleted = 1 where [AuditionApplicant] In (" & RecList & ")", db.Connection, tran)
                    Try
                        cmd.CommandType = System.Data.CommandType.Text
                        Await cmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        returnMessage.Success = false
                        returnMessage.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                        returnMessage.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    End Try
                End Using
                End If
                tran.Commit
            End Using
        End using
        Return returnMessage
    End Function


    Public Async Function AuditionApplicantLookupAsync(Optional Predicate As String = "") as Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel ))
        Dim Rec As New ServerLKModelListReplyContext(Of LKAuditionApplicantModel)
        Dim reclist As New List(Of LKAuditionApplicantModel)
        Dim tableName As String = "tblAuditionApplicant"
        If UseMasterDatabase then tableName &= "Master"
        Dim commandText As String = ""
        ' When GetLookupListSortOrder returns nothing, results are ordered by the table's Audition
        ' column.
        Dim filterOrder As string = GetLookupListSortOrder
        If filterOrder = "" Then
            filterOrder = "order by " & tableName & ".Audition"
        End If
        commandText = LookupSQL()
        Dim filter As String = Predicate
        ' A caller's predicate is wrapped in parentheses so that an OR inside it cannot bypass the
        ' RecordDeleted filter. For example, "a or b" becomes "where (a or b) and
        ' tblAuditionApplicant.RecordDeleted = 0 order by tblAuditionApplicant.Audition".
        If filter = "" Then
           commandText &= " where " & tableName & ".RecordDeleted = 0 " & filterOrder
        Else
           commandText &= " where (" & filter & ") and " & tableName & ".RecordDeleted = 0 " & filterOrder
        End If
        Using db As New DatabaseConnection
            Using cmd As SqliteCommand = new SqliteCommand(commandText, db.Connection)
                Try
                    cmd.CommandType = System.Data.CommandType.Text
                    ' Each row is converted by ReadLookup, and ModelList is assigned only after
                    ' the reader finishes without error.
                    Using dr as SqliteDataReader = Await cmd.ExecuteReaderAsync()
                        While dr.Read()
                            recList.Add(ReadLookup(dr))
                        End While
                    End Using
                    Rec.ModelList = recList
                    Return Rec

                Catch ex As Exception
                    ' On failure the reply is returned without a ModelList, carrying the error and
                    ' a description of the failed command.
                    Rec.Success = false
                    Rec.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    Rec.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return Rec
                End Try
            End Using
        End Using

    End Function


    Public Async Function AuditionApplicantLookupItemAsync(AuditionApplicant As System.Guid) as Task(Of ServerLKModelReplyContext(Of LKAuditionApplicantModel ))
        Dim Rec As New ServerLKModelReplyContext(Of LKAuditionApplicantModel)
        ' Despite its name, commandText holds only the table name, which is used to qualify the
        ' key column in the predicate.
        Dim commandText As String = If(UseMasterDatabase,"tblAuditionApplicantMaster","tblAuditionApplicant")
        Dim lr As ServerLKModelListReplyContext(Of LKAuditionApplicantModel)
        ' The predicate becomes, for example, "tblAuditionApplicant.AuditionApplicant = '<guid>'".
        ' Because the list lookup adds RecordDeleted = 0, a soft-deleted applicant is not found.
        lr = Await AuditionApplicantLookupAsync(String.Format(commandText & ".AuditionApplicant = '{0}'", AuditionApplicant))
        If lr.Success then
            ' FirstOrDefault leaves Model as Nothing when no live row matches.
            Rec.Model = lr.ModelList.FirstOrDefault
        Else
            ' An error from the list lookup is copied into this reply, so callers see the same
            ' error context.
            Rec.SetError(lr.ErrorContext,"")
        End If
        Return Rec
    End Function


End Class
