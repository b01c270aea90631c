' Reads study member lookup rows from the local SQLite database, filtering on one Guid column per
' method: Bursary2, PreviousStudyMember, Study or InvoiceTransID. Each method follows the same
' path. It checks the table through ValidateLocalTable and picks the plain or Master table. It
' appends a where clause and a sort order to the text from LookupSQL, runs it on the shared
' LocalDatabase connection and turns each row into a model with ReadLookup. Failures during
' execution come back as a reply with Success set to False and an ErrorContext, not as an
' exception.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns the rows with RecordDeleted=0 whose Bursary2 matches; no match gives an empty
    ''' ModelList and sets no error.
    ''' </summary>
    Public Async Function StudyMemberLookupByBursary2Async(ByVal Bursary2 As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKStudyMemberModel))
        Dim Result As New ServerModelListReplyContext(Of LKStudyMemberModel)
        ' Validation runs before any SQL is built, so a table that fails the check is never
        ' queried; the same flag decides which table is checked.
        Dim ValidateLocalTableResult As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

        'First we validate the local table to make sure it has the correct fields

        If Not ValidateLocalTableResult.Success Then
            Result.Success = False
            ' The caller gets the validation's own error details unchanged, with an empty
            ' ModelList.
            Result.ErrorContext = ValidateLocalTableResult.ErrorContext
            Return Result
        End If

        Dim TableName As String

        TableName = "tblStudyMember"

        If UseMasterDatabase Then
            ' With UseMasterDatabase the table becomes tblStudyMemberMaster, and every column
            ' reference below uses that name; LookupSQL receives the same flag.
            TableName += "Master"
        End If

        Dim SQL_Statement As String = ""
        Dim SortOrder As String

        SortOrder = Me.GetLookupListSortOrder

        ' A sort order from GetLookupListSortOrder is used exactly as returned; only an empty
        ' string falls back to sorting by the Study column.
        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".Study"
        End If

        SQL_Statement = Me.LookupSQL(UseMasterDatabase)
        ' The filter is appended to the lookup text, so the result is valid SQL only if that text
        ' ends before any where or order by clause. With UseMasterDatabase True and no custom sort
        ' it ends "where tblStudyMemberMaster.Bursary2 = @Bursary2 and
        ' tblStudyMemberMaster.RecordDeleted=0 order by tblStudyMemberMaster.Study".
        SQL_Statement &= " where " & TableName & ".Bursary2 = @Bursary2 and " & TableName & ".RecordDeleted=0 " & SortOrder
        Using Command As SqliteCommand = New SqliteCommand(SQL_Statement, LocalDatabase.LocalDatabaseConnection)
            ' The Guid is bound as its text form (lowercase, 36 characters with hyphens), so the
            ' column is compared against that exact text.
            Command.Parameters.AddWithValue("@Bursary2", Bursary2.ToString())
            ' The command is created and its parameter bound before this Try, so only errors from
            ' executing and reading are turned into an error reply.
            Try
                Command.CommandType = CommandType.Text

                Using DataReader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    Do While DataReader.Read
                        ' Rows are added as they are read; if a later row fails, the rows already
                        ' added stay in ModelList next to the error.
                        Result.ModelList.Add(ReadLookup(DataReader))
                    Loop
                End Using
            Catch ex As Exception
                Result.Success = False
                Result.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                ' DocumentSQLiteCommand describes the failing command while it is still inside its
                ' Using block and not yet disposed.
                Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using

        Return Result
    End Function

    ''' <summary>
    ''' Same flow as the Bursary2 lookup, filtering on PreviousStudyMember; the default order is
    ''' still by Study, not by the filter column.
    ''' </summary>
    Public Async Function StudyMemberLookupByPreviousStudyMemberAsync(ByVal PreviousStudyMember As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKStudyMemberModel))
        Dim Result As New ServerModelListReplyContext(Of LKStudyMemberModel)
        Dim ValidateLocalTableResult As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

        'First we validate the local table to make sure it has the correct fields

        If Not ValidateLocalTableResult.Success Then
            Result.Success = False
            Result.ErrorContext = ValidateLocalTableResult.ErrorContext
            Return Result
        End If

        Dim TableName As String

        TableName = "tblStudyMember"

        If UseMasterDatabase Then
            TableName += "Master"
        End If

        Dim SQL_Statement As String = ""
        Dim SortOrder As String

        SortOrder = Me.GetLookupListSortOrder

        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".Study"
        End If

        SQL_Statement = Me.LookupSQL(UseMasterDatabase)
        SQL_Statement &= " where " & TableName & ".PreviousStudyMember = @PreviousStudyMember and " & TableName & ".RecordDeleted=0 " & SortOrder
        Using Command As SqliteCommand = New SqliteCommand(SQL_Statement, LocalDatabase.LocalDatabaseConnection)
            ' The parameter name must match @PreviousStudyMember in the where clause above;
            ' otherwise the query fails and ends in the Catch.
            Command.Parameters.AddWithValue("@PreviousStudyMember", PreviousStudyMember.ToString())
            Try
                Command.CommandType = CommandType.Text

                Using DataReader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    Do While DataReader.Read
                        Result.ModelList.Add(ReadLookup(DataReader))
                    Loop
                End Using
            Catch ex As Exception
                Result.Success = False
                Result.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using

        Return Result
    End Function

    ''' <summary>
    ''' Lists the members of one Study. Because the default sort is also by Study, every returned
    ''' row shares that key, and their order is left to SQLite unless GetLookupListSortOrder returns
    ''' a sort.
    ''' </summary>
    Public Async Function StudyMemberLookupByStudyAsync(ByVal Study As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKStudyMemberModel))
        Dim Result As New ServerModelListReplyContext(Of LKStudyMemberModel)
        Dim ValidateLocalTableResult As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

        'First we validate the local table to make sure it has the correct fields

        If Not ValidateLocalTableResult.Success Then
            Result.Success = False
            Result.ErrorContext = ValidateLocalTableResult.ErrorContext
            Return Result
        End If

        Dim TableName As String

        TableName = "tblStudyMember"

        If UseMasterDatabase Then
            TableName += "Master"
        End If

        Dim SQL_Statement As String = ""
        Dim SortOrder As String

        SortOrder = Me.GetLookupListSortOrder

        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".Study"
        End If

        SQL_Statement = Me.LookupSQL(UseMasterDatabase)
        SQL_Statement &= " where " & TableName & ".Study = @Study and " & TableName & ".RecordDeleted=0 " & SortOrder
        Using Command As SqliteCommand = New SqliteCommand(SQL_Statement, LocalDatabase.LocalDatabaseConnection)
            Command.Parameters.AddWithValue("@Study", Study.ToString())
            Try
                Command.CommandType = CommandType.Text

                Using DataReader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    Do While DataReader.Read
                        Result.ModelList.Add(ReadLookup(DataReader))
                    Loop
                End Using
            Catch ex As Exception
                Result.Success = False
                Result.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using

        Return Result
    End Function

    ''' <summary>
    ''' Filters on InvoiceTransID with the same validation, table choice and error handling as the
    ''' lookups above.
    ''' </summary>
    Public Async Function StudyMemberLookupByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKStudyMemberModel))
        Dim Result As New ServerModelListReplyContext(Of LKStudyMemberModel)
        Dim ValidateLocalTableResult As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

        'First we validate the local table to make sure it has the correct fields

        If Not ValidateLocalTableResult.Success Then
            Result.Success = False
            Result.ErrorContext = ValidateLocalTableResult.ErrorContext
            Return Result
        End If

        Dim TableName As String

        TableName = "tblStudyMember"

        If UseMasterDatabase Then
            TableName += "Master"
        End If

        Dim SQL_Statement As String = ""
        Dim SortOrder As String

        SortOrder = Me.GetLookupListSortOrder

        If SortOrder = "" Then
            SortOrder = "order by " & TableName & ".Study"
        End If

        SQL_Statement = Me.LookupSQL(UseMasterDatabase)
        SQL_Statement &= " where " & TableName & ".InvoiceTransID = @InvoiceTransID and " & TableName & ".RecordDeleted=0 " & SortOrder
        Using Command As SqliteCommand = New SqliteCommand(SQL_Statement, LocalDatabase.LocalDatabaseConnection)
            Command.Parameters.AddWithValue("@InvoiceTransID", InvoiceTransID.ToString())
            Try
                Command.CommandType = CommandType.Text

                Using DataReader As SqliteDataReader = Await Command.ExecuteReaderAsync
                    Do While DataReader.Read
                        Result.ModelList.Add(ReadLookup(DataReader))
                    Loop
                End Using
            Catch ex As Exception
                ' The error reply is returned normally, so callers must check Success rather than
                ' catch an exception.
                Result.Success = False
                Result.ErrorContext = GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                Result.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
            End Try
        End Using

        ' Reached both on success and after a caught error; the only earlier exit is the failed
        ' table validation.
        Return Result
    End Function

End Class
