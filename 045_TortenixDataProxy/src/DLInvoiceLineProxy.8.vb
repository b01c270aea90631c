' Looks up invoice-line rows by transaction, service type or source, and counts rows awaiting
' authorisation, all on the shared local SQLite connection. Each lookup first checks the local
' table, picks the normal or Master table, and appends its filter and sort order to the shared
' select from LookupSQL. It then maps every row through ReadLookup into the reply list. Errors are
' never thrown to the caller: they are stored in the reply context with the method name and the
' command text.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class DLInvoiceLineProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Returns every non-deleted line for one transaction; no match gives an empty ModelList with
    ''' Success untouched.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByTransIDAsync(ByVal TransID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceLineModel))


        Dim _ReplyContext As New ServerModelListReplyContext(Of LKDLInvoiceLineModel)()


        ' Validation runs before any SQL, so a missing or invalid table returns the validation
        ' error instead of a query failure.
        Dim TableValidationContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not TableValidationContext.Success Then
            _ReplyContext.Success = False
            _ReplyContext.ErrorContext = TableValidationContext.ErrorContext
            Return _ReplyContext
        End If

        Dim OT As String = "tblDLInvoiceLine"
        ' The suffixed name qualifies the filter and default sort columns, so with
        ' UseMasterDatabase True they read tblDLInvoiceLineMaster.TransID and so on.
        If UseMasterDatabase = True Then OT &= "Master"

        Dim SQL As String = ""
        Dim OrderBy As String = GetLookupListSortOrder()
        ' A blank configured sort order falls back to TransID. Any configured value is appended
        ' as-is after the filter, so it must be a complete order-by clause.
        If OrderBy = "" Then OrderBy = "order by " & OT & ".TransID"

        SQL = LookupSQL(UseMasterDatabase)
        SQL &= " where " & OT & ".TransID = @TransID and " & OT & ".RecordDeleted=0 " & OrderBy

        Using Cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                Cmd.CommandType = CommandType.Text
                ' The Guid is bound as its text form, so rows match only if TransID is stored in
                ' that same text form.
                Cmd.Parameters.AddWithValue("@TransID", TransID.ToString)

                Using dr As SqliteDataReader = Await Cmd.ExecuteReaderAsync
                    While dr.Read
                        ' Rows are added as they are read, so an exception partway through leaves
                        ' the rows read so far in ModelList alongside the error.
                        _ReplyContext.ModelList.Add(ReadLookup(dr))
                    End While
                End Using
            Catch ex As Exception
                _ReplyContext.Success = False
                ' The current method's signature is recorded so the error context shows which
                ' lookup failed.
                _ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ' The command's SQL and parameters are attached so the failing query can be
                ' reproduced from the error.
                _ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
            End Try
        End Using

        Return _ReplyContext


    End Function


    ''' <summary>
    ''' Uses the same flow as the TransID lookup, but filters on ServiceType while the default sort
    ''' stays TransID.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceLineModel))


        Dim _ReplyContext As New ServerModelListReplyContext(Of LKDLInvoiceLineModel)()


        Dim TableValidationContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not TableValidationContext.Success Then
            _ReplyContext.Success = False
            _ReplyContext.ErrorContext = TableValidationContext.ErrorContext
            Return _ReplyContext
        End If

        Dim OT As String = "tblDLInvoiceLine"
        If UseMasterDatabase = True Then OT &= "Master"

        Dim SQL As String = ""
        Dim OrderBy As String = GetLookupListSortOrder()
        If OrderBy = "" Then OrderBy = "order by " & OT & ".TransID"

        SQL = LookupSQL(UseMasterDatabase)
        SQL &= " where " & OT & ".ServiceType = @ServiceType and " & OT & ".RecordDeleted=0 " & OrderBy

        Using Cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                Cmd.CommandType = CommandType.Text
                Cmd.Parameters.AddWithValue("@ServiceType", ServiceType.ToString)

                Using dr As SqliteDataReader = Await Cmd.ExecuteReaderAsync
                    While dr.Read
                        _ReplyContext.ModelList.Add(ReadLookup(dr))
                    End While
                End Using
            Catch ex As Exception
                _ReplyContext.Success = False
                _ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                _ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
            End Try
        End Using

        Return _ReplyContext


    End Function


    ''' <summary>
    ''' Both SourceType and SourceID must match for a row to be returned.
    ''' </summary>
    Public Async Function DLInvoiceLineLookupBySourceTypeSourceIDAsync(ByVal SourceType As Byte,
ByVal SourceID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDLInvoiceLineModel))


        Dim _ReplyContext As New ServerModelListReplyContext(Of LKDLInvoiceLineModel)()


        Dim TableValidationContext As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not TableValidationContext.Success Then
            _ReplyContext.Success = False
            _ReplyContext.ErrorContext = TableValidationContext.ErrorContext
            Return _ReplyContext
        End If

        Dim OT As String = "tblDLInvoiceLine"
        If UseMasterDatabase = True Then OT &= "Master"

        Dim SQL As String = ""
        Dim OrderBy As String = GetLookupListSortOrder()
        If OrderBy = "" Then OrderBy = "order by " & OT & ".TransID"

        SQL = LookupSQL(UseMasterDatabase)
        ' Here the source columns are not prefixed with the table name, unlike the RecordDeleted
        ' and sort columns.
        SQL &= " where (SourceType = @SourceType" & " and SourceID = @SourceID) and " & OT & ".RecordDeleted=0 " & OrderBy

        Using Cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                Cmd.CommandType = CommandType.Text
                ' The byte is bound as its decimal text, so a SourceType of 3 is sent as "3".
                Cmd.Parameters.AddWithValue("@SourceType", SourceType.ToString)
                Cmd.Parameters.AddWithValue("@SourceID", SourceID.ToString)

                Using dr As SqliteDataReader = Await Cmd.ExecuteReaderAsync
                    While dr.Read
                        _ReplyContext.ModelList.Add(ReadLookup(dr))
                    End While
                End Using
            Catch ex As Exception
                _ReplyContext.Success = False
                _ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                _ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
            End Try
        End Using

        Return _ReplyContext


    End Function

    ''' <summary>
    ''' Counts lines with Status 'P'. Unlike the lookups, it skips table validation, always reads
    ''' the non-Master table and does not filter on RecordDeleted.
    ''' </summary>
    Public Async Function SelectAuthoriseTaskCountAsync() As Task(Of ServerObjectReplyContext(Of Integer))

        Dim _ReplyContext As New ServerObjectReplyContext(Of Integer)()

        Dim SQL As String = "" &
            "Select Count(*)	" &
            "from tblDLInvoiceLine 	" &
            "where tblDLInvoiceLine.Status='P' "

        Using Cmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                Cmd.CommandType = CommandType.Text

                ' COUNT returns a 64-bit value, and CInt narrows it to the Integer the reply
                ' expects.
                _ReplyContext.ReplyObject = CInt(Await Cmd.ExecuteScalarAsync)
            Catch ex As Exception
                _ReplyContext.Success = False
                _ReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                _ReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
            End Try
        End Using

        Return _ReplyContext

    End Function

End Class
