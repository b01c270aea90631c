' Deletes and looks up teacher rows in the local SQLite database, using tblTeacher or, when
' UseMasterDatabase is set, tblTeacherMaster. Each method first calls ValidateLocalTable and
' returns its failure without touching the database. Otherwise it builds a command on the shared
' LocalDatabase connection and runs it. Any exception is turned into an ErrorContext on the reply,
' with the command's description attached. Deletes either remove rows or set RecordDeleted to 1,
' and both lookups return only rows whose RecordDeleted is 0, each mapped through ReadLookup.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Partial Public Class TeacherProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' RecordInSync picks the operation: True removes the row, False keeps it but flags it deleted
    ''' so the lookups below no longer return it.
    ''' </summary>
    Public Async Function DeleteTeacherToSyncAsync(RecordInSync As Boolean, TeacherID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Validation runs before any table name or command is built, so a failed check returns its
        ' own reply and nothing is executed.
        Dim OperationResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If OperationResult.Success = False Then
            Return OperationResult.ToServerReplyContext
        End If
        Dim tableName As String = "tblTeacher"
        ' Appending gives "tblTeacherMaster", so both tables must share the same column names for
        ' the statements below.
        If UseMasterDatabase Then tableName += "Master"
        Dim returnValue As New ServerReplyContext
        Dim Cmd1 As SqliteCommand
        If RecordInSync Then
            'actually delete the record
            Cmd1 = New SqliteCommand("Delete from " & tableName & " where [TeacherID] = @TeacherID", LocalDatabase.LocalDatabaseConnection)
        Else
            'mark the record as deleted.
            Cmd1 = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [TeacherID] = @TeacherID", LocalDatabase.LocalDatabaseConnection)
        End If

        ' Disposing the command does not close LocalDatabaseConnection, which stays open for the
        ' other methods.
        Using Cmd1
            Cmd1.CommandType = CommandType.Text
            Try
                ' The Guid is bound as its string form, so the TeacherID column is matched as
                ' text.
                Cmd1.Parameters.AddWithValue("@TeacherID", TeacherID.ToString)
                ' The affected-row count is discarded, so an ID that matches no row still returns
                ' the reply unchanged.
                Await Cmd1.ExecuteNonQueryAsync
            Catch er As Exception
                returnValue.Success = False
                returnValue.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' The reply carries the command text and parameters for diagnosis, not just the
                ' exception.
                returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd1)
            End Try
        End Using


        Return returnValue
    End Function
    ''' <summary>
    ''' Same as DeleteTeacherToSyncAsync but for many IDs in one statement, with the IDs written
    ''' into the SQL instead of bound as parameters.
    ''' </summary>
    Public Async Function DeleteTeacherListToSyncAsync(RecordInSync As Boolean, syncTeacherIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim OperationResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If OperationResult.Success = False Then
            Return OperationResult.ToServerReplyContext
        End If
        Dim tableName As String = "tblTeacher"
        If UseMasterDatabase Then tableName += "Master"
        ' For two IDs the loop yields 'id1','id2': the comma is only added once the string is
        ' non-empty, so there is no leading comma.
        Dim TeacherIdList As String = ""
        For Each TID As Guid In syncTeacherIDGuids
            If TeacherIdList <> "" Then TeacherIdList &= ","
            TeacherIdList &= "'" & TID.ToString & "'"
        Next

        Dim returnValue As New ServerReplyContext
        Dim Cmd1 As SqliteCommand
        If RecordInSync Then
            'actually delete the record
            Cmd1 = New SqliteCommand("Delete from " & tableName & " where [TeacherID] In (" & TeacherIdList & ")", LocalDatabase.LocalDatabaseConnection)
        Else
            'mark the record as deleted.
            Cmd1 = New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [TeacherID] In (" & TeacherIdList & ")", LocalDatabase.LocalDatabaseConnection)
        End If

        Using Cmd1
            Cmd1.CommandType = CommandType.Text
            Try
                ' One statement covers the whole list, so a failure leaves the reply failed for
                ' every ID at once.
                Await Cmd1.ExecuteNonQueryAsync
            Catch er As Exception
                returnValue.Success = False
                returnValue.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                returnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd1)
            End Try
        End Using


        Return returnValue
    End Function


    ''' <summary>
    ''' Predicate is raw SQL placed into the where clause; an empty string returns every non-deleted
    ''' row.
    ''' </summary>
    Public Async Function TeacherLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKTeacherModel))
        Dim returnvalue As New ServerLKModelListReplyContext(Of LKTeacherModel)
        Dim OperationResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim tableName As String = "tblTeacher"
        If UseMasterDatabase Then tableName += "Master"
        If OperationResult.Success = True Then
            Dim selectCmd As String = ""
            ' A non-empty clause from GetLookupListSortOrder replaces the default ordering by
            ' DateStarted.
            Dim SortClause As String = GetLookupListSortOrder()
            If SortClause = "" Then
                SortClause = "order by " & tableName & ".DateStarted"
            End If
            ' LookupSQL supplies the select and from part; this method adds only the where and
            ' order clauses.
            selectCmd = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                selectCmd &= " where " & tableName & ".RecordDeleted = 0 " & SortClause
            Else
                ' The parentheses keep an OR inside Predicate from bypassing the filter: "A or B"
                ' becomes "(A or B) and tblTeacher.RecordDeleted = 0".
                selectCmd &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & SortClause
            End If

            Dim CMD1 As New Microsoft.Data.Sqlite.SqliteCommand(selectCmd, LocalDatabase.LocalDatabaseConnection)
            Using CMD1
                Try
                    CMD1.CommandType = CommandType.Text

                    Using dt As SqliteDataReader = Await CMD1.ExecuteReaderAsync
                        Do While dt.Read
                            returnvalue.ModelList.Add(ReadLookup(dt))
                        Loop
                    End Using
                Catch er As Exception
                    returnvalue.Success = False
                    returnvalue.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    returnvalue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD1)
                    ' Rows read before the exception stay in ModelList, so a failed reply can
                    ' still hold a partial list.
                    Return returnvalue
                End Try
            End Using
        Else
            returnvalue.Success = False
            ' The validation error is passed on as is, and no query is run.
            returnvalue.ErrorContext = OperationResult.ErrorContext

        End If
        Return returnvalue
    End Function
    ''' <summary>
    ''' Returns a single lookup model for ID, or leaves Model as constructed when no non-deleted row
    ''' matches.
    ''' </summary>
    Public Async Function TeacherLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKTeacherModel))
        Dim OperationResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If OperationResult.Success = False Then
            Return New ServerLKModelReplyContext(Of LKTeacherModel) With {.Success = False, .ErrorContext = OperationResult.ErrorContext}
        End If
        Dim tableName As String = "tblTeacher"
        If UseMasterDatabase Then tableName += "Master"

        Dim returnvalue As New ServerLKModelReplyContext(Of LKTeacherModel)
        ' The ID is formatted into the SQL as a quoted string, matching the text form used by the
        ' delete methods.
        Dim selectCmd As String = String.Format(LookupSQL(UseMasterDatabase) & " where TeacherID = '{0}' and " & tableName & ".RecordDeleted=0 ", ID.ToString)

        Dim CMD1 As New SqliteCommand(selectCmd, LocalDatabase.LocalDatabaseConnection)
        Using CMD1
            Try
                CMD1.CommandType = CommandType.Text

                Using dt As SqliteDataReader = Await CMD1.ExecuteReaderAsync
                    ' If more than one row matched, each overwrites Model, so the last one read is
                    ' returned.
                    Do While dt.Read
                        returnvalue.Model = ReadLookup(dt)
                    Loop
                End Using
            Catch ex As Exception
                returnvalue.Success = False
                returnvalue.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                returnvalue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CMD1)

            End Try
        End Using

        Return returnvalue
    End Function

End Class
