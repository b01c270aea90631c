' Provides asynchronous debtor lookups against the local SQLite database, each returning the
' non-deleted rows that match one or two fields as LKDebtorModel items in a
' ServerModelListReplyContext. Every method follows the same sequence: ValidateLocalTable, then
' choosing tblDebtor or tblDebtorMaster, then a sort clause, then the WHERE text appended to
' LookupSQL, then bound parameters, then a row-by-row read through ReadLookup. The shared
' UseMasterDatabase flag must drive both LookupSQL and the table name so the WHERE and ORDER BY
' clauses name the same table. Failures come back through Success and ErrorContext on the reply.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite


Partial Public Class DebtorProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Matches only rows where both ContactName and ContactID are equal to the arguments; a row
    ''' matching on one field alone is not returned.
    ''' </summary>
    Public Async Function DebtorLookupByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDebtorModel))

        Dim LookupByContactNameContactIDList As New ServerModelListReplyContext(Of LKDebtorModel)

        ' Validation runs before any SQL is built, so a missing or invalid table returns an empty
        ' list carrying the validation's ErrorContext without touching the connection.
        Dim TableValidationResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not TableValidationResult.Success Then
            LookupByContactNameContactIDList.Success = False
            LookupByContactNameContactIDList.ErrorContext = TableValidationResult.ErrorContext
            Return LookupByContactNameContactIDList
        End If

        Dim TableName As String = "tblDebtor"
        ' For example, UseMasterDatabase = True gives "tblDebtorMaster", which then qualifies
        ' RecordDeleted and the default sort column.
        If UseMasterDatabase Then TableName &= "Master"
        Dim SQL As String = ""
        Dim ListSortOrder As String = GetLookupListSortOrder()
        ' An empty configured sort falls back to account order, e.g. "order by
        ' tblDebtor.AccountNo"; a non-empty value is appended verbatim after the RecordDeleted
        ' test, so it must be a complete ORDER BY clause.
        If ListSortOrder = "" Then ListSortOrder = "order by " & TableName & ".AccountNo"


        SQL = LookupSQL(UseMasterDatabase)

        ' The search values travel as parameters, while the table name and sort order are
        ' concatenated into the text; RecordDeleted=0 keeps soft-deleted debtors out of every
        ' lookup.
        SQL &= " where (ContactName = @ContactName and ContactID = @ContactID) and " & TableName & ".RecordDeleted=0 " & ListSortOrder

        Using Command As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = CommandType.Text
                ' A Nothing name is bound as an empty string, so it matches rows holding "" but
                ' not rows whose column is NULL, because SQL equality with NULL is never true.
                Command.Parameters.AddWithValue("@ContactName", If(ContactName, ""))
                ' The Guid is bound in its default hyphenated text form, so the match succeeds
                ' only if the column stores IDs in that same text format.
                Command.Parameters.AddWithValue("@ContactID", ContactID.ToString)
                ' Each returned row is mapped by ReadLookup and appended in query order; no
                ' matches leaves ModelList empty and Success untouched.
                Using DebtorReader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    While DebtorReader.Read
                        LookupByContactNameContactIDList.ModelList.Add(ReadLookup(DebtorReader))
                    End While
                End Using

            Catch ex As Exception
                LookupByContactNameContactIDList.Success = False
                ' The error context records the exception together with the signature of this
                ' method.
                LookupByContactNameContactIDList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ' The command text and its parameter values are attached to the error so the
                ' failing query can be reproduced. Rows read before the exception stay in
                ' ModelList even though Success is False.
                LookupByContactNameContactIDList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using ' Command

        ' The same reply object is returned on success and on a caught exception, so callers must
        ' check Success rather than rely on an exception.
        Return LookupByContactNameContactIDList

    End Function

    ''' <summary>
    ''' PostCode is compared with plain equality, so only an exact value matches; no wildcard or
    ''' partial matching is applied.
    ''' </summary>
    Public Async Function DebtorLookupByPostCodeAsync(ByVal PostCode As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDebtorModel))

        Dim LookupByPostCodeList As New ServerModelListReplyContext(Of LKDebtorModel)

        Dim TableValidationResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not TableValidationResult.Success Then
            LookupByPostCodeList.Success = False
            LookupByPostCodeList.ErrorContext = TableValidationResult.ErrorContext
            Return LookupByPostCodeList
        End If

        Dim TableName As String = "tblDebtor"
        If UseMasterDatabase Then TableName &= "Master"
        Dim SQL As String = ""
        Dim ListSortOrder As String = GetLookupListSortOrder()
        If ListSortOrder = "" Then ListSortOrder = "order by " & TableName & ".AccountNo"

        SQL = LookupSQL(UseMasterDatabase)

        SQL &= " where (PostCode = @PostCode) and " & TableName & ".RecordDeleted=0 " & ListSortOrder


        Using Command As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = CommandType.Text
                ' As with the other text lookups, a Nothing postcode becomes "" and therefore
                ' cannot match NULL postcodes.
                Command.Parameters.AddWithValue("@PostCode", If(PostCode, ""))
                Using DebtorReader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    While DebtorReader.Read
                        LookupByPostCodeList.ModelList.Add(ReadLookup(DebtorReader))
                    End While
                End Using
            Catch ex As Exception
                LookupByPostCodeList.Success = False
                LookupByPostCodeList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                ' Command is still in scope inside the Catch, so its SQL and parameters can be
                ' documented before the Using block disposes it.
                LookupByPostCodeList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using ' Command

        Return LookupByPostCodeList

    End Function

    ''' <summary>
    ''' Returns the non-deleted debtors linked to the given ZendevioContactID, compared as
    ''' Guid.ToString text.
    ''' </summary>
    Public Async Function DebtorLookupByZendevioContactIDAsync(ByVal ZendevioContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDebtorModel))

        Dim LookupByZendevioContactIDList As New ServerModelListReplyContext(Of LKDebtorModel)

        Dim TableValidationResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not TableValidationResult.Success Then
            LookupByZendevioContactIDList.Success = False
            LookupByZendevioContactIDList.ErrorContext = TableValidationResult.ErrorContext
            Return LookupByZendevioContactIDList
        End If

        Dim TableName As String = "tblDebtor"
        If UseMasterDatabase Then TableName &= "Master"
        Dim SQL As String = ""
        Dim ListSortOrder As String = GetLookupListSortOrder()
        If ListSortOrder = "" Then ListSortOrder = "order by " & TableName & ".AccountNo"

        SQL = LookupSQL(UseMasterDatabase)

        SQL &= " where (ZendevioContactID = @ZendevioContactID) and " & TableName & ".RecordDeleted=0 " & ListSortOrder

        Using Command As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = CommandType.Text
                ' No null substitution is needed because a Guid is a value type; Guid.Empty is
                ' sent as its all-zero text.
                Command.Parameters.AddWithValue("@ZendevioContactID", ZendevioContactID.ToString)
                Using DebtorReader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    While DebtorReader.Read
                        LookupByZendevioContactIDList.ModelList.Add(ReadLookup(DebtorReader))
                    End While
                End Using

            Catch ex As Exception
                LookupByZendevioContactIDList.Success = False
                LookupByZendevioContactIDList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                LookupByZendevioContactIDList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using ' Command

        Return LookupByZendevioContactIDList

    End Function

    ''' <summary>
    ''' Town follows the same exact-equality rule as PostCode; a differently spelled town name
    ''' returns no rows.
    ''' </summary>
    Public Async Function DebtorLookupByTownAsync(ByVal Town As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKDebtorModel))

        Dim LookupByTownList As New ServerModelListReplyContext(Of LKDebtorModel)

        Dim TableValidationResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not TableValidationResult.Success Then
            LookupByTownList.Success = False
            LookupByTownList.ErrorContext = TableValidationResult.ErrorContext
            Return LookupByTownList
        End If

        Dim TableName As String = "tblDebtor"
        If UseMasterDatabase Then TableName &= "Master"
        Dim SQL As String = ""
        Dim ListSortOrder As String = GetLookupListSortOrder()
        If ListSortOrder = "" Then ListSortOrder = "order by " & TableName & ".AccountNo"

        SQL = LookupSQL(UseMasterDatabase)

        SQL &= " where (Town = @Town) and " & TableName & ".RecordDeleted=0 " & ListSortOrder

        Using Command As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
            Try
                Command.CommandType = CommandType.Text
                ' A Nothing town is bound as an empty string.
                Command.Parameters.AddWithValue("@Town", If(Town, ""))
                Using DebtorReader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    While DebtorReader.Read
                        LookupByTownList.ModelList.Add(ReadLookup(DebtorReader))
                    End While
                End Using

            Catch ex As Exception
                LookupByTownList.Success = False
                LookupByTownList.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                LookupByTownList.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using ' Command

        ' An empty list with Success untouched means the query ran and no non-deleted debtor has
        ' that town.
        Return LookupByTownList

    End Function

End Class
