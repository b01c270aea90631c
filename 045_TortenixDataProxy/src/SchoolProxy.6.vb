' Returns school lookup lists from the local SQLite database, filtered by one Guid-valued column:
' area, school category, school type or local authority. All four methods follow the same
' sequence. ValidateLocalTable must succeed first. Then the text from LookupSQL gets a where
' clause on the chosen column, a RecordDeleted=0 check and a sort clause, and ReadLookup turns
' each row into an LKSchoolModel. UseMasterDatabase goes to ValidateLocalTable and LookupSQL, and
' it also picks the table name used in the filter. Validation and query failures come back through
' the reply's Success and ErrorContext rather than as exceptions.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class SchoolProxy
    Inherits TortenixBaseProxy

    Public Async Function SchoolLookupByAreaAsync(ByVal Area As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))
        Dim Result As ServerModelListReplyContext(Of LKSchoolModel)

        Result = New ServerModelListReplyContext(Of LKSchoolModel)
        ' Validation gets the same flag as the query. On failure its ErrorContext is copied into
        ' the reply before any SQL is built.
        Dim OperationResponse = ValidateLocalTable(UseMasterDatabase)

        If Not OperationResponse.Success Then
            Result.Success = False
            Result.ErrorContext = OperationResponse.ErrorContext
            ' Returning here gives the reply as built so far. It is marked failed, has an
            ' empty list, and no query is run.
            Return Result
        End If

        Dim SchoolTable As String = "tblSchool"
        ' With UseMasterDatabase set, the name becomes tblSchoolMaster. It qualifies RecordDeleted
        ' in the where clause, so it must name a table that the lookup query reads from.
        If UseMasterDatabase Then SchoolTable &= "Master"

        Dim SQLCommandString As String = ""
        Dim OrderByString As String = GetLookupListSortOrder()
        ' GetLookupListSortOrder's text is appended verbatim, so it must be a complete clause
        ' starting with "order by". An empty string falls back to sorting by DFENumber.
        If OrderByString = "" Then OrderByString = "order by DFENumber"

        SQLCommandString = LookupSQL(UseMasterDatabase)
        ' The leading space is needed because this is appended to LookupSQL's text. Example:
        ' master table with the default sort gives " where Area = @Area and
        ' tblSchoolMaster.RecordDeleted=0 order by DFENumber". Only Area is a parameter; the table
        ' name and sort text are spliced in as strings.
        SQLCommandString &= " where Area = @Area and " & SchoolTable & ".RecordDeleted=0 " & OrderByString

        ' The command runs on the shared local connection, which is neither opened nor closed
        ' here. The Try sits inside the Using so the catch can still describe the command before
        ' it is disposed.
        Using SQLCommand = New SqliteCommand(SQLCommandString, LocalDatabase.LocalDatabaseConnection)
            Try
                SQLCommand.CommandType = CommandType.Text
                ' The Guid is bound in its default string form, 36 lowercase hex digits with
                ' hyphens. Rows match only where the column holds that text under the column's
                ' collation.
                SQLCommand.Parameters.AddWithValue("@Area", Area.ToString)
                Using DBReader As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync()
                    While DBReader.Read()
                        ' Rows are added in the order the sort clause returns them, one
                        ' LKSchoolModel per reader row.
                        Result.ModelList.Add(ReadLookup(DBReader))
                    End While
                End Using
            Catch ex As Exception
                ' Any exception from executing or reading lands here. Rows added before it stay in
                ' ModelList, so a failed reply can carry a partial list.
                Result.Success = False
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ' Attaches ProxyHelper's description of the failing command to the error context.
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
            End Try
        End Using

        ' A query that finds no rows still returns normally, with an empty list and no error
        ' context set.
        Return Result
    End Function

    Public Async Function SchoolLookupBySchoolCategoryAsync(ByVal SchoolCategory As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))
        Dim Result As ServerModelListReplyContext(Of LKSchoolModel)

        Result = New ServerModelListReplyContext(Of LKSchoolModel)
        ' Same flow as SchoolLookupByAreaAsync, filtering on SchoolCategory. A failed validation
        ' returns an empty list with the copied ErrorContext.
        Dim OperationResponse = ValidateLocalTable(UseMasterDatabase)

        If Not OperationResponse.Success Then
            Result.Success = False
            Result.ErrorContext = OperationResponse.ErrorContext
            Return Result
        End If

        Dim SchoolTable As String = "tblSchool"
        If UseMasterDatabase Then SchoolTable &= "Master"

        Dim SQLCommandString As String = ""
        Dim OrderByString As String = GetLookupListSortOrder()
        If OrderByString = "" Then OrderByString = "order by DFENumber"

        SQLCommandString = LookupSQL(UseMasterDatabase)
        ' Example with tblSchool and a stored sort clause: " where SchoolCategory =
        ' @SchoolCategory and tblSchool.RecordDeleted=0 " followed by that clause.
        SQLCommandString &= " where SchoolCategory = @SchoolCategory and " & SchoolTable & ".RecordDeleted=0 " & OrderByString

        Using SQLCommand = New SqliteCommand(SQLCommandString, LocalDatabase.LocalDatabaseConnection)
            Try
                SQLCommand.CommandType = CommandType.Text
                ' The name must match the @SchoolCategory placeholder in the text above. The value
                ' is the Guid's string form.
                SQLCommand.Parameters.AddWithValue("@SchoolCategory", SchoolCategory.ToString)
                Using DBReader As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync()
                    While DBReader.Read()
                        Result.ModelList.Add(ReadLookup(DBReader))
                    End While
                End Using
            Catch ex As Exception
                ' Partial rows already read remain in ModelList alongside this error.
                Result.Success = False
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
            End Try
        End Using

        Return Result
    End Function

    Public Async Function SchoolLookupBySchoolTypeAsync(ByVal SchoolType As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))
        Dim Result As ServerModelListReplyContext(Of LKSchoolModel)

        Result = New ServerModelListReplyContext(Of LKSchoolModel)
        ' Same flow again, with the filter on SchoolType.
        Dim OperationResponse = ValidateLocalTable(UseMasterDatabase)

        If Not OperationResponse.Success Then
            Result.Success = False
            Result.ErrorContext = OperationResponse.ErrorContext
            Return Result
        End If

        Dim SchoolTable As String = "tblSchool"
        If UseMasterDatabase Then SchoolTable &= "Master"

        Dim SQLCommandString As String = ""
        Dim OrderByString As String = GetLookupListSortOrder()
        If OrderByString = "" Then OrderByString = "order by DFENumber"

        SQLCommandString = LookupSQL(UseMasterDatabase)
        ' Soft-deleted rows, those whose RecordDeleted is not 0, are excluded here just as in the
        ' other lookups.
        SQLCommandString &= " where SchoolType = @SchoolType and " & SchoolTable & ".RecordDeleted=0 " & OrderByString

        Using SQLCommand = New SqliteCommand(SQLCommandString, LocalDatabase.LocalDatabaseConnection)
            Try
                SQLCommand.CommandType = CommandType.Text
                ' Bound as text, so it is compared against SchoolType as a string.
                SQLCommand.Parameters.AddWithValue("@SchoolType", SchoolType.ToString)
                Using DBReader As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync()
                    While DBReader.Read()
                        Result.ModelList.Add(ReadLookup(DBReader))
                    End While
                End Using
            Catch ex As Exception
                ' The error context names the current method and, below, documents the command
                ' that failed.
                Result.Success = False
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
            End Try
        End Using

        Return Result
    End Function

    Public Async Function SchoolLookupByLocalAuthorityAsync(ByVal LocalAuthority As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKSchoolModel))
        Dim Result As ServerModelListReplyContext(Of LKSchoolModel)

        Result = New ServerModelListReplyContext(Of LKSchoolModel)
        ' Same flow again, with the filter on LocalAuthority.
        Dim OperationResponse = ValidateLocalTable(UseMasterDatabase)

        If Not OperationResponse.Success Then
            Result.Success = False
            Result.ErrorContext = OperationResponse.ErrorContext
            Return Result
        End If

        Dim SchoolTable As String = "tblSchool"
        If UseMasterDatabase Then SchoolTable &= "Master"

        Dim SQLCommandString As String = ""
        Dim OrderByString As String = GetLookupListSortOrder()
        If OrderByString = "" Then OrderByString = "order by DFENumber"

        SQLCommandString = LookupSQL(UseMasterDatabase)
        ' If the sort text does not begin with a space-separated clause, this concatenation
        ' produces invalid SQL, which the catch below reports.
        SQLCommandString &= " where LocalAuthority = @LocalAuthority and " & SchoolTable & ".RecordDeleted=0 " & OrderByString

        Using SQLCommand = New SqliteCommand(SQLCommandString, LocalDatabase.LocalDatabaseConnection)
            Try
                SQLCommand.CommandType = CommandType.Text
                ' The placeholder and parameter name must stay identical for the binding to apply.
                SQLCommand.Parameters.AddWithValue("@LocalAuthority", LocalAuthority.ToString)
                Using DBReader As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync()
                    While DBReader.Read()
                        Result.ModelList.Add(ReadLookup(DBReader))
                    End While
                End Using
            Catch ex As Exception
                Result.Success = False
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
            End Try
        End Using

        ' The reply is returned whether or not the query succeeded; callers must check Success.
        Return Result
    End Function

End Class
