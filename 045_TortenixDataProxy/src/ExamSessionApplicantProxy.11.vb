' Three async lookups return exam session applicant lookup rows whose single Guid column
' (AdditionalInformationForm, InvoiceTransID or Debtor) equals the given value, read from the
' local SQLite table or its Master copy. Each first checks the table with ValidateLocalTable, then
' appends a where clause and sort order to the select text from LookupSQL. Each matching row is
' mapped by ReadLookup into the reply's ModelList. Failures are reported through Success and
' ErrorContext rather than thrown, so callers must check Success before using the list.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy


    Public Async Function ExamSessionApplicantLookupByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionApplicantModel))

        ' This reply object is returned on every path, including validation and query failures.
        Dim LocalContext As New ServerModelListReplyContext(Of LKExamSessionApplicantModel)
        ' If validation fails, its ErrorContext is passed through as is and no command is built or
        ' run.
        Dim ValidateTableContext As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If Not ValidateTableContext.Success Then
            LocalContext.Success = False
            LocalContext.ErrorContext = ValidateTableContext.ErrorContext
            Return LocalContext
        End If


        ' Column references in the where and order by clauses are qualified with this name, so
        ' with UseMasterDatabase set they read tblExamSessionApplicantMaster.Debtor and so on.
        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim SQL As String = ""
        Dim sort As String = Me.GetLookupListSortOrder
        ' A non-empty sort order from GetLookupListSortOrder is appended verbatim, so it has to
        ' carry its own "order by"; an empty one falls back to ordering by ExamSession.
        If sort = "" Then
            sort = "order by " & TableName & ".ExamSession"
        End If

        SQL = Me.LookupSQL(UseMasterDatabase)
        ' Only rows with RecordDeleted=0 are returned, and the {0} placeholder is filled by
        ' String.Format on the next line.
        SQL = SQL & " where " & TableName & ".AdditionalInformationForm = '{0}' and " & TableName & ".RecordDeleted=0 " & sort

        ' A Guid formats in its default hyphenated form, for example
        ' 00000000-0000-0000-0000-000000000000 between the quotes, and the connection is owned by
        ' LocalDatabase, so only the command is disposed here.
        Dim Com As New SqliteCommand(String.Format(SQL, AdditionalInformationForm), LocalDatabase.LocalDatabaseConnection)
        Using Com
            Try
                Com.CommandType = CommandType.Text
                Using reader As SqliteDataReader = Await Com.ExecuteReaderAsync

                    ' With no matching rows the loop never runs, leaving ModelList empty while
                    ' Success keeps its default.
                    While reader.Read()
                        LocalContext.ModelList.Add(ReadLookup(reader))
                    End While
                End Using
            Catch ex As Exception
                ' Rows read before the exception stay in ModelList, so a failed reply can still
                ' carry a partial list.
                LocalContext.Success = False
                LocalContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' This runs inside the Using block, so the command text is captured before the
                ' command is disposed.
                LocalContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Com)
            End Try
        End Using


        Return LocalContext
    End Function

    ''' <summary>
    ''' Same flow as the AdditionalInformationForm lookup; only the filtered column differs.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionApplicantModel))

        Dim LocalContext As New ServerModelListReplyContext(Of LKExamSessionApplicantModel)
        Dim ValidateTableContext As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If Not ValidateTableContext.Success Then
            LocalContext.Success = False
            LocalContext.ErrorContext = ValidateTableContext.ErrorContext
            Return LocalContext
        End If


        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim SQL As String = ""
        Dim sort As String = Me.GetLookupListSortOrder
        If sort = "" Then
            sort = "order by " & TableName & ".ExamSession"
        End If

        SQL = Me.LookupSQL(UseMasterDatabase)
        ' Filters on InvoiceTransID, excluding deleted rows and keeping the same default
        ' ExamSession order.
        SQL = SQL & " where " & TableName & ".InvoiceTransID = '{0}' and " & TableName & ".RecordDeleted=0 " & sort

        Dim Com As New SqliteCommand(String.Format(SQL, InvoiceTransID), LocalDatabase.LocalDatabaseConnection)
        Using Com
            Try
                Com.CommandType = CommandType.Text
                Using reader As SqliteDataReader = Await Com.ExecuteReaderAsync

                    While reader.Read()
                        LocalContext.ModelList.Add(ReadLookup(reader))
                    End While
                End Using
            Catch ex As Exception
                LocalContext.Success = False
                LocalContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                LocalContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Com)
            End Try
        End Using


        Return LocalContext
    End Function

    ''' <summary>
    ''' Same flow again, selecting applicant rows by their Debtor Guid.
    ''' </summary>
    Public Async Function ExamSessionApplicantLookupByDebtorAsync(ByVal Debtor As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKExamSessionApplicantModel))

        Dim LocalContext As New ServerModelListReplyContext(Of LKExamSessionApplicantModel)
        Dim ValidateTableContext As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If Not ValidateTableContext.Success Then
            LocalContext.Success = False
            LocalContext.ErrorContext = ValidateTableContext.ErrorContext
            Return LocalContext
        End If


        Dim TableName As String = "tblExamSessionApplicant"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Dim SQL As String = ""
        Dim sort As String = Me.GetLookupListSortOrder
        If sort = "" Then
            sort = "order by " & TableName & ".ExamSession"
        End If

        SQL = Me.LookupSQL(UseMasterDatabase)
        ' Filters on Debtor, excluding deleted rows, with the shared sort handling.
        SQL = SQL & " where " & TableName & ".Debtor = '{0}' and " & TableName & ".RecordDeleted=0 " & sort

        Dim Com As New SqliteCommand(String.Format(SQL, Debtor), LocalDatabase.LocalDatabaseConnection)
        Using Com
            Try
                Com.CommandType = CommandType.Text
                Using reader As SqliteDataReader = Await Com.ExecuteReaderAsync

                    While reader.Read()
                        LocalContext.ModelList.Add(ReadLookup(reader))
                    End While
                End Using
            Catch ex As Exception
                LocalContext.Success = False
                LocalContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                LocalContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Com)
            End Try
        End Using


        ' The caller receives either the full list or Success set to False with an ErrorContext
        ' describing the command.
        Return LocalContext
    End Function


End Class
