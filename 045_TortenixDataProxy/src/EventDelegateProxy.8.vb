' Looks up event delegate rows in the local SQLite database by one key column at a time and
' returns them as lookup models in a list reply. Every lookup follows the same path.
' ValidateLocalTable checks the chosen table, and the flag picks the normal or Master table.
' LookupSQL supplies the select text, and a where clause on the key plus RecordDeleted=0 and a
' sort order is appended. ReadLookup turns each row into an LKEventDelegateModel. Errors raised
' while running the query come back as Success = False with an ErrorContext rather than as
' exceptions.
Imports Tortenix.Core
Imports Tortenix.Models

Imports Microsoft.Data.Sqlite

Partial Public Class EventDelegateProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns the non-deleted delegate rows whose Booker matches the given Guid, from the Master
    ''' table when UseMasterDatabase is True. The other lookups in this class repeat this shape and
    ''' change only the key column and how the key reaches the SQL.
    ''' </summary>
    Public Async Function EventDelegateLookupByBookerAsync(ByVal Booker As Guid,
                                                                  Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateModel))

        Dim modelretval As New ServerModelListReplyContext(Of LKEventDelegateModel)
        ' Validation runs before any SQL is built. On failure the reply carries the validation
        ' error and no query is attempted.
        Dim result = ValidateLocalTable(UseMasterDatabase)
        If Not result.Success Then
            modelretval.Success = False
            modelretval.ErrorContext = result.ErrorContext
            Return modelretval
        End If

        Dim TableName As String = "tblEventDelegate"
        ' With UseMasterDatabase = True the name becomes tblEventDelegateMaster. Every column
        ' reference below is qualified with this name, so it must match the table that LookupSQL
        ' selects from.
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim SQL As String = ""
        Dim sOrderBy As String = GetLookupListSortOrder()
        ' A non-empty sort order is appended verbatim, so it must already contain "order by". The
        ' fallback for the Master table reads "order by tblEventDelegateMaster.EventID".
        If sOrderBy = "" Then sOrderBy = "order by " & TableName & ".EventID"

        SQL = LookupSQL(UseMasterDatabase)
        ' The appended text assumes LookupSQL ends where a where clause may follow. For the normal
        ' table it yields " where tblEventDelegate.Booker = '{0}' and
        ' tblEventDelegate.RecordDeleted=0 order by tblEventDelegate.EventID". Rows flagged as
        ' deleted are left out.
        SQL &= " where " & TableName & ".Booker = '{0}' and " & TableName & ".RecordDeleted=0 " & sOrderBy

        ' String.Format puts the Guid's default 36-character hyphenated text in place of {0},
        ' inside the quotes. The whole statement, including the LookupSQL and sort text, passes
        ' through Format, so any brace in that text is read as a format item.
        Using command = New SqliteCommand(String.Format(SQL, Booker),
                                          LocalDatabase.LocalDatabaseConnection)
            Try
                command.CommandType = Data.CommandType.Text

                ' The reader is awaited open, but rows are fetched with the synchronous Read.
                ' Leaving the Using block closes the reader before the list is returned.
                Using reader As SqliteDataReader = Await command.ExecuteReaderAsync()
                    'parse the data!
                    While reader.Read()
                        ' One model is added per row, in the query's sort order. If no row
                        ' matches, the reply holds an empty ModelList and this method sets no
                        ' error.
                        modelretval.ModelList.Add(ReadLookup(reader))
                    End While
                End Using

                ' Returning from inside both Using blocks disposes the command before the task
                ' completes.
                Return modelretval
            Catch ex As Exception
                ' Failures while executing or reading land here. Rows already added stay in
                ' ModelList, so callers should check Success before using the list.
                modelretval.Success = False
                modelretval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' The Catch sits inside the command's Using block, so the command is still alive
                ' and its SQL can be recorded with the error.
                modelretval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                Return modelretval
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Same flow as the booker lookup, matched on InvoiceTransID with the key written into the SQL
    ''' text.
    ''' </summary>
    Public Async Function EventDelegateLookupByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid,
                                                                          Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateModel))

        Dim modelretval As New ServerModelListReplyContext(Of LKEventDelegateModel)
        Dim result = ValidateLocalTable(UseMasterDatabase)
        If Not result.Success Then
            modelretval.Success = False
            modelretval.ErrorContext = result.ErrorContext
            Return modelretval
        End If

        Dim TableName As String = "tblEventDelegate"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim SQL As String = ""
        Dim sOrderBy As String = GetLookupListSortOrder()
        If sOrderBy = "" Then sOrderBy = "order by " & TableName & ".EventID"

        SQL = LookupSQL(UseMasterDatabase)
        ' Only the key column differs from the booker lookup. The Guid is still quoted and
        ' formatted into the statement.
        SQL &= " where " & TableName & ".InvoiceTransID = '{0}' and " & TableName & ".RecordDeleted=0 " & sOrderBy

        Using command = New SqliteCommand(String.Format(SQL, InvoiceTransID),
                                          LocalDatabase.LocalDatabaseConnection)
            Try
                command.CommandType = Data.CommandType.Text

                Using reader As SqliteDataReader = Await command.ExecuteReaderAsync()
                    'parse the data!
                    While reader.Read()
                        modelretval.ModelList.Add(ReadLookup(reader))
                    End While
                End Using

                Return modelretval
            Catch ex As Exception
                modelretval.Success = False
                modelretval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                modelretval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                Return modelretval
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Same flow as the booker lookup, matched on DepositInvoiceTransID.
    ''' </summary>
    Public Async Function EventDelegateLookupByDepositInvoiceTransIDAsync(ByVal DepositInvoiceTransID As Guid,
                                                                          Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateModel))

        Dim modelretval As New ServerModelListReplyContext(Of LKEventDelegateModel)
        Dim result = ValidateLocalTable(UseMasterDatabase)
        If Not result.Success Then
            modelretval.Success = False
            modelretval.ErrorContext = result.ErrorContext
            Return modelretval
        End If

        Dim TableName As String = "tblEventDelegate"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim SQL As String = ""
        Dim sOrderBy As String = GetLookupListSortOrder()
        If sOrderBy = "" Then sOrderBy = "order by " & TableName & ".EventID"

        SQL = LookupSQL(UseMasterDatabase)
        ' Deleted rows are excluded here as in the other lookups, so a deposit invoice with only
        ' deleted delegates returns an empty list.
        SQL &= " where " & TableName & ".DepositInvoiceTransID = '{0}' and " & TableName & ".RecordDeleted=0 " & sOrderBy

        Using command = New SqliteCommand(String.Format(SQL, DepositInvoiceTransID),
                                          LocalDatabase.LocalDatabaseConnection)
            Try
                command.CommandType = Data.CommandType.Text

                Using reader As SqliteDataReader = Await command.ExecuteReaderAsync()
                    'parse the data!
                    While reader.Read()
                        modelretval.ModelList.Add(ReadLookup(reader))
                    End While
                End Using

                Return modelretval
            Catch ex As Exception
                modelretval.Success = False
                modelretval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                modelretval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                Return modelretval
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Same flow as the booker lookup, matched on the Debtor column.
    ''' </summary>
    Public Async Function EventDelegateLookupByDebtorAsync(ByVal Debtor As Guid,
                                                                  Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateModel))

        Dim modelretval As New ServerModelListReplyContext(Of LKEventDelegateModel)
        Dim result = ValidateLocalTable(UseMasterDatabase)
        If Not result.Success Then
            modelretval.Success = False
            modelretval.ErrorContext = result.ErrorContext
            Return modelretval
        End If

        Dim TableName As String = "tblEventDelegate"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim SQL As String = ""
        Dim sOrderBy As String = GetLookupListSortOrder()
        If sOrderBy = "" Then sOrderBy = "order by " & TableName & ".EventID"

        SQL = LookupSQL(UseMasterDatabase)
        ' Debtor is quoted and substituted by String.Format, like the other text-built lookups.
        SQL &= " where " & TableName & ".Debtor = '{0}' and " & TableName & ".RecordDeleted=0 " & sOrderBy

        Using command = New SqliteCommand(String.Format(SQL, Debtor),
                                          LocalDatabase.LocalDatabaseConnection)
            Try
                command.CommandType = Data.CommandType.Text

                Using reader As SqliteDataReader = Await command.ExecuteReaderAsync()
                    'parse the data!
                    While reader.Read()
                        modelretval.ModelList.Add(ReadLookup(reader))
                    End While
                End Using

                Return modelretval
            Catch ex As Exception
                modelretval.Success = False
                modelretval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                modelretval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                Return modelretval
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Same as the booker lookup, but matched on EventID; the key is passed as a parameter.
    ''' </summary>
    Public Async Function EventDelegateLookupByEventIDAsync(ByVal EventID As Guid,
                                                                  Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateModel))

        Dim modelretval As New ServerModelListReplyContext(Of LKEventDelegateModel)
        Dim result = ValidateLocalTable(UseMasterDatabase)
        If Not result.Success Then
            modelretval.Success = False
            modelretval.ErrorContext = result.ErrorContext
            Return modelretval
        End If

        Dim TableName As String = "tblEventDelegate"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim SQL As String = ""
        Dim sOrderBy As String = GetLookupListSortOrder()
        ' Every row returned here shares the same EventID. The fallback order therefore sets no
        ' order among them, and their sequence is left to SQLite.
        If sOrderBy = "" Then sOrderBy = "order by " & TableName & ".EventID"

        SQL = LookupSQL(UseMasterDatabase)
        ' @EventID is a named parameter, so the sort and select text no longer pass through
        ' String.Format here.
        SQL &= " where " & TableName & ".EventID = @EventID and " & TableName & ".RecordDeleted=0 " & sOrderBy

        Using command = New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                ' The Guid is bound as its ToString text. This is the same form the text-built
                ' lookups quote, so it matches stored values the same way. Adding it inside the
                ' Try means a binding failure is also reported in the ErrorContext.
                command.Parameters.AddWithValue("@EventID", EventID.ToString)
                command.CommandType = Data.CommandType.Text

                Using reader As SqliteDataReader = Await command.ExecuteReaderAsync()
                    'parse the data!
                    While reader.Read()
                        modelretval.ModelList.Add(ReadLookup(reader))
                    End While
                End Using

                Return modelretval
            Catch ex As Exception
                modelretval.Success = False
                ' GetCurrentMethod inside an Async Function may name the compiler-generated state
                ' machine rather than this method, and that name is what the error context
                ' records.
                modelretval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                modelretval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                Return modelretval
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Same as the booker lookup, but matched on PupilID; the key is passed as a parameter.
    ''' </summary>
    Public Async Function EventDelegateLookupByPupilIDAsync(ByVal PupilID As Guid,
                                                                  Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateModel))

        Dim modelretval As New ServerModelListReplyContext(Of LKEventDelegateModel)
        Dim result = ValidateLocalTable(UseMasterDatabase)
        If Not result.Success Then
            modelretval.Success = False
            modelretval.ErrorContext = result.ErrorContext
            Return modelretval
        End If

        Dim TableName As String = "tblEventDelegate"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim SQL As String = ""
        Dim sOrderBy As String = GetLookupListSortOrder()
        If sOrderBy = "" Then sOrderBy = "order by " & TableName & ".EventID"

        SQL = LookupSQL(UseMasterDatabase)
        ' Matches on PupilID using a @PupilID parameter, with the same table qualification and
        ' deleted-row filter as the other lookups.
        SQL &= " where " & TableName & ".PupilID = @PupilID and " & TableName & ".RecordDeleted=0 " & sOrderBy

        Using command = New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                ' The value is bound as Guid text before execution. If the parameter name did not
                ' match the placeholder in the SQL, the reader call would fail and be caught
                ' below.
                command.Parameters.AddWithValue("@PupilID", PupilID.ToString)
                command.CommandType = Data.CommandType.Text

                Using reader As SqliteDataReader = Await command.ExecuteReaderAsync()
                    'parse the data!
                    While reader.Read()
                        modelretval.ModelList.Add(ReadLookup(reader))
                    End While
                End Using

                Return modelretval
            Catch ex As Exception
                ' The failure path mirrors the other lookups, so callers can treat every method in
                ' this class alike when checking Success.
                modelretval.Success = False
                modelretval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                modelretval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                Return modelretval
            End Try
        End Using
    End Function

End Class
