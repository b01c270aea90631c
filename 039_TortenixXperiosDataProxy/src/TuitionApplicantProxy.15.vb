' Removes tuition applicant rows from a local SQLite table, lists lookup rows from it, and fetches
' a per-teacher annual summary through GetModelListAsync. Every local method targets
' "tblTuitionApplicant", or "tblTuitionApplicantMaster" when UseMasterDatabase is set. The two
' delete methods either erase rows or set RecordDeleted = 1. The lookup query skips rows flagged
' that way. Failures are caught and reported on the returned reply context rather than thrown.
Imports Microsoft.Data.Sqlite
Imports System.Text.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' RecordInSync True removes the row physically, and False only sets RecordDeleted = 1, so the
    ''' row is kept but is filtered out by TuitionApplicantLookupAsync.
    ''' </summary>
    Public Async Function DeleteTuitionApplicantToSyncAsync(
              RecordInSync As Boolean,
              TuitionApplicant As Guid
              ) As Task(Of ServerReplyContext)

        Dim ReplyContext As New ServerReplyContext
        Dim TableName As String = "tblTuitionApplicant"

        ' The suffix turns "tblTuitionApplicant" into "tblTuitionApplicantMaster", and the other
        ' methods in this class build the same name the same way.
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        Using DB As New DatabaseConnection
            ' The argument True asks Microsoft.Data.Sqlite for a deferred transaction, so no lock
            ' is taken until the statement first touches the database.
            Using transaction As SqliteTransaction = DB.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd = New SqliteCommand("Delete from " & TableName & " where [TuitionApplicant] = @TuitionApplicant", DB.Connection, transaction)
                        Try
                            cmd.CommandType = CommandType.Text
                            ' The Guid is bound as its string form, so the match relies on the
                            ' column holding the same text format.
                            cmd.Parameters.AddWithValue("@TuitionApplicant", TuitionApplicant.ToString)
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TuitionApplicant] = @TuitionApplicant", DB.Connection, transaction)
                        Try
                            cmd.CommandType = CommandType.Text
                            cmd.Parameters.AddWithValue("@TuitionApplicant", TuitionApplicant.ToString)
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                ' Commit runs whether or not the command threw, because the catch blocks only
                ' record the error on ReplyContext.
                transaction.Commit()
            End Using
        End Using
        ' Success is set only in the catch blocks, so on success it keeps whatever value
        ' ServerReplyContext starts with.
        Return ReplyContext
    End Function

    Public Async Function DeleteTuitionApplicantListToSyncAsync(RecordInSync As Boolean, syncTuitionApplicantGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim ReplyContext As New ServerReplyContext
        Dim TableName As String = "tblTuitionApplicant"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If

        ' The ids are written as quoted literals straight into the SQL text. Two Guids give
        ' "'g1','g2'". An empty list leaves this string empty, so the statement ends in "In ()",
        ' which SQLite treats as matching no rows.
        Dim DeleteList As String = ""
        For Each Id In syncTuitionApplicantGuids
            If DeleteList <> "" Then
                DeleteList = DeleteList & ","
            End If
            DeleteList = DeleteList & "'" & Id.ToString & "'"
        Next

        Using DB As New DatabaseConnection
            Using transaction As SqliteTransaction = DB.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' Because the ids are inlined, this command takes no parameters, unlike the
                    ' single-row version.
                    Using cmd = New SqliteCommand("Delete from " & TableName & " where [TuitionApplicant] In (" & DeleteList & ")", DB.Connection, transaction)
                        Try
                            cmd.CommandType = CommandType.Text
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [TuitionApplicant] In (" & DeleteList & ")", DB.Connection, transaction)
                        Try
                            cmd.CommandType = CommandType.Text
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            ReplyContext.Success = False
                            ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                            ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If

                ' As in the single-row method, the commit also runs after a caught failure.
                transaction.Commit()
            End Using
        End Using
        Return ReplyContext
    End Function



    ''' <summary>
    ''' Nothing is read locally here. The Guids are formatted into a query string such as
    ''' "TeacherID=…&amp;AcademicYear=…" and sent to the
    ''' "TuitionApplicant/SelectAnnualSummaryByTeacher" route.
    ''' </summary>
    Public Async Function SelectAnnualSummaryByTeacherAsync(TeacherID As Guid, AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of TuitionApplicant_SelectAnnualSummaryByTeacherModel))

        Dim QueryString As String = String.Format("TeacherID={0}&AcademicYear={1}", TeacherID, AcademicYear)
        Return Await GetModelListAsync(Of TuitionApplicant_SelectAnnualSummaryByTeacherModel)("TuitionApplicant/SelectAnnualSummaryByTeacher", QueryString).ConfigureAwait(False)

    End Function



    ''' <summary>
    ''' Predicate is a raw SQL condition spliced into the where clause, and an empty value returns
    ''' every row not flagged by RecordDeleted.
    ''' </summary>
    Public Async Function TuitionApplicantLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))

        Dim ReplyContext As New ServerLKModelListReplyContext(Of LKTuitionApplicantModel)
        Dim ModelList As New List(Of LKTuitionApplicantModel)
        Dim TableName = "tblTuitionApplicant"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim SelectSQL As String = ""

        ' An empty sort order from GetLookupListSortOrder falls back to sorting by PupilID on the
        ' resolved table name.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".PupilID"
        End If

        ' The appended clauses qualify RecordDeleted and PupilID with TableName, so LookupSQL must
        ' select from that same table. With no predicate and the default sort, the text ends
        ' "where tblTuitionApplicant.RecordDeleted = 0 order by tblTuitionApplicant.PupilID".
        SelectSQL = LookupSQL()
        If Predicate = "" Then
            SelectSQL = SelectSQL & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
        Else
            ' The parentheses keep an "or" inside Predicate from escaping the deleted filter: "A
            ' or B" becomes "(A or B) and … RecordDeleted = 0".
            SelectSQL = SelectSQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
        End If

        Using DB As New DatabaseConnection
            Using cmd = New SqliteCommand(SelectSQL, DB.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using DR As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        Do While DR.Read()
                            ModelList.Add(ReadLookup(DR))
                        Loop
                    End Using
                    ' The list is attached only after the reader finishes, so a failure partway
                    ' through returns no ModelList at all.
                    ReplyContext.ModelList = ModelList
                    Return ReplyContext
                Catch ex As Exception
                    ' No transaction is used here because the query only reads.
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return ReplyContext
                End Try
            End Using
        End Using

    End Function

End Class
