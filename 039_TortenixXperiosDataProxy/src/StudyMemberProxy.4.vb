' Marks StudyMember records as deleted and reads them back as lookup models, using a local SQLite
' database. Each method opens its own DatabaseConnection. The target table is tblStudyMember, or
' tblStudyMemberMaster when UseMasterDatabase is set. Database exceptions are caught and stored in
' the returned reply context as an error context that includes a dump of the failing command, so
' callers must check Success rather than expect an exception. Soft-deleted rows have RecordDeleted
' = 1, and the lookup queries filter them out.
Imports System.Data
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

#Region " Code used to implement proxy "


#End Region

#Region "DeleteToSync Methods / Functions"

    ''' <summary>
    ''' RecordInSync decides what happens to the row: True removes it physically, and False only
    ''' sets RecordDeleted = 1.
    ''' </summary>
    Public Async Function DeleteStudyMemberToSyncAsync(RecordInSync As Boolean, StudyMember As System.Guid) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext
        Dim TableName As String = "tblStudyMember"
        ' The suffix turns the table name into tblStudyMemberMaster, and every SQL statement below
        ' uses that name.
        If Me.UseMasterDatabase = True Then TableName += "Master"

        Using tDB As New DatabaseConnection()
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, so the
            ' database lock is taken on first access rather than at begin.
            Using tTran As SqliteTransaction = tDB.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    ' Delete record, record is in sync.
                    Using T1Command As New SqliteCommand("Delete from " & TableName & " where [StudyMember] = @StudyMember", tDB.Connection, tTran)
                        T1Command.CommandType = CommandType.Text
                        Try
                            ' The key is bound as the Guid's text form, so the column is compared
                            ' against that string representation.
                            T1Command.Parameters.AddWithValue("@StudyMember", StudyMember.ToString)
                            Await T1Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' The exception is recorded instead of rethrown, so execution
                            ' continues to the Commit below.
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(T1Command)
                        End Try
                    End Using
                Else
                    ' The row stays in the table with its flag set, and StudyMemberLookupAsync
                    ' excludes it through its RecordDeleted = 0 filter.
                    Using T2Command As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [StudyMember] = @StudyMember", tDB.Connection, tTran)
                        ' Update record, record is NOT in sync.
                        T2Command.CommandType = CommandType.Text
                        Try
                            T2Command.Parameters.AddWithValue("@StudyMember", StudyMember.ToString)
                            Await T2Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(T2Command)
                        End Try
                    End Using
                End If
                ' Commit is reached on both branches, whether or not the command raised an
                ' exception.
                tTran.Commit()
            End Using
        End Using

        Return ReplyContext
    End Function

    ''' <summary>
    ''' This is the batch form of DeleteStudyMemberToSyncAsync. It applies one statement to every
    ''' Guid in the list inside a single transaction.
    ''' </summary>
    Public Async Function DeleteStudyMemberListToSyncAsync(RecordInSync As Boolean, syncStudyMemberGuids As List(Of System.Guid)) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext
        Dim TableName As String = "tblStudyMember"

        If Me.UseMasterDatabase = True Then TableName += "Master"

        ' The Guids are inlined as quoted text rather than bound as parameters. For example, two
        ' Guids g1 and g2 produce 'g1','g2'.
        Dim LocationGuids As String = ""
        For Each StudyMemberGuid As System.Guid In syncStudyMemberGuids
            If LocationGuids <> "" Then LocationGuids += ","
            LocationGuids += "'" & StudyMemberGuid.ToString & "'"
        Next

        Using tDB As New DatabaseConnection()
            Using tTran As SqliteTransaction = tDB.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    ' Delete record, record is in sync.
                    Using T1Command As New SqliteCommand("Delete from " & TableName & " where [StudyMember] In (" & LocationGuids & ")", tDB.Connection, tTran)
                        T1Command.CommandType = CommandType.Text
                        Try
                            Await T1Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(T1Command)
                        End Try
                    End Using
                Else
                    Using T2Command As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [StudyMember] In (" & LocationGuids & ")", tDB.Connection, tTran)
                        ' Update record, record is NOT in sync.
                        T2Command.CommandType = CommandType.Text
                        Try
                            Await T2Command.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(T2Command)
                        End Try
                    End Using
                End If
                tTran.Commit()
            End Using
        End Using

        Return ReplyContext
    End Function

#End Region

#Region " Lookup Methods / Functions "

    ''' <summary>
    ''' Predicate is raw SQL text. It is placed into the WHERE clause as written, so any table
    ''' prefix in it must match the TableName in use.
    ''' </summary>
    Public Async Function StudyMemberLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKStudyMemberModel))
        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKStudyMemberModel)
        Dim LKModelList As New List(Of LKStudyMemberModel)

        Dim TableName As String = "tblStudyMember"
        If Me.UseMasterDatabase = True Then TableName += "Master"

        Dim SelectCommand As String = ""
        ' GetLookupListSortOrder can supply the ORDER BY clause. If it returns an empty string,
        ' rows are sorted by the Study column.
        Dim OrderBy As String = Me.GetLookupListSortOrder()
        If OrderBy = "" Then OrderBy = "order by " & TableName & ".Study"
        SelectCommand = Me.LookupSQL()
        If Predicate = "" Then
            SelectCommand += " where " & TableName & ".RecordDeleted = 0 " & OrderBy
        Else
            ' The parentheses keep an OR inside Predicate from escaping the deleted-row filter.
            ' For example, a or b becomes where (a or b) and tblStudyMember.RecordDeleted = 0
            ' order by tblStudyMember.Study.
            SelectCommand += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
        End If

        Using tDB As New DatabaseConnection()
            Using tCommand As New SqliteCommand(SelectCommand, tDB.Connection)
                Try
                    tCommand.CommandType = CommandType.Text
                    Using tReader As SqliteDataReader = Await tCommand.ExecuteReaderAsync
                        Do While tReader.Read
                            ' Each row is mapped by the shared ReadLookup routine, so its column
                            ' expectations must match the query from LookupSQL.
                            LKModelList.Add(StudyMemberProxy.ReadLookup(tReader))
                        Loop
                    End Using
                    ' ModelList is assigned only after every row has been read. If any read fails,
                    ' the list is never attached to the reply.
                    ReplyContext.ModelList = LKModelList
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tCommand)
                End Try
            End Using
        End Using

        Return ReplyContext
    End Function

    Public Async Function StudyMemberLookupItemAsync(StudyMember As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKStudyMemberModel))
        Dim ReplyContext As New ServerLKModelReplyContext(Of LKStudyMemberModel)
        Dim TableName As String = If(Me.UseMasterDatabase = True, "tblStudyMemberMaster", "tblStudyMember")
        ' The lookup reuses StudyMemberLookupAsync with a predicate that matches the Guid's
        ' default hyphenated text, so the deleted-row filter and sort order apply here too.
        Dim R1 As ServerLKModelListReplyContext(Of LKStudyMemberModel) = Await Me.StudyMemberLookupAsync(String.Format(TableName & ".StudyMember = '{0}'", StudyMember))
        If R1.Success = True Then
            ' FirstOrDefault returns Nothing when no live row matches, so Model can be Nothing
            ' even though the reply reports success.
            ReplyContext.Model = R1.ModelList.FirstOrDefault()
        Else
            ' The list call's error context is copied into this reply, so failure details reach
            ' the caller unchanged.
            ReplyContext.SetError(R1.ErrorContext, "")
        End If
        Return ReplyContext
    End Function


#End Region

End Class
