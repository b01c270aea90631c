' Runs lookup queries against the local SQLite invoice-line table, returning every non-deleted row
' whose chosen Guid column equals a supplied value. Each method takes the same path:
' ValidateLocalTable gates the call, UseMasterDatabase picks the table name, LookupSQL supplies
' the query text that precedes the appended where clause and sort order, and ReadLookup turns each
' reader row into one LKDLInvoiceLineModel. Exceptions raised while the query runs are not
' rethrown; they come back through the reply's Success flag and ErrorContext. All methods use the
' inherited LocalDatabase connection.
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Data
Imports System.Reflection
Imports Microsoft.Data.Sqlite

Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy



    ''' <summary>
    ''' Returns the lookup rows filtered on VATCode, from the master table when UseMasterDatabase is
    ''' True.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceLineModel))
        Dim ModelList As New ServerModelListReplyContext(Of LKDLInvoiceLineModel)
        ' Validation runs before any SQL is built, so a failed check returns an empty list
        ' carrying the validator's ErrorContext and never touches the database.
        Dim ModelValidationReply = ValidateLocalTable(UseMasterDatabase)
        If ModelValidationReply.Success = False Then
            ModelList.Success = False
            ModelList.ErrorContext = ModelValidationReply.ErrorContext
            Return ModelList
        End If 'Success = False

        Dim BaseTableName As String = "tblDLInvoiceLine"
        ' With True the name becomes "tblDLInvoiceLineMaster". The where clause and default sort
        ' qualify columns with this name, so it has to match the table that LookupSQL selects from
        ' for the same flag.
        If UseMasterDatabase = True Then BaseTableName &= "Master"

        Dim TempCollection As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        ' A non-empty value from GetLookupListSortOrder is appended unchanged, so it must carry
        ' its own "order by". Only an empty value falls back to ordering by TransID.
        If SortOrder = "" Then SortOrder = "order by " & BaseTableName & ".TransID"


        TempCollection = LookupSQL(UseMasterDatabase)
        ' {0} is a String.Format placeholder filled below. Rows whose RecordDeleted is not 0 are
        ' left out.
        TempCollection &= " where " & BaseTableName & ".VATCode = '{0}' and " & BaseTableName & ".RecordDeleted=0 " & SortOrder

        ' String.Format writes the Guid in its default hyphenated form, e.g.
        ' '0f8fad5b-d9cb-469f-a165-70867728950e', so the column is compared against that text. Any
        ' brace in the LookupSQL text or the sort order is also read as a format item.
        Using LocalSQLCommand As New SqliteCommand(String.Format(TempCollection, VATCode), LocalDatabase.LocalDatabaseConnection)
            Try
                LocalSQLCommand.CommandType = CommandType.Text
                Using LocalSQLDataReader As SqliteDataReader = Await LocalSQLCommand.ExecuteReaderAsync

                    ' The loop reads until the reader is exhausted. With no matching rows
                    ' ModelList stays empty and Success is not changed.
                    Do While LocalSQLDataReader.Read
                        ModelList.ModelList.Add(ReadLookup(LocalSQLDataReader))
                    Loop
                End Using
            Catch LocalException As Exception
                ModelList.Success = False
                ' Rows added before the exception stay in ModelList, so a failed reply can still
                ' hold a partial list.
                ModelList.ErrorContext = GetErrorContext(LocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' Attaches the command's details, via DocumentSQLiteCommand, to the error for
                ' diagnosis.
                ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalSQLCommand)
            End Try
        End Using 'LocalSQLCommand

        Return ModelList

    End Function

    ''' <summary>
    ''' Same steps as the VATCode lookup, but filters on LedgerCode.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByLedgerCodeAsync(ByVal LedgerCode As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceLineModel))
        Dim ModelList As New ServerModelListReplyContext(Of LKDLInvoiceLineModel)
        Dim ModelValidationReply = ValidateLocalTable(UseMasterDatabase)
        If ModelValidationReply.Success = False Then
            ModelList.Success = False
            ModelList.ErrorContext = ModelValidationReply.ErrorContext
            Return ModelList
        End If 'Success = False

        Dim BaseTableName As String = "tblDLInvoiceLine"
        If UseMasterDatabase = True Then BaseTableName &= "Master"

        Dim TempCollection As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & BaseTableName & ".TransID"


        TempCollection = LookupSQL(UseMasterDatabase)
        ' Only the filtered column differs from the other lookups. Deleted rows are excluded and
        ' the same sort fallback applies.
        TempCollection &= " where " & BaseTableName & ".LedgerCode = '{0}' and " & BaseTableName & ".RecordDeleted=0 " & SortOrder

        ' LedgerCode is inserted as text in its default Guid format.
        Using LocalSQLCommand As New SqliteCommand(String.Format(TempCollection, LedgerCode), LocalDatabase.LocalDatabaseConnection)
            Try
                LocalSQLCommand.CommandType = CommandType.Text
                Using LocalSQLDataReader As SqliteDataReader = Await LocalSQLCommand.ExecuteReaderAsync

                    Do While LocalSQLDataReader.Read
                        ModelList.ModelList.Add(ReadLookup(LocalSQLDataReader))
                    Loop
                End Using
            Catch LocalException As Exception
                ModelList.Success = False
                ModelList.ErrorContext = GetErrorContext(LocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalSQLCommand)
            End Try
        End Using 'LocalSQLCommand

        ' The reply is returned on success and on query failure alike, so callers must check
        ' Success.
        Return ModelList

    End Function

    ''' <summary>
    ''' Same steps as the VATCode lookup, but filters on Bursary1.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByBursary1Async(ByVal Bursary1 As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceLineModel))
        Dim ModelList As New ServerModelListReplyContext(Of LKDLInvoiceLineModel)
        Dim ModelValidationReply = ValidateLocalTable(UseMasterDatabase)
        If ModelValidationReply.Success = False Then
            ModelList.Success = False
            ModelList.ErrorContext = ModelValidationReply.ErrorContext
            Return ModelList
        End If 'Success = False

        Dim BaseTableName As String = "tblDLInvoiceLine"
        If UseMasterDatabase = True Then BaseTableName &= "Master"

        Dim TempCollection As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & BaseTableName & ".TransID"


        TempCollection = LookupSQL(UseMasterDatabase)
        ' Filters on Bursary1 and excludes deleted rows. The ordering comes from
        ' GetLookupListSortOrder or the TransID fallback.
        TempCollection &= " where " & BaseTableName & ".Bursary1 = '{0}' and " & BaseTableName & ".RecordDeleted=0 " & SortOrder

        Using LocalSQLCommand As New SqliteCommand(String.Format(TempCollection, Bursary1), LocalDatabase.LocalDatabaseConnection)
            Try
                LocalSQLCommand.CommandType = CommandType.Text
                Using LocalSQLDataReader As SqliteDataReader = Await LocalSQLCommand.ExecuteReaderAsync

                    Do While LocalSQLDataReader.Read
                        ' Each row is mapped by ReadLookup, so the columns produced by LookupSQL
                        ' must be the ones ReadLookup expects.
                        ModelList.ModelList.Add(ReadLookup(LocalSQLDataReader))
                    Loop
                End Using
            Catch LocalException As Exception
                ModelList.Success = False
                ModelList.ErrorContext = GetErrorContext(LocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalSQLCommand)
            End Try
        End Using 'LocalSQLCommand

        Return ModelList

    End Function

    ''' <summary>
    ''' Same steps as the VATCode lookup, but filters on Bursary2.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByBursary2Async(ByVal Bursary2 As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceLineModel))
        Dim ModelList As New ServerModelListReplyContext(Of LKDLInvoiceLineModel)
        Dim ModelValidationReply = ValidateLocalTable(UseMasterDatabase)
        If ModelValidationReply.Success = False Then
            ModelList.Success = False
            ModelList.ErrorContext = ModelValidationReply.ErrorContext
            Return ModelList
        End If 'Success = False

        Dim BaseTableName As String = "tblDLInvoiceLine"
        If UseMasterDatabase = True Then BaseTableName &= "Master"

        Dim TempCollection As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then SortOrder = "order by " & BaseTableName & ".TransID"


        TempCollection = LookupSQL(UseMasterDatabase)
        ' Filters on Bursary2 and excludes deleted rows. Ordering follows the same sort rule as
        ' the other lookups.
        TempCollection &= " where " & BaseTableName & ".Bursary2 = '{0}' and " & BaseTableName & ".RecordDeleted=0 " & SortOrder

        Using LocalSQLCommand As New SqliteCommand(String.Format(TempCollection, Bursary2), LocalDatabase.LocalDatabaseConnection)
            Try
                LocalSQLCommand.CommandType = CommandType.Text
                Using LocalSQLDataReader As SqliteDataReader = Await LocalSQLCommand.ExecuteReaderAsync

                    Do While LocalSQLDataReader.Read
                        ModelList.ModelList.Add(ReadLookup(LocalSQLDataReader))
                    Loop
                End Using
            Catch LocalException As Exception
                ModelList.Success = False
                ModelList.ErrorContext = GetErrorContext(LocalException, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' The command details are attached here too, so a failure shows the exact query
                ' that was formatted.
                ModelList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(LocalSQLCommand)
            End Try
        End Using 'LocalSQLCommand

        ' An empty list with Success unchanged means there were no matches, not a failure.
        Return ModelList

    End Function


End Class
