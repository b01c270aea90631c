' Reads group member lookup rows from the local SQLite database, filtered by a single Guid column:
' the group, the leave reason, the additional information form or the pupil. All four lookups take
' the same path. Each one checks the table with ValidateLocalTable and picks the normal or master
' table name. It then appends a where clause and a sort order to the base query from LookupSQL,
' and turns each row into a model with ReadLookup. Errors raised while running the query are
' caught and reported through Success and ErrorContext on the returned reply, with the command
' text recorded by DocumentSQLiteCommand.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Partial Public Class GroupMemberProxy
    Inherits TortenixBaseProxy

#Region "Lookup Methods"
    ' GroupMemberLookupByGroupIDAsync populates and returns a ServerModelListReplyContext object populated with LKGroupMemberModel for 
    ' all records matching the indicated GroupID foreign key.
    Public Async Function GroupMemberLookupByGroupIDAsync(GroupID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupMemberModel))
        ' The reply is created first, so both the early exit and the normal exit return the same
        ' kind of object, holding either rows or an error context.
        Dim Reply As New ServerModelListReplyContext(Of LKGroupMemberModel)
        ' If the table check fails, the method returns before any SQL is built and passes the
        ' check's error context through unchanged.
        Dim LocalTableCheck As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (LocalTableCheck.Success = False) Then
            Reply.Success = False
            Reply.ErrorContext = LocalTableCheck.ErrorContext
            Return Reply
        End If

        Dim TableName = "tblGroupMember"
        ' The master flag switches to a parallel table, so tblGroupMember becomes
        ' tblGroupMemberMaster. The same flag also goes to ValidateLocalTable and LookupSQL, and
        ' the where and order clauses below name the table chosen here.
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SQLText As String = ""

        Dim Sortby As String = Me.GetLookupListSortOrder
        ' An empty sort order from GetLookupListSortOrder falls back to ordering by GroupID. Any
        ' other value is used as the whole clause, so it must carry its own order by words.
        If Sortby = "" Then
            Sortby = "order by " & TableName & ".GroupID"
        End If

        SQLText = Me.LookupSQL(UseMasterDatabase)
        ' The filter is appended directly after the base query, so LookupSQL must return text with
        ' no where or order by of its own. RecordDeleted=0 leaves out rows flagged as deleted. For
        ' GroupID 11111111-2222-3333-4444-555555555555 on the normal table, the tail reads: where
        ' tblGroupMember.GroupID = '11111111-2222-3333-4444-555555555555' and
        ' tblGroupMember.RecordDeleted=0 order by tblGroupMember.GroupID.
        SQLText = SQLText & " where " & TableName & ".GroupID = '{0}' and " & TableName & ".RecordDeleted=0 " & Sortby

        ' String.Format writes the Guid in its default lowercase hyphenated form between the
        ' quotes, so a match depends on the column holding that same text. Because the whole SQL
        ' text is formatted, a brace in the base query or the sort order makes String.Format throw
        ' here, outside the Try.
        Using Command As New SqliteCommand(String.Format(SQLText, GroupID), LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = System.Data.CommandType.Text
                Using Reader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    While Reader.Read
                        ' Rows are added one at a time, so if reading fails partway, the rows
                        ' already read stay in ModelList next to the error. A query that matches
                        ' nothing leaves the list untouched and is not an error.
                        Reply.ModelList.Add(ReadLookup(Reader))
                    End While
                End Using
            Catch ex As Exception
                Reply.Success = False
                ' The Catch sits inside the Using, so the command still exists when
                ' DocumentSQLiteCommand records its text for the error context.
                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using

        ' This is returned whether or not the query succeeded, so callers must check Success
        ' before relying on ModelList.
        Return Reply
    End Function

    ' GroupMemberLookupByLeaveReasonAsync populates and returns a ServerModelListReplyContext object populated with LKGroupMemberModel for 
    ' all records matching the indicated LeaveReason foreign key.
    Public Async Function GroupMemberLookupByLeaveReasonAsync(LeaveReason As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupMemberModel))
        Dim Reply As New ServerModelListReplyContext(Of LKGroupMemberModel)
        Dim LocalTableCheck As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (LocalTableCheck.Success = False) Then
            Reply.Success = False
            Reply.ErrorContext = LocalTableCheck.ErrorContext
            Return Reply
        End If

        Dim TableName = "tblGroupMember"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SQLText As String = ""

        Dim Sortby As String = Me.GetLookupListSortOrder
        If Sortby = "" Then
            ' Even though this lookup filters by leave reason, the fallback sort is still by
            ' GroupID, the same as the other lookups.
            Sortby = "order by " & TableName & ".GroupID"
        End If

        SQLText = Me.LookupSQL(UseMasterDatabase)
        ' This has the same shape as the GroupID lookup, with LeaveReason as the filtered column,
        ' quoted as Guid text in the same way.
        SQLText = SQLText & " where " & TableName & ".LeaveReason = '{0}' and " & TableName & ".RecordDeleted=0 " & Sortby

        Using Command As New SqliteCommand(String.Format(SQLText, LeaveReason), LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = System.Data.CommandType.Text
                Using Reader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    While Reader.Read
                        Reply.ModelList.Add(ReadLookup(Reader))
                    End While
                End Using
            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using

        Return Reply
    End Function

    ' GroupMemberLookupByAdditionalInformationFormAsync populates and returns a ServerModelListReplyContext object populated with LKGroupMemberModel for 
    ' all records matching the indicated AdditionalInformationForm foreign key.
    Public Async Function GroupMemberLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupMemberModel))
        Dim Reply As New ServerModelListReplyContext(Of LKGroupMemberModel)
        Dim LocalTableCheck As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (LocalTableCheck.Success = False) Then
            Reply.Success = False
            Reply.ErrorContext = LocalTableCheck.ErrorContext
            Return Reply
        End If

        Dim TableName = "tblGroupMember"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SQLText As String = ""

        Dim Sortby As String = Me.GetLookupListSortOrder
        If Sortby = "" Then
            Sortby = "order by " & TableName & ".GroupID"
        End If

        SQLText = Me.LookupSQL(UseMasterDatabase)
        ' Only the column name differs from the other lookups, so the rows come back in the same
        ' sort order for the same settings.
        SQLText = SQLText & " where " & TableName & ".AdditionalInformationForm = '{0}' and " & TableName & ".RecordDeleted=0 " & Sortby

        Using Command As New SqliteCommand(String.Format(SQLText, AdditionalInformationForm), LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = System.Data.CommandType.Text
                Using Reader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    While Reader.Read
                        Reply.ModelList.Add(ReadLookup(Reader))
                    End While
                End Using
            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' The stored command text already has the Guid written into it, so the error shows
                ' the exact statement that failed.
                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using

        Return Reply
    End Function

    ' GroupMemberLookupByPupilIDAsync populates and returns a ServerModelListReplyContext object populated with LKGroupMemberModel for 
    ' all records matching the indicated PupilID foreign key.
    Public Async Function GroupMemberLookupByPupilIDAsync(PupilID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupMemberModel))
        Dim Reply As New ServerModelListReplyContext(Of LKGroupMemberModel)
        Dim LocalTableCheck As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (LocalTableCheck.Success = False) Then
            Reply.Success = False
            Reply.ErrorContext = LocalTableCheck.ErrorContext
            Return Reply
        End If

        Dim TableName = "tblGroupMember"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SQLText As String = ""

        Dim Sortby As String = Me.GetLookupListSortOrder
        If Sortby = "" Then
            Sortby = "order by " & TableName & ".GroupID"
        End If

        SQLText = Me.LookupSQL(UseMasterDatabase)
        ' This filters on PupilID with the same quoting, the deleted-row rule and the GroupID
        ' fallback sort used by the other three lookups.
        SQLText = SQLText & " where " & TableName & ".PupilID = '{0}' and " & TableName & ".RecordDeleted=0 " & Sortby

        Using Command As New SqliteCommand(String.Format(SQLText, PupilID), LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = System.Data.CommandType.Text
                Using Reader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    While Reader.Read
                        Reply.ModelList.Add(ReadLookup(Reader))
                    End While
                End Using
            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using

        ' As in the other lookups, a failed reply can still hold rows read before the error.
        Return Reply
    End Function

#End Region

End Class
