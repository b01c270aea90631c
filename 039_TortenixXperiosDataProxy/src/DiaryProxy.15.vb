' Removes diary rows from the local SQLite store, one at a time or as a list, reads the rows not
' flagged as deleted to build lookup lists, and asks a remote service for a teacher's diary on a
' given date. Each database method picks tblDiary or tblDiaryMaster from UseMasterDatabase and
' opens its own DatabaseConnection. Database errors are caught and returned in the reply context
' rather than thrown. The delete methods either remove rows outright or set RecordDeleted = 1. The
' lookup query leaves out rows with that flag set.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Net.Http

Partial Public Class DiaryProxy ' PK is DiaryID
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Deletes a record in the database's to-sync table.
    ''' </summary>
    ''' <remarks>
    ''' <para>If on the 'write' side, and the record was successfully sync'ed, then set RecordInSync to true.</para>
    ''' <para>If on Master, and a change from a 'read' side needs to be sync'ed, then set RecordInSync to false.</para>
    ''' </remarks>
    Public Async Function DeleteDiaryToSyncAsync(RecordInSync As Boolean, ByVal DiaryID As Guid) As Task(Of ServerReplyContext)
        ' Success is only set to False inside the catch blocks, so a reply with no caught
        ' exception keeps ServerReplyContext's default.
        Dim ServerReply As New ServerReplyContext
        Dim TableName As String = "tblDiary"
        ' On the master side every statement below targets "tblDiaryMaster" instead of "tblDiary".
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using SQLiteDB As New DatabaseConnection
            Using SQLiteTX = SQLiteDB.Connection.BeginTransaction(True)
                ' True deletes the row physically. False keeps it but sets RecordDeleted = 1,
                ' which hides it from DiaryLookupAsync.
                If RecordInSync Then
                    Using SQLiteRowsCmd As New SqliteCommand(String.Concat("Delete from ", TableName, " where [DiaryID] = @DiaryID"), SQLiteDB.Connection, SQLiteTX)
                        SQLiteRowsCmd.CommandType = CommandType.Text
                        Try
                            ' The key is bound as the Guid's standard string form, so it matches
                            ' only rows whose DiaryID text has that same form.
                            SQLiteRowsCmd.Parameters.AddWithValue("@DiaryID", DiaryID.ToString)
                            Await SQLiteRowsCmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            ServerReply.Success = False
                            ' The error context records the method name and a description of the
                            ' failing command, so the caller gets the failure in the reply instead
                            ' of an exception.
                            ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteRowsCmd)
                        End Try
                    End Using
                Else
                    Using SQLiteRowsCmd As New SqliteCommand(String.Concat("Update ", TableName, " Set RecordDeleted = 1 where [DiaryID] = @DiaryID"), SQLiteDB.Connection, SQLiteTX)
                        SQLiteRowsCmd.CommandType = CommandType.Text
                        Try
                            SQLiteRowsCmd.Parameters.AddWithValue("@DiaryID", DiaryID.ToString)
                            Await SQLiteRowsCmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            ServerReply.Success = False
                            ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteRowsCmd)
                        End Try
                    End Using
                End If

                SQLiteTX.Commit()
            End Using
        End Using

        Return ServerReply
    End Function

    Public Async Function DeleteDiaryListToSyncAsync(RecordInSync As Boolean, ByVal syncDiaryIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim TableName As String = "tblDiary"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' Builds a quoted, comma-separated list: two IDs give 'id1','id2'. An empty input list
        ' leaves guidList empty, so the In clause has nothing between its parentheses.
        Dim guidList As String = ""
        For Each guid As Guid In syncDiaryIDGuids
            If guidList <> "" Then
                guidList &= ","
            End If
            guidList &= "'" & guid.ToString & "'"
        Next

        Using SQLiteDB As New DatabaseConnection
            Using SQLiteTX = SQLiteDB.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' The IDs are written into the SQL text, so a single statement inside the
                    ' transaction covers the whole list.
                    Using SQLiteRowsCmd As New SqliteCommand(String.Concat("Delete from ", TableName, " where [DiaryID] In (", guidList, ")"), SQLiteDB.Connection, SQLiteTX)
                        SQLiteRowsCmd.CommandType = CommandType.Text
                        Try
                            Await SQLiteRowsCmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            ServerReply.Success = False
                            ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteRowsCmd)
                        End Try
                    End Using
                Else
                    ' The soft delete flags every listed row in one statement. The rows stay in
                    ' the table.
                    Using SQLiteRowsCmd As New SqliteCommand(String.Concat("Update ", TableName, " Set RecordDeleted = 1 where [DiaryID] In (", guidList, ")"), SQLiteDB.Connection, SQLiteTX)
                        SQLiteRowsCmd.CommandType = CommandType.Text
                        Try
                            Await SQLiteRowsCmd.ExecuteNonQueryAsync()

                        Catch ex As Exception
                            ServerReply.Success = False
                            ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteRowsCmd)
                        End Try
                    End Using
                End If

                SQLiteTX.Commit()
            End Using
        End Using

        Return ServerReply

    End Function

    Public Async Function DiaryLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDiaryModel))
        Dim ServerReply As New ServerLKModelListReplyContext(Of LKDiaryModel)
        Dim ModelList As New List(Of LKDiaryModel)

        Dim SQLCommand As String

        Dim TableName As String = "tblDiary"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        SQLCommand = ""
        Dim LookupListSortOrder As String
        LookupListSortOrder = GetLookupListSortOrder()
        ' A sort clause from GetLookupListSortOrder is used when one is given. An empty one falls
        ' back to ordering by the chosen table's Owner column.
        If LookupListSortOrder = "" Then LookupListSortOrder = "order by " & TableName & ".Owner"
        SQLCommand = LookupSQL()

        ' With no predicate on the master side this appends " where tblDiaryMaster.RecordDeleted =
        ' 0 order by tblDiaryMaster.Owner".
        If Predicate = "" Then
            SQLCommand &= " where " & TableName & ".RecordDeleted = 0 " & LookupListSortOrder
        Else
            ' The predicate is wrapped in parentheses so that an Or inside it still combines with
            ' the RecordDeleted filter as one group.
            SQLCommand &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & LookupListSortOrder
        End If

        Using SQLiteDB As New DatabaseConnection
            Using SQLiteCmd As New SqliteCommand(SQLCommand, SQLiteDB.Connection)
                Try
                    SQLiteCmd.CommandType = CommandType.Text
                    Using SQLiteReader As SqliteDataReader = Await SQLiteCmd.ExecuteReaderAsync
                        Do While SQLiteReader.Read = True
                            ' ReadLookup maps each row in read order, so the list keeps the sort
                            ' order of the query.
                            ModelList.Add(ReadLookup(SQLiteReader))
                        Loop
                    End Using

                    ' ModelList is assigned only after the reader finishes, so a failure part way
                    ' through leaves the reply's ModelList unset.
                    ServerReply.ModelList = ModelList

                Catch ex As Exception
                    ServerReply.Success = False
                    ServerReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ServerReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLiteCmd)
                End Try
            End Using
        End Using

        Return ServerReply
    End Function

    ''' <summary>
    ''' Selects the diary events of the specified Teacher for the specified AsAtDate.
    ''' </summary>
    Public Async Function SelectByTeacherAndDateAsync(TeacherID As Guid, AsAtDate As Date) As Task(Of ServerModelListReplyContext(Of Diary_SelectByTeacherAndDateModel))
        Dim Request As String
        ' The date is converted to UTC and written as yyyy-MM-ddTHH:mm:ss.fffZ. The quoted
        ' separators keep the text the same under any culture's date settings.
        Request = $"TeacherID={TeacherID}&AsAtDate={AsAtDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}"

        ' The route and query string go to GetModelListAsync. ConfigureAwait(False) lets the
        ' continuation run without returning to the captured context.
        Return Await GetModelListAsync(Of Diary_SelectByTeacherAndDateModel)("Diary/SelectByTeacherAndDate", Request).ConfigureAwait(False)
    End Function

End Class
