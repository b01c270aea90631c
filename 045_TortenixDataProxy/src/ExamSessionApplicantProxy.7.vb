' Deletes and looks up exam session applicant rows in the local SQLite store, using either the
' plain table or its "Master" copy according to UseMasterDatabase. Each method first checks
' ValidateLocalTable and, on failure, hands back its error without running any query. It then
' builds the table name and runs one command on LocalDatabaseConnection. Deletes either remove
' rows outright or only set RecordDeleted to 1, and lookups skip flagged rows and turn each row
' into a lookup model through LookupSQL and ReadLookup. Errors from running a command are caught
' and recorded on the returned reply context instead of being rethrown.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Transactions
Imports System.Dynamic

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    '''  Method DeleteExamSessionApplicantToSyncAsync
    ''' </summary>
    Public Async Function DeleteExamSessionApplicantToSyncAsync(ByVal RecordInSync As Boolean, ByVal ExamSessionApplicant As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lvTableNamelocal As String
        Dim lvReplyContext As ServerReplyContext
        Dim lvCommand As SqliteCommand
        Dim ex As Exception
        Dim lvValidateReplyContext As ServerObjectReplyContext(Of Boolean)

        ' Validation runs before anything else, so a failed check returns its converted reply and
        ' no command is ever created.
        lvValidateReplyContext = ValidateLocalTable(UseMasterDatabase)
        If Not lvValidateReplyContext.Success Then
            Return lvValidateReplyContext.ToServerReplyContext
        End If

        ' For example, UseMasterDatabase = True gives "tblExamSessionApplicantMaster".
        lvTableNamelocal = "tblExamSessionApplicant"
        If UseMasterDatabase Then
            lvTableNamelocal = lvTableNamelocal + "Master"
        End If

        ' Only the Catch below sets Success to False, so on success the context is returned as
        ' constructed.
        lvReplyContext = New ServerReplyContext
        'Change the Local Client db
        If RecordInSync Then
            ' When RecordInSync is True the row is physically removed. Otherwise it stays in the
            ' table with RecordDeleted = 1, which the lookup methods here filter out.
            lvCommand = New SqliteCommand(
                   "Delete from " + lvTableNamelocal +
                   " where [ExamSessionApplicant] = @ExamSessionApplicant",
                   LocalDatabaseConnection)
        Else
            lvCommand = New SqliteCommand(
                "Update " + lvTableNamelocal + " Set RecordDeleted = 1" +
                " where [ExamSessionApplicant] = @ExamSessionApplicant",
                LocalDatabaseConnection)
        End If


        Try
            lvCommand.CommandType = CommandType.Text
            ' The Guid is bound as its string form, so the column is matched as text rather than
            ' as a binary value.
            lvCommand.Parameters.AddWithValue("@ExamSessionApplicant", ExamSessionApplicant.ToString)
            Await lvCommand.ExecuteNonQueryAsync()
        Catch ex
            lvReplyContext.Success = False
            lvReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
            ' The failing command, as rendered by DocumentSQLiteCommand, is attached so the error
            ' shows the SQL that was run.
            lvReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lvCommand)
        Finally
            ' Disposed in Finally so the command is released on both the success and the error
            ' path.
            lvCommand.Dispose()
        End Try

        Return lvReplyContext

    End Function

    ''' <summary>
    ''' Multi-id form of the single delete, applying the same in-sync choice to every id in one
    ''' statement.
    ''' </summary>
    Public Async Function DeleteExamSessionApplicantListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamSessionApplicantGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim lvTableNamelocal As String
        Dim lvReplyContext As ServerReplyContext
        Dim lvCommand As SqliteCommand
        Dim ex As Exception
        Dim lvValidateReplyContext As ServerObjectReplyContext(Of Boolean)
        Dim lvGuidString As String
        Dim lvID As Guid

        lvValidateReplyContext = ValidateLocalTable(UseMasterDatabase)
        If Not lvValidateReplyContext.Success Then
            Return lvValidateReplyContext.ToServerReplyContext
        End If

        lvTableNamelocal = "tblExamSessionApplicant"
        If UseMasterDatabase Then
            lvTableNamelocal = lvTableNamelocal + "Master"
        End If
        ' The ids are inlined as quoted literals rather than parameters. For example, ids a and b
        ' produce "'a','b'", giving "In ('a','b')" in the command below.
        lvGuidString = ""
        For Each lvID In syncExamSessionApplicantGuids
            If lvGuidString <> "" Then lvGuidString = lvGuidString + ","
            lvGuidString = lvGuidString + "'" + lvID.ToString + "'"
        Next

        lvReplyContext = New ServerReplyContext
        'Change the Local Client db
        If RecordInSync Then
            lvCommand = New SqliteCommand(
                   "Delete from " + lvTableNamelocal +
                   " where [ExamSessionApplicant] In (" + lvGuidString + ")",
                   LocalDatabaseConnection)
        Else
            lvCommand = New SqliteCommand(
                "Update " + lvTableNamelocal + " Set RecordDeleted = 1" +
                " where [ExamSessionApplicant] In (" + lvGuidString + ")",
                LocalDatabaseConnection)
        End If

        Try
            lvCommand.CommandType = CommandType.Text
            ' No parameters are added because the id list is already part of the command text.
            Await lvCommand.ExecuteNonQueryAsync()
        Catch ex
            lvReplyContext.Success = False
            lvReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
            lvReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lvCommand)
        Finally
            lvCommand.Dispose()
        End Try

        Return lvReplyContext

    End Function

    ''' <summary>
    '''  Method ExamSessionApplicantLookupAsync
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionApplicantModel))
        Dim lvReplyContext As New ServerLKModelListReplyContext(Of LKExamSessionApplicantModel)
        Dim lvValidateReplyContext As ServerObjectReplyContext(Of Boolean)
        Dim lvTableNamelocal As String
        Dim lvSqlText As String
        Dim lvSortOrder As String

        ' Unlike the delete methods, the validation result is only checked after the table name is
        ' built.
        lvValidateReplyContext = ValidateLocalTable(UseMasterDatabase)
        lvTableNamelocal = "tblExamSessionApplicant"
        If UseMasterDatabase Then
            lvTableNamelocal = lvTableNamelocal + "Master"
        End If
        If lvValidateReplyContext.Success Then


            lvSqlText = ""
            ' The caller-independent sort order from GetLookupListSortOrder wins. When it is
            ' empty, rows are ordered by this table's ExamSession column.
            lvSortOrder = GetLookupListSortOrder()
            If lvSortOrder = "" Then
                lvSortOrder = "order by " + lvTableNamelocal + ".ExamSession"
            End If

            lvSqlText = LookupSQL(UseMasterDatabase)
            ' A supplied predicate is wrapped in parentheses so any OR inside it cannot bypass the
            ' deleted-row filter. For example, "A=1 or B=2" becomes "where (A=1 or B=2) and
            ' tblExamSessionApplicant.RecordDeleted = 0 order by ...".
            If Predicate = "" Then
                lvSqlText = lvSqlText + " where " + lvTableNamelocal + ".RecordDeleted = 0 " + lvSortOrder
            Else
                lvSqlText = lvSqlText + " where (" + Predicate + ") and " + lvTableNamelocal + ".RecordDeleted = 0 " + lvSortOrder
            End If

            Using lvCommand As New SqliteCommand(lvSqlText, LocalDatabaseConnection)

                Try
                    lvCommand.CommandType = CommandType.Text

                    Using lvDataReader = Await lvCommand.ExecuteReaderAsync

                        ' Rows are appended in the order the query returns them, so the list
                        ' follows the sort order chosen above.
                        While lvDataReader.Read
                            lvReplyContext.ModelList.Add(ReadLookup(lvDataReader))
                        End While

                    End Using


                Catch ex As Exception
                    lvReplyContext.Success = False
                    lvReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                    lvReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lvCommand)
                    ' Rows read before the exception stay in ModelList, so a failed reply may
                    ' still carry a partial list.
                    Return lvReplyContext
                End Try

            End Using
        Else
            ' On validation failure no query runs, and the validator's ErrorContext is passed
            ' through unchanged.
            lvReplyContext.Success = False
            lvReplyContext.ErrorContext = lvValidateReplyContext.ErrorContext
        End If

        Return lvReplyContext
    End Function

    Public Async Function ExamSessionApplicantLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKExamSessionApplicantModel))
        Dim lvValidateReplyContext As ServerObjectReplyContext(Of Boolean)
        Dim lvTableNamelocal As String

        lvValidateReplyContext = ValidateLocalTable(UseMasterDatabase)
        If Not lvValidateReplyContext.Success Then
            Return New ServerLKModelReplyContext(Of LKExamSessionApplicantModel) With {.Success = False, .ErrorContext = lvValidateReplyContext.ErrorContext}
        End If

        lvTableNamelocal = "tblExamSessionApplicant"
        If UseMasterDatabase Then
            lvTableNamelocal = lvTableNamelocal + "Master"
        End If

        Dim lvReplyContext As New ServerLKModelReplyContext(Of LKExamSessionApplicantModel)
        Dim lvSQLText As String

        ' The ID is embedded as a quoted string literal, and the ExamSessionApplicant column in
        ' the filter is left unqualified by table name.
        lvSQLText = String.Format(LookupSQL(UseMasterDatabase) & " where ExamSessionApplicant = '{0}' and " + lvTableNamelocal + ".RecordDeleted=0 ", ID.ToString)

        Using lvCommand As New SqliteCommand(lvSQLText, LocalDatabaseConnection)

            Try
                lvCommand.CommandType = CommandType.Text

                Using lvDataReader = Await lvCommand.ExecuteReaderAsync

                    ' Each row overwrites Model, so with several matches the last one read is
                    ' kept. With no match, Model keeps whatever value the reply context was
                    ' constructed with.
                    While lvDataReader.Read
                        lvReplyContext.Model = ReadLookup(lvDataReader)
                    End While

                End Using

            Catch ex As Exception
                lvReplyContext.Success = False
                lvReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
                lvReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lvCommand)
                Return lvReplyContext
            End Try

        End Using

        ' Success is left as constructed here. A missing row is not reported as an error, so
        ' callers must inspect Model themselves.
        Return lvReplyContext
    End Function

End Class
