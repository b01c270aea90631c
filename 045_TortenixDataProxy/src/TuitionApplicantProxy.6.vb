' Removes and looks up TuitionApplicant rows in a local SQLite database over the shared
' LocalDatabaseConnection, using tblTuitionApplicant or, when UseMasterDatabase is set,
' tblTuitionApplicantMaster. Each method first calls ValidateLocalTable, and if that fails it
' returns the failure as its reply without touching the table. The delete methods either remove
' rows when RecordInSync is true or only set RecordDeleted to 1, and the lookup methods read only
' rows whose RecordDeleted is 0, so a flagged row vanishes from lookups while staying in the
' table. Exceptions raised while a command runs are caught and returned in the reply's
' ErrorContext together with a description of the command.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

#Region "Async Delete To Sync"

    ''' <summary>
    ''' Deletes or flags one applicant row by its Guid, which is bound as a string parameter; the
    ''' reply is returned as constructed unless the command throws.
    ''' </summary>
    Public Async Function DeleteTuitionApplicantToSyncAsync(RecordInSync As Boolean, TuitionApplicant As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim TableValidate = ValidateLocalTable(UseMasterDatabase)
        If TableValidate.Success = False Then Return TableValidate.ToServerReplyContext

        Dim TableName As String = "tblTuitionApplicant"
        ' For example, with UseMasterDatabase true the name becomes tblTuitionApplicantMaster;
        ' every method here repeats this suffix rule so each one works on the matching table.
        If UseMasterDatabase Then TableName &= "Master"

        Dim Ret As New ServerReplyContext
        ' A record already in sync is removed outright; otherwise it is kept with RecordDeleted =
        ' 1, which the lookups below filter out.
        If RecordInSync Then
            Using command As New Microsoft.Data.Sqlite.SqliteCommand($"Delete from {TableName} where [TuitionApplicant] = @TuitionApplicant", LocalDatabaseConnection)
                command.CommandType = CommandType.Text
                Try
                    command.Parameters.AddWithValue("@TuitionApplicant", TuitionApplicant.ToString)
                    Await command.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Ret.Success = False
                    ' The failing method's name and the command text are attached so the caller
                    ' can tell which statement failed.
                    Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                End Try
            End Using
        Else
            Using command As New Microsoft.Data.Sqlite.SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [TuitionApplicant] = @TuitionApplicant", LocalDatabaseConnection)
                command.CommandType = CommandType.Text
                Try
                    command.Parameters.AddWithValue("@TuitionApplicant", TuitionApplicant.ToString)
                    Await command.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Ret.Success = False
                    Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                End Try
            End Using
        End If
        Return Ret
    End Function


    ''' <summary>
    ''' Makes the same choice between delete and flag as the single-record method, but for every
    ''' Guid in the list with one statement.
    ''' </summary>
    Public Async Function DeleteTuitionApplicantListToSyncAsync(RecordInSync As Boolean, syncTuitionApplicantGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim TableValidate = ValidateLocalTable(UseMasterDatabase)
        If TableValidate.Success = False Then Return TableValidate.ToServerReplyContext

        Dim TableName As String = "tblTuitionApplicant"
        If UseMasterDatabase Then TableName &= "Master"

        ' Builds a comma-separated list of quoted Guid strings: for two Guids a and b it becomes
        ' 'a','b', giving In ('a','b'). The values go into the SQL text itself, so no parameters
        ' are added to these commands.
        Dim List As String = ""
        For Each Item In syncTuitionApplicantGuids
            If List <> "" Then List &= ","
            List &= "'" & Item.ToString & "'"
        Next

        Dim Ret As New ServerReplyContext
        If RecordInSync Then
            Using command As New Microsoft.Data.Sqlite.SqliteCommand($"Delete from {TableName} where [TuitionApplicant] In ({List})", LocalDatabaseConnection)
                command.CommandType = CommandType.Text
                Try
                    Await command.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Ret.Success = False
                    Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                End Try
            End Using
        Else
            Using command As New Microsoft.Data.Sqlite.SqliteCommand($"Update {TableName} Set RecordDeleted = 1 where [TuitionApplicant] In ({List})", LocalDatabaseConnection)
                command.CommandType = CommandType.Text
                Try
                    Await command.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Ret.Success = False
                    Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                End Try
            End Using
        End If
        Return Ret
    End Function

#End Region

#Region "Lookups"

    ''' <summary>
    ''' Returns the non-deleted applicants as lookup models. When a Predicate is given, it is
    ''' wrapped in parentheses and ANDed with the RecordDeleted test, so an OR inside it still
    ''' combines with that test.
    ''' </summary>
    Public Async Function TuitionApplicantLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))
        Dim Ret As New ServerLKModelListReplyContext(Of LKTuitionApplicantModel)
        Dim TableValidate = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblTuitionApplicant"
        If UseMasterDatabase Then TableName &= "Master"

        If TableValidate.Success Then
            Dim strSQL As String = ""
            ' The sort clause from GetLookupListSortOrder is used when it is non-empty; otherwise
            ' rows are ordered by PupilID.
            Dim Order As String = GetLookupListSortOrder()
            If Order = "" Then Order = "order by " & TableName & ".PupilID"
            ' LookupSQL supplies the select part, and the where and order clauses are appended
            ' directly after it.
            strSQL = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                strSQL &= " where " & TableName & ".RecordDeleted = 0 " & Order
            Else
                strSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & Order
            End If

            Using command As New Microsoft.Data.Sqlite.SqliteCommand(strSQL, LocalDatabaseConnection)
                Try
                    command.CommandType = CommandType.Text
                    Using rdr = Await command.ExecuteReaderAsync
                        Do While rdr.Read
                            ' Each row is mapped by ReadLookup and appended in query order.
                            Ret.ModelList.Add(ReadLookup(rdr))
                        Loop
                    End Using
                    ' Both the success and the failure paths return inside the Using, so the final
                    ' return is reached only when table validation failed.
                    Return Ret
                Catch ex As Exception
                    Ret.Success = False
                    Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                    Return Ret
                End Try
            End Using
        Else
            Ret.Success = False
            Ret.ErrorContext = TableValidate.ErrorContext
        End If
        Return Ret
    End Function

    ''' <summary>
    ''' Fetches one non-deleted applicant by ID, with the Guid text formatted into the query; if
    ''' several rows match, the last one read is kept.
    ''' </summary>
    Public Async Function TuitionApplicantLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKTuitionApplicantModel))
        Dim TableValidate = ValidateLocalTable(UseMasterDatabase)
        If TableValidate.Success = False Then Return New ServerLKModelReplyContext(Of LKTuitionApplicantModel) With {.Success = False, .ErrorContext = TableValidate.ErrorContext}

        Dim TableName As String = "tblTuitionApplicant"
        If UseMasterDatabase Then TableName &= "Master"

        Dim Ret As New ServerLKModelReplyContext(Of LKTuitionApplicantModel)
        Using command As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where TuitionApplicant = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabaseConnection)
            Try
                command.CommandType = CommandType.Text
                Using rdr = Await command.ExecuteReaderAsync
                    Do While rdr.Read
                        ' When no row matches, Model stays as the reply was constructed and no
                        ' error is set.
                        Ret.Model = ReadLookup(rdr)
                    Loop
                End Using
                Return Ret
            Catch ex As Exception
                Ret.Success = False
                Ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                Ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                Return Ret
            End Try
        End Using
    End Function

#End Region

End Class
