' Each method here runs one filtered query over the school lookup data and returns the matching
' rows as LKSchoolModel items in a ServerModelListReplyContext. All five follow the same path:
' they check the local table with ValidateLocalTable, choose the working or master table, then
' append a WHERE clause and sort order to the base SELECT from LookupSQL. The filter value is
' bound as a parameter, and each row is mapped by ReadLookup. Failures never propagate as
' exceptions. They come back as Success = False with an ErrorContext, and the SqliteCommand is
' disposed on every path once it exists.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Looks up schools by exact PostCode match, excluding rows flagged RecordDeleted.
    ''' UseMasterDatabase switches both the base query and the table named in the clause.
    ''' </summary>
    Public Async Function SchoolLookupByPostCodeAsync(PostCode As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))
        Dim ServerReplyContext As New ServerModelListReplyContext(Of LKSchoolModel)
        ' Validation runs before any SQL is built. If it fails, its ErrorContext is handed
        ' straight back, no command is created, and the Finally block below is never reached.
        Dim ValidationTest As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (ValidationTest.Success = False) Then
            ServerReplyContext.Success = False
            ServerReplyContext.ErrorContext = ValidationTest.ErrorContext
            Return ServerReplyContext
        End If
        Dim TableName As String = "tblSchool"

        ' The master table name is the working name plus "Master". With UseMasterDatabase = True,
        ' the clause therefore reads "tblSchoolMaster.RecordDeleted=0".
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SqlCommand As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()

        ' An empty sort order from GetLookupListSortOrder falls back to DFENumber. A non-empty
        ' value is appended verbatim after the WHERE clause, so it must be a complete ORDER BY
        ' clause or nothing.
        If SortOrder = "" Then
            SortOrder = "order by DFENumber"
        End If
        SqlCommand = LookupSQL(UseMasterDatabase)
        ' The clause is concatenated onto LookupSQL's text, so that text must end where a WHERE
        ' can follow. RecordDeleted is qualified with the chosen table name so it refers to the
        ' selected table. Only the filter value is parameterised; the table name and sort order
        ' are inserted as text.
        SqlCommand = SqlCommand & " where (PostCode = @PostCode) and " & TableName & ".RecordDeleted=0 " & SortOrder
        Dim RetrieveCommand As SqliteCommand = New SqliteCommand(SqlCommand, LocalDatabase.LocalDatabaseConnection)
        ' A Nothing postcode is bound as an empty string rather than NULL. Comparing against NULL
        ' in SQL would match no row, whereas this matches only rows whose PostCode is an empty
        ' string.
        RetrieveCommand.Parameters.AddWithValue("@PostCode", If(PostCode, String.Empty))
        Try
            RetrieveCommand.CommandType = System.Data.CommandType.Text
            ' The command executes asynchronously, and rows are then read one at a time. Any
            ' exception from executing or from ReadLookup lands in the Catch below, so a bad row
            ' fails the whole call rather than returning a partial list.
            Using DataReader As SqliteDataReader = Await RetrieveCommand.ExecuteReaderAsync()
                While DataReader.Read()
                    ServerReplyContext.ModelList.Add(ReadLookup(DataReader))
                End While
            End Using
            ' When nothing matches, ModelList stays empty and the reply is returned unchanged.
            ' Only the validation and Catch paths set Success to False, which is how callers tell
            ' "no match" apart from failure.
            Return ServerReplyContext
        Catch Ex As Exception
            ServerReplyContext.Success = False
            ServerReplyContext.ErrorContext = Tortenix.DataProxy.ProxyHelper.GetErrorContext(Ex, MethodBase.GetCurrentMethod.ToString)
            ' The command's text and parameters are recorded here, while the command is still
            ' alive, because the Finally block disposes it after this Return value is set.
            ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RetrieveCommand)
            Return ServerReplyContext
        Finally
            ' Finally also runs after the Return statements inside Try and Catch, so the command
            ' is disposed on both success and failure. The reader has already been closed by its
            ' Using block.
            If RetrieveCommand IsNot Nothing Then
                RetrieveCommand.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the non-deleted schools whose DFENumber equals the argument, from the working or
    ''' master table; the spreadsheet imports find a school by it.
    ''' </summary>
    Public Async Function SchoolLookupByDFENumberAsync(DFENumber As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))
        Dim ServerReplyContext As New ServerModelListReplyContext(Of LKSchoolModel)
        Dim ValidationTest As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (ValidationTest.Success = False) Then
            ServerReplyContext.Success = False
            ServerReplyContext.ErrorContext = ValidationTest.ErrorContext
            Return ServerReplyContext
        End If
        Dim TableName As String = "tblSchool"

        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SqlCommand As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()

        If SortOrder = "" Then
            SortOrder = "order by DFENumber"
        End If
        SqlCommand = LookupSQL(UseMasterDatabase)
        ' The same pattern as the postcode lookup, filtering on exact DFENumber equality. The
        ' default sort by DFENumber only orders rows that share that number.
        SqlCommand = SqlCommand & " where (DFENumber = @DFENumber) and " & TableName & ".RecordDeleted=0 " & SortOrder
        Dim RetrieveCommand As SqliteCommand = New SqliteCommand(SqlCommand, LocalDatabase.LocalDatabaseConnection)
        ' A Nothing DFENumber becomes an empty string, so it matches only rows whose DFENumber is
        ' an empty string.
        RetrieveCommand.Parameters.AddWithValue("@DFENumber", If(DFENumber, String.Empty))
        Try
            RetrieveCommand.CommandType = System.Data.CommandType.Text
            Using DataReader As SqliteDataReader = Await RetrieveCommand.ExecuteReaderAsync()
                While DataReader.Read()
                    ServerReplyContext.ModelList.Add(ReadLookup(DataReader))
                End While
            End Using
            Return ServerReplyContext
        Catch Ex As Exception
            ServerReplyContext.Success = False
            ServerReplyContext.ErrorContext = Tortenix.DataProxy.ProxyHelper.GetErrorContext(Ex, MethodBase.GetCurrentMethod.ToString)
            ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RetrieveCommand)
            Return ServerReplyContext
        Finally
            If RetrieveCommand IsNot Nothing Then
                RetrieveCommand.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the non-deleted schools linked to the given ZendevioContactID, from the working or
    ''' master table.
    ''' </summary>
    Public Async Function SchoolLookupByZendevioContactIDAsync(ZendevioContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))
        Dim ServerReplyContext As New ServerModelListReplyContext(Of LKSchoolModel)
        Dim ValidationTest As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (ValidationTest.Success = False) Then
            ServerReplyContext.Success = False
            ServerReplyContext.ErrorContext = ValidationTest.ErrorContext
            Return ServerReplyContext
        End If
        Dim TableName As String = "tblSchool"

        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SqlCommand As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()

        If SortOrder = "" Then
            SortOrder = "order by DFENumber"
        End If
        SqlCommand = LookupSQL(UseMasterDatabase)
        ' Unlike the string lookups, this filter has no null substitution, because a Guid value
        ' type cannot be Nothing.
        SqlCommand = SqlCommand & " where (ZendevioContactID = @ZendevioContactID) and " & TableName & ".RecordDeleted=0 " & SortOrder
        Dim RetrieveCommand As SqliteCommand = New SqliteCommand(SqlCommand, LocalDatabase.LocalDatabaseConnection)
        ' The Guid is bound as text in its default hyphenated lowercase form. Rows match only if
        ' ZendevioContactID is stored as that exact text; an upper-case or binary value will not
        ' compare equal.
        RetrieveCommand.Parameters.AddWithValue("@ZendevioContactID", ZendevioContactID.ToString())
        Try
            RetrieveCommand.CommandType = System.Data.CommandType.Text
            Using DataReader As SqliteDataReader = Await RetrieveCommand.ExecuteReaderAsync()
                While DataReader.Read()
                    ServerReplyContext.ModelList.Add(ReadLookup(DataReader))
                End While
            End Using
            Return ServerReplyContext
        Catch Ex As Exception
            ServerReplyContext.Success = False
            ServerReplyContext.ErrorContext = Tortenix.DataProxy.ProxyHelper.GetErrorContext(Ex, MethodBase.GetCurrentMethod.ToString)
            ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RetrieveCommand)
            Return ServerReplyContext
        Finally
            If RetrieveCommand IsNot Nothing Then
                RetrieveCommand.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Looks up non-deleted schools by Town with the same flow and error handling as the other
    ''' lookups.
    ''' </summary>
    Public Async Function SchoolLookupByTownAsync(Town As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))
        Dim ServerReplyContext As New ServerModelListReplyContext(Of LKSchoolModel)
        Dim ValidationTest As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (ValidationTest.Success = False) Then
            ServerReplyContext.Success = False
            ServerReplyContext.ErrorContext = ValidationTest.ErrorContext
            Return ServerReplyContext
        End If
        Dim TableName As String = "tblSchool"

        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SqlCommand As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()

        If SortOrder = "" Then
            SortOrder = "order by DFENumber"
        End If
        SqlCommand = LookupSQL(UseMasterDatabase)
        ' Equality uses the column's collation. Under SQLite's default binary collation, "Leeds"
        ' and "leeds" differ, and a partial town name finds nothing.
        SqlCommand = SqlCommand & " where (Town = @Town) and " & TableName & ".RecordDeleted=0 " & SortOrder
        Dim RetrieveCommand As SqliteCommand = New SqliteCommand(SqlCommand, LocalDatabase.LocalDatabaseConnection)
        ' A Nothing town is bound as an empty string, so it matches only rows with an empty Town.
        RetrieveCommand.Parameters.AddWithValue("@Town", If(Town, String.Empty))
        Try
            RetrieveCommand.CommandType = System.Data.CommandType.Text
            Using DataReader As SqliteDataReader = Await RetrieveCommand.ExecuteReaderAsync()
                While DataReader.Read()
                    ServerReplyContext.ModelList.Add(ReadLookup(DataReader))
                End While
            End Using
            Return ServerReplyContext
        Catch Ex As Exception
            ServerReplyContext.Success = False
            ServerReplyContext.ErrorContext = Tortenix.DataProxy.ProxyHelper.GetErrorContext(Ex, MethodBase.GetCurrentMethod.ToString)
            ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RetrieveCommand)
            Return ServerReplyContext
        Finally
            If RetrieveCommand IsNot Nothing Then
                RetrieveCommand.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Looks up non-deleted schools by Email with the same flow as the other lookups. Several
    ''' schools may share one address, so the result is a list, not a single model.
    ''' </summary>
    Public Async Function SchoolLookupByEmailAsync(Email As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))
        Dim ServerReplyContext As New ServerModelListReplyContext(Of LKSchoolModel)
        Dim ValidationTest As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (ValidationTest.Success = False) Then
            ServerReplyContext.Success = False
            ServerReplyContext.ErrorContext = ValidationTest.ErrorContext
            Return ServerReplyContext
        End If
        Dim TableName As String = "tblSchool"

        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        Dim SqlCommand As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()

        If SortOrder = "" Then
            SortOrder = "order by DFENumber"
        End If
        SqlCommand = LookupSQL(UseMasterDatabase)
        ' The match is exact, with no trimming or case folding in this code. Leading or trailing
        ' spaces, or a different letter case under binary collation, produce an empty list rather
        ' than an error.
        SqlCommand = SqlCommand & " where (Email = @Email) and " & TableName & ".RecordDeleted=0 " & SortOrder
        Dim RetrieveCommand As SqliteCommand = New SqliteCommand(SqlCommand, LocalDatabase.LocalDatabaseConnection)
        ' A Nothing email is bound as an empty string, so it matches only rows whose Email is
        ' empty.
        RetrieveCommand.Parameters.AddWithValue("@Email", If(Email, String.Empty))
        Try
            RetrieveCommand.CommandType = System.Data.CommandType.Text
            Using DataReader As SqliteDataReader = Await RetrieveCommand.ExecuteReaderAsync()
                While DataReader.Read()
                    ServerReplyContext.ModelList.Add(ReadLookup(DataReader))
                End While
            End Using
            Return ServerReplyContext
        Catch Ex As Exception
            ServerReplyContext.Success = False
            ' GetCurrentMethod inside an Async Function reports the compiler-generated state
            ' machine method, so the recorded method text may not read as
            ' SchoolLookupByEmailAsync.
            ServerReplyContext.ErrorContext = Tortenix.DataProxy.ProxyHelper.GetErrorContext(Ex, MethodBase.GetCurrentMethod.ToString)
            ServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RetrieveCommand)
            Return ServerReplyContext
        Finally
            If RetrieveCommand IsNot Nothing Then
                RetrieveCommand.Dispose()
            End If
        End Try
    End Function

End Class
