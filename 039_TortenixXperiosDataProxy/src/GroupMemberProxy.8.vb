' Removes group member rows and reads them back as lookup models, against either tblGroupMember or
' tblGroupMemberMaster depending on UseMasterDatabase. Each delete method picks one of two actions
' from RecordInSync: it either deletes the rows outright or marks them with RecordDeleted = 1. The
' lookup methods filter on RecordDeleted = 0, so marked rows stop appearing in lookups even though
' they are still stored. Failures are caught and returned in the reply context, with the failing
' command attached, rather than thrown to the caller. GroupMemberLookupItemAsync builds a filter
' and calls GroupMemberLookupAsync, so both lookups go through the same query and reader.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Applies the delete or the RecordDeleted mark to one row, matched by GroupMemberID, inside
    ''' its own transaction.
    ''' </summary>
    Public Async Function DeleteGroupMemberToSyncAsync(RecordInSync As Boolean, GroupMemberID As Guid) As Task(Of ServerReplyContext)

        Dim ReplyContext As New ServerReplyContext
        Dim TableName As String = "tblGroupMember"
        ' Appending "Master" switches every statement in this method to the master table, so both
        ' tables must share the same column names.
        If UseMasterDatabase Then TableName &= "Master"
        Using dbConnection As New DatabaseConnection
            Using SqliteTransaction = dbConnection.Connection.BeginTransaction(True)
                ' True removes the row; false only sets RecordDeleted, which
                ' GroupMemberLookupAsync then filters out.
                If RecordInSync = True Then
                    Using sqlCommand = New SqliteCommand("Delete from " & TableName & " where [GroupMemberID] = @GroupMemberID", dbConnection.Connection, SqliteTransaction)
                        sqlCommand.CommandType = CommandType.Text
                        Try
                            sqlCommand.Parameters.AddWithValue("@GroupMemberID", GroupMemberID.ToString)
                            Dim RowsEffected = Await sqlCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' The exception is recorded here and not rethrown, so execution
                            ' continues to the commit below.
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)
                        End Try
                    End Using
                Else
                    Using sqlCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupMemberID] = @GroupMemberID", dbConnection.Connection, SqliteTransaction)
                        sqlCommand.CommandType = CommandType.Text
                        Try
                            sqlCommand.Parameters.AddWithValue("@GroupMemberID", GroupMemberID.ToString)
                            Dim RowsEffected = Await sqlCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)
                        End Try
                    End Using
                End If
                ' Commit runs after either branch and whether or not the command raised, because
                ' the catch above swallows the exception.
                SqliteTransaction.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function


    ''' <summary>
    ''' Same behaviour as DeleteGroupMemberToSyncAsync, but one statement covers every ID in the
    ''' list, inside a single transaction.
    ''' </summary>
    Public Async Function DeleteGroupMemberListToSyncAsync(RecordInSync As Boolean, syncGroupMemberIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim ReplyContext As New ServerReplyContext
        Dim TableName As String = "tblGroupMember"
        If UseMasterDatabase Then TableName &= "Master"

        Dim GroupMemberIDs = ""
        ' The loop builds a quoted, comma-separated list, so IDs A and B become 'A','B'; the comma
        ' is added only once the string is non-empty. If the list is empty, the string stays
        ' empty.
        For Each GroupMemberID In syncGroupMemberIDGuids
            If GroupMemberIDs <> "" Then GroupMemberIDs &= ","
            GroupMemberIDs &= "'" & GroupMemberID.ToString & "'"
        Next

        Using dbConnection As New DatabaseConnection
            Using SqliteTransaction = dbConnection.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    ' No parameters are added, because the IDs are already written into the IN
                    ' clause text.
                    Using sqlCommand = New SqliteCommand("Delete from " & TableName & " where [GroupMemberID] In (" & GroupMemberIDs & ")", dbConnection.Connection, SqliteTransaction)
                        sqlCommand.CommandType = CommandType.Text
                        Try
                            Dim RowsEffected = Await sqlCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)
                        End Try
                    End Using
                Else
                    Using sqlCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [GroupMemberID] In (" & GroupMemberIDs & ")", dbConnection.Connection, SqliteTransaction)
                        sqlCommand.CommandType = CommandType.Text
                        Try
                            Dim RowsEffected = Await sqlCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)
                        End Try
                    End Using
                End If
                ' Committed even after a caught failure, so callers must check Success on the
                ' reply.
                SqliteTransaction.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Runs LookupSQL with a RecordDeleted = 0 filter and an optional caller predicate, then maps
    ''' each row with ReadLookup.
    ''' </summary>
    Public Async Function GroupMemberLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKGroupMemberModel))

        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKGroupMemberModel)()
        Dim ReplyModels As New List(Of LKGroupMemberModel)
        Dim TableName As String = "tblGroupMember"
        If UseMasterDatabase Then TableName &= "Master"

        Dim sqlQuery As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        ' Without a configured sort order, rows are ordered by GroupID of the chosen table, e.g.
        ' "order by tblGroupMemberMaster.GroupID".
        If SortOrder = "" Then SortOrder = "order by " & TableName & ".GroupID"

        sqlQuery = LookupSQL()
        If Predicate = "" Then
            sqlQuery &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The parentheses keep an OR inside Predicate from bypassing the RecordDeleted filter,
            ' because AND binds tighter than OR.
            sqlQuery &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using dbConnection As New DatabaseConnection
            Using sqlCommand = New SqliteCommand(sqlQuery, dbConnection.Connection)
                Try
                    sqlCommand.CommandType = CommandType.Text
                    Using Rdr = Await sqlCommand.ExecuteReaderAsync()
                        ' Rows are read one at a time and appended in query order, so the sort
                        ' order above is kept in ModelList.
                        While Rdr.Read
                            ReplyModels.Add(ReadLookup(Rdr))
                        End While
                    End Using
                    ' ModelList is assigned only on success; on failure the reply carries an error
                    ' context instead.
                    ReplyContext.ModelList = ReplyModels
                    Return ReplyContext
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCommand)
                    Return ReplyContext
                End Try
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Looks up a single member by reusing GroupMemberLookupAsync with an ID filter, so
    ''' deleted-marked members are not returned.
    ''' </summary>
    Public Async Function GroupMemberLookupItemAsync(GroupMemberID As Guid) As Task(Of ServerLKModelReplyContext(Of LKGroupMemberModel))

        Dim ReplyContext As New ServerLKModelReplyContext(Of LKGroupMemberModel)

        Dim TableName As String = If(UseMasterDatabase, "tblGroupMemberMaster", "tblGroupMember")
        ' Formatting the Guid gives the same hyphenated text as Guid.ToString, which matches how
        ' the delete methods pass the ID.
        Dim FilterString As String = String.Format(TableName & ".GroupMemberID = '{0}'", GroupMemberID)
        Dim lrc = Await GroupMemberLookupAsync(FilterString)
        If lrc.Success = True Then
            ' FirstOrDefault returns Nothing when no row matches, so a missing member still
            ' produces a reply with no error.
            ReplyContext.Model = lrc.ModelList.FirstOrDefault
        Else
            ' The lookup's error context is copied across, so the caller sees the original
            ' exception details and the failing command.
            ReplyContext.SetError(lrc.ErrorContext, "")
        End If
        Return ReplyContext
    End Function


End Class
