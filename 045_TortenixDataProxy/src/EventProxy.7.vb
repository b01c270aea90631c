' Reads lightweight event lookup rows from the local SQLite database, filtered by one Guid column:
' centre, primary teacher, creator or approver. Each method follows the same path:
' ValidateLocalTable first, then the text from LookupSQL extended with a parameterised where
' clause, a RecordDeleted=0 filter and a sort clause, then each row mapped through
' EventProxy.ReadLookup into a ServerModelListReplyContext. Once the query runs, errors come back
' inside the reply instead of being thrown.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core

Partial Public Class EventProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Returns the non-deleted events whose CentreID matches, as lookup models. If validation
    ''' fails, the method returns at once with Success False and the validator's ErrorContext, and
    ''' no query runs.
    ''' </summary>
    Public Async Function EventLookupByCentreIDAsync(
    ByVal CentreID As Guid,
    Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Models.LKEventModel))
        Dim Result As New ServerModelListReplyContext(Of Tortenix.Models.LKEventModel)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResult.Success = False Then
            Result.Success = False
            Result.ErrorContext = ValidateResult.ErrorContext
            Return Result
        End If
        ' The deleted-row filter is qualified with this name, so it must match the table that
        ' LookupSQL selects from. With UseMasterDatabase True it becomes tblEventMaster.
        Dim SourceTableName As String = "tblEvent"
        If UseMasterDatabase = True Then
            SourceTableName = SourceTableName & "Master"
        End If
        Dim QueryText As String = ""
        ' An empty sort order falls back to ordering by EventDsc. Any other value is appended
        ' exactly as returned, so it has to be a complete order by clause.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by EventDsc"
        End If
        QueryText = Me.LookupSQL(UseMasterDatabase)
        ' The clause begins with a space because it is appended directly to LookupSQL's text. For
        ' example, for the master table the tail reads: where CentreID = @CentreID and
        ' tblEventMaster.RecordDeleted=0 order by EventDsc.
        QueryText = QueryText & " where CentreID = @CentreID " & "and " & SourceTableName & ".RecordDeleted=0 " & SortOrder
        Using QueryCommand As New SqliteCommand(
        QueryText, LocalDatabase.LocalDatabaseConnection)
            ' The Guid is bound in its string form, hyphenated lowercase, so a row matches only if
            ' CentreID is stored as text in that same format.
            QueryCommand.Parameters.AddWithValue("@CentreID", CentreID.ToString())
            ' Only failures from here on become an error reply. Exceptions from validation or from
            ' building the command happen before the Try and propagate to the caller.
            Try
                QueryCommand.CommandType = System.Data.CommandType.Text
                Using QueryReader As SqliteDataReader = Await QueryCommand.ExecuteReaderAsync()
                    ' Rows arrive in the sort order chosen above. When no rows match, the method
                    ' returns an empty ModelList with no error set.
                    While QueryReader.Read()
                        Result.ModelList.Add(EventProxy.ReadLookup(QueryReader))
                    End While
                End Using
                ' This path never assigns Success, so the reply keeps the value it was created
                ' with.
                Return Result
            Catch ex As Exception
                Result.Success = False
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                ' Besides the exception context, the reply carries ProxyHelper's account of the
                ' failing command, so the query can be examined.
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(QueryCommand)
                Return Result
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Same flow as EventLookupByCentreIDAsync, filtered on PrimaryTeacherID. Any change to the
    ''' shared steps must be repeated in all four lookups.
    ''' </summary>
    Public Async Function EventLookupByPrimaryTeacherIDAsync(
    ByVal PrimaryTeacherID As Guid,
    Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Models.LKEventModel))
        Dim Result As New ServerModelListReplyContext(Of Tortenix.Models.LKEventModel)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResult.Success = False Then
            Result.Success = False
            Result.ErrorContext = ValidateResult.ErrorContext
            Return Result
        End If
        Dim SourceTableName As String = "tblEvent"
        If UseMasterDatabase = True Then
            SourceTableName = SourceTableName & "Master"
        End If
        Dim QueryText As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by EventDsc"
        End If
        QueryText = Me.LookupSQL(UseMasterDatabase)
        ' Only the column and parameter name differ from the centre lookup. The parameter name
        ' here must match the one bound below.
        QueryText = QueryText & " where PrimaryTeacherID = @PrimaryTeacherID " & "and " & SourceTableName & ".RecordDeleted=0 " & SortOrder
        Using QueryCommand As New SqliteCommand(
        QueryText, LocalDatabase.LocalDatabaseConnection)
            QueryCommand.Parameters.AddWithValue("@PrimaryTeacherID", PrimaryTeacherID.ToString())
            Try
                QueryCommand.CommandType = System.Data.CommandType.Text
                Using QueryReader As SqliteDataReader = Await QueryCommand.ExecuteReaderAsync()
                    While QueryReader.Read()
                        Result.ModelList.Add(EventProxy.ReadLookup(QueryReader))
                    End While
                End Using
                Return Result
            Catch ex As Exception
                Result.Success = False
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(QueryCommand)
                Return Result
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns the non-deleted events whose CreatedBy equals the given Guid, following the same
    ''' validate, build and read sequence.
    ''' </summary>
    Public Async Function EventLookupByCreatedByAsync(
    ByVal CreatedBy As Guid,
    Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Models.LKEventModel))
        Dim Result As New ServerModelListReplyContext(Of Tortenix.Models.LKEventModel)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResult.Success = False Then
            Result.Success = False
            Result.ErrorContext = ValidateResult.ErrorContext
            Return Result
        End If
        Dim SourceTableName As String = "tblEvent"
        If UseMasterDatabase = True Then
            SourceTableName = SourceTableName & "Master"
        End If
        Dim QueryText As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by EventDsc"
        End If
        QueryText = Me.LookupSQL(UseMasterDatabase)
        QueryText = QueryText & " where CreatedBy = @CreatedBy " & "and " & SourceTableName & ".RecordDeleted=0 " & SortOrder
        Using QueryCommand As New SqliteCommand(
        QueryText, LocalDatabase.LocalDatabaseConnection)
            QueryCommand.Parameters.AddWithValue("@CreatedBy", CreatedBy.ToString())
            Try
                QueryCommand.CommandType = System.Data.CommandType.Text
                Using QueryReader As SqliteDataReader = Await QueryCommand.ExecuteReaderAsync()
                    While QueryReader.Read()
                        Result.ModelList.Add(EventProxy.ReadLookup(QueryReader))
                    End While
                End Using
                Return Result
            Catch ex As Exception
                Result.Success = False
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(QueryCommand)
                Return Result
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Lists the non-deleted events whose ApprovedBy matches. Rows with a null ApprovedBy never
    ''' satisfy the equality, so a lookup like this cannot return unapproved events.
    ''' </summary>
    Public Async Function EventLookupByApprovedByAsync(
    ByVal ApprovedBy As Guid,
    Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of Tortenix.Models.LKEventModel))
        Dim Result As New ServerModelListReplyContext(Of Tortenix.Models.LKEventModel)
        Dim ValidateResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateResult.Success = False Then
            Result.Success = False
            Result.ErrorContext = ValidateResult.ErrorContext
            Return Result
        End If
        Dim SourceTableName As String = "tblEvent"
        If UseMasterDatabase = True Then
            SourceTableName = SourceTableName & "Master"
        End If
        Dim QueryText As String = ""
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = "order by EventDsc"
        End If
        QueryText = Me.LookupSQL(UseMasterDatabase)
        QueryText = QueryText & " where ApprovedBy = @ApprovedBy " & "and " & SourceTableName & ".RecordDeleted=0 " & SortOrder
        Using QueryCommand As New SqliteCommand(
        QueryText, LocalDatabase.LocalDatabaseConnection)
            QueryCommand.Parameters.AddWithValue("@ApprovedBy", ApprovedBy.ToString())
            Try
                QueryCommand.CommandType = System.Data.CommandType.Text
                Using QueryReader As SqliteDataReader = Await QueryCommand.ExecuteReaderAsync()
                    While QueryReader.Read()
                        Result.ModelList.Add(EventProxy.ReadLookup(QueryReader))
                    End While
                End Using
                Return Result
            Catch ex As Exception
                ' Any exception while executing or reading is caught here, so callers must check
                ' Success instead of waiting for a throw.
                Result.Success = False
                Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(QueryCommand)
                Return Result
            End Try
        End Using
    End Function

End Class
