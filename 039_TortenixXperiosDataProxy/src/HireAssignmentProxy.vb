' Maintains a hire-assignment table in a local SQLite database and forwards reads and writes for
' the same records to a remote service through the inherited base proxy. Local work always picks
' the table name first: it is tblHireAssignment, or tblHireAssignmentMaster when UseMasterDatabase
' is set. ValidateLocalTable should run before the other local methods, because it builds or
' rebuilds the table they use. The local sync writers mark rows as synced or as pending through
' ModifiedDateTime, LastSyncDateTime and RecordDeleted, and the lookup methods hide rows whose
' RecordDeleted flag is set. The remote methods only build a route and a query string and pass
' them to generic base helpers.
Imports System.Collections.Generic
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

''' <summary>
''' Connection settings (UseMasterDatabase, UseUnauthorisedAPIService, APIKey) live in the base
''' class and are set once by the constructors. Every method here reads them on each call.
''' </summary>
Public Class HireAssignmentProxy
    Inherits TortenixBaseProxy
  ''' <summary>
  ''' Leaves every inherited setting at the base class default.
  ''' </summary>
  Public Sub New()
  End Sub

    ''' <summary>
    ''' Uses the unauthorised API service by default. This differs from the Boolean-only overload
    ''' below, which defaults that flag to False.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster ' need to set the master select or not
        Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Sets no API key, so APIKey keeps whatever value the base class gives it.
  ''' </summary>
  Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster ' need to set the master select or not
  End Sub

  ''' <summary>
  ''' ReplyObject is True when the table already existed at the expected version, and False when the
  ''' table had to be created or rebuilt. A failure from any step comes back with Success set to
  ''' False.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    Dim err As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    ' The Master suffix is added here and must match the name that GetCreateSQLite builds from the
    ' same flag. Otherwise the drop and the create would act on different tables.
    Dim myTable As String = "tblHireAssignment"
    If UseMasterDatabase = True Then
      myTable &= "Master"
    End If
    Using dbc As New DatabaseConnection
            ' This is the schema version the code expects. The version number is only read here;
            ' nothing in this method writes it.
            Dim intVersion As Integer = 1
            Dim intVersionRep = LocalDatabase.GetLocalObjectVersionNo(myTable, dbc.Connection)
            If intVersionRep.Success = False Then
                Return intVersionRep.AsServerObjectReplyContext(False)
            End If
            Dim blnTableExists = LocalDatabase.TableExists(myTable, dbc.Connection)
            If blnTableExists.Success = False Then
                Return blnTableExists
            End If
            ' A rebuild happens when either check fails. For example, a reported version of 0 on
            ' an existing table fails the version check, so the table is dropped, the create
            ' statements run, and ReplyObject is set to False.
            If intVersionRep.ReplyObject <> intVersion OrElse blnTableExists.ReplyObject = False Then
                If blnTableExists.ReplyObject = True Then
                    ' The drop runs only for an existing table, so creating a table that is
                    ' missing never tries to drop something absent. Any rows in the old table are
                    ' lost.
                    Dim resDrop = LocalDatabase.ExecuteLocalSQL("Drop table " & myTable & "", dbc.Connection)
                    If resDrop.Success = False Then
                        err.Success = False
                        err.ErrorContext = resDrop.ErrorContext
                        Return err
                    End If
                End If
                ' The statements run in list order and stop at the first failure. The table may
                ' then be left only partly created, and the error is returned.
                Dim statements As List(Of String) = HireAssignmentModel.GetCreateSQLite(UseMasterDatabase)
                For Each stmt As String In statements
                    Dim resCreate = LocalDatabase.ExecuteLocalSQL(stmt, dbc.Connection)
                    If resCreate.Success = False Then
                        err.Success = False
                        err.ErrorContext = resCreate.ErrorContext
                        Return err
                    End If
                Next
                ' This False means "rebuilt". It is not an error, since Success is still True.
                err.ReplyObject = False
            End If
        End Using
    ' A table that passes both checks falls through with the initial ReplyObject of True.
    Return err
  End Function

    ''' <summary>
    ''' Maps one row produced by LookupSQL onto a lookup model, so the reader must contain every
    ''' alias that the query selects.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKHireAssignmentModel
        ' HireAssignment, HireID and ResourceID go through Guid.Parse, so they must be non-null
        ' GUID text. The optional date, pupil and name columns go through ReadSQLiteNullable. The
        ' debtor and resource columns are assigned straight from the reader value.
        Dim lkRecord As New Models.LKHireAssignmentModel With {
            .HireAssignment = Guid.Parse(sdr.Item("HireAssignment")),
            .DateAssigned = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr.Item("DateAssigned"), "DateTime"),
            .DateProvided = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr.Item("DateProvided"), "DateTime"),
            .DateReturnDue = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr.Item("DateReturnDue"), "DateTime"),
            .DateReturned = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr.Item("DateReturned"), "DateTime"),
            .PupilID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("PupilID"), "Guid"),
            .HireID = Guid.Parse(sdr.Item("HireID")),
            .ResourceID = Guid.Parse(sdr.Item("ResourceID")),
            .FirstName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr.Item("FirstName"), "String"),
            .LastName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr.Item("LastName"), "String"),
            .BlockAllCommunication = CoreFunctions.ReadSQLiteNullable(Of Boolean)(sdr.Item("BlockAllCommunication"), "Boolean"),
            .Individual = sdr.Item("Individual"),
            .DebtorFirstName = sdr.Item("DebtorFirstName"),
            .DebtorLastName = sdr.Item("DebtorLastName"),
            .DebtorContactName = sdr.Item("DebtorContactName"),
            .DebtorBlockAllCommunication = sdr.Item("DebtorBlockAllCommunication"),
            .ResourceDsc = sdr.Item("ResourceDsc"),
            .RefID = sdr.Item("RefID"),
            .ResourceGroupDsc = sdr.Item("ResourceGroupDsc"),
            .ResourceCategoryType = sdr.Item("ResourceCategoryType")
            }
    ' The result is returned by assigning to the function name instead of using a Return
    ' statement.
    ReadLookup = lkRecord
    End Function

    ''' <summary>
    ''' The query joins each assignment to its hire, its resource, the resource's group and
    ''' category, and the debtor contact. Callers append their own where and order by clauses to it.
    ''' </summary>
    Public Function LookupSQL() As String
        ' The debtor contact uses an inner join, so an assignment drops out of the results when
        ' its hire has no matching debtor contact. The pupil contact uses a left join, so rows
        ' without a pupil are kept and the FirstName, LastName and BlockAllCommunication fields
        ' read as nulls. The raw text names the plain tables, and TransformLookupSQL also receives
        ' the master flag.
        LookupSQL = TransformLookupSQL("select
			HireAssignment,
			DateAssigned,
			DateProvided,
			DateReturnDue,
			DateReturned,
			PupilID,
			tblHireAssignment.HireID,
			tblHireAssignment.ResourceID,
			PC.FirstName,
			PC.LastName,
			PC.BlockAllCommunication,
			D.Individual,
			D.FirstName as DebtorFirstName,
			D.LastName as DebtorLastName,
			D.ContactName as DebtorContactName,
			D.BlockAllCommunication as DebtorBlockAllCommunication,
			ResourceDsc,
			RefID,
			ResourceGroupDsc,
			ResourceCategoryType
			from tblHireAssignment
			inner join tblHire on tblHire.HireID=tblHireAssignment.HireID
			inner join tblResource on tblResource.ResourceID=tblHireAssignment.ResourceID
			inner join tblResourceGroup on tblResourceGroup.ResourceGroup=tblResource.ResourceGroup
			inner join tblResourceCategory on tblResourceCategory.ResourceCategory=tblResourceGroup.ResourceCategory
			inner join tblContact D on D.ContactID=tblHire.Debtor
			left join tblContact PC on PC.ContactID=tblHire.PupilID
		", UseMasterDatabase)
    End Function

#Region "Update procedures"

    ''' <summary>
    ''' Wraps a single model in a one-item list, so it shares the transaction and the error handling
    ''' of the list version.
    ''' </summary>
    Public Async Function UpdateHireAssignmentToSyncAsync(ByVal RecordInSync As Boolean, ByVal HireAssignmentModel As HireAssignmentModel) As Task(Of ServerReplyContext)
    Return Await UpdateHireAssignmentListToSyncAsync(RecordInSync, New List(Of HireAssignmentModel) From {HireAssignmentModel})
  End Function

    ''' <summary>
    ''' Upserts every model inside one transaction. If any check, update or insert fails, the method
    ''' returns before Commit, and disposing the transaction discards the earlier writes too. For
    ''' example, if the third of three models fails, none of the three is saved.
    ''' </summary>
    Public Async Function UpdateHireAssignmentListToSyncAsync(ByVal RecordInSync As Boolean,
                                                ByVal HireAssignmentModels As List(Of HireAssignmentModel)) As Task(Of ServerReplyContext)
        Dim res As New ServerReplyContext
        ' The table name is joined into the SQL text directly, while the record values are passed
        ' as parameters.
        Dim strTable As String = "tblHireAssignment"
        If UseMasterDatabase = True Then
            strTable &= "Master"
        End If
        Using dbc As New DatabaseConnection
            ' The True argument asks Microsoft.Data.Sqlite for a deferred transaction, which takes
            ' the write lock only at the first write.
            Using txn As Microsoft.Data.Sqlite.SqliteTransaction = dbc.Connection.BeginTransaction(True)

                ' The three commands are built once and reused for every model. That is why each
                ' model clears the parameters before adding new ones.
                Dim procCheckSQL As New Microsoft.Data.Sqlite.SqliteCommand("Select [HireAssignment] from " & strTable & " where HireAssignment = @HireAssignment", dbc.Connection, txn)
                procCheckSQL.CommandType = CommandType.Text
                ' The update leaves RecordDeleted untouched, so a soft-deleted row stays flagged
                ' even after its other fields are refreshed.
                Dim procUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTable & " Set [HireAssignment] = @HireAssignment,[HireID] = @HireID,[ResourceID] = @ResourceID,[DateAssigned] = @DateAssigned,[DateProvided] = @DateProvided,[DateReturned] = @DateReturned,[DateReturnDue] = @DateReturnDue,[Notes] = @Notes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [HireAssignment]= @HireAssignment", dbc.Connection, txn)
                procUpdate.CommandType = CommandType.Text

                ' The insert writes RecordDeleted as 0, so new rows are visible to the lookup
                ' queries straight away.
                Dim procInsert As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & strTable & "([HireAssignment],[HireID],[ResourceID],[DateAssigned],[DateProvided],[DateReturned],[DateReturnDue],[Notes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@HireAssignment,@HireID,@ResourceID,@DateAssigned,@DateProvided,@DateReturned,@DateReturnDue,@Notes,@ModifiedDateTime,@LastSyncDateTime,0)", dbc.Connection, txn)
                procInsert.CommandType = CommandType.Text

                Try
                    For Each [mod] As HireAssignmentModel In HireAssignmentModels

                        ' This flag becomes True when the existence check returns a row, and that
                        ' sends the model to the update branch. When no row is found, the model
                        ' goes to the insert branch.
                        Dim blnDoInsert As Boolean = False
                        procCheckSQL.Parameters.Clear()
                        ' Keys are stored as Guid.ToString text, the same format that the update,
                        ' insert and delete commands use, so the string comparison matches.
                        procCheckSQL.Parameters.AddWithValue("@HireAssignment", [mod].HireAssignment.ToString)
                        Try
                            ' Reading through every row only sets the flag again. Because the key
                            ' is the match column, at most one row is expected.
                            Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await procCheckSQL.ExecuteReaderAsync
                                While sdr.Read
                                    blnDoInsert = True
                                End While
                            End Using
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(procCheckSQL)
                            Return res
                        End Try

                        ' From here to the end of the loop the update and insert branches bind the
                        ' same values. Only the SQL text and the RecordDeleted default differ
                        ' between them.
                        If blnDoInsert = True Then
                            procUpdate.Parameters.Clear()
                            Try
                                procUpdate.Parameters.AddWithValue("@HireAssignment", [mod].HireAssignment.ToString)
                                procUpdate.Parameters.AddWithValue("@HireID", [mod].HireID.ToString)
                                procUpdate.Parameters.AddWithValue("@ResourceID", [mod].ResourceID.ToString)
                                procUpdate.Parameters.AddWithValue("@DateAssigned", CoreFunctions.SetSQLiteNullable([mod].DateAssigned, "DateTime"))
                                procUpdate.Parameters.AddWithValue("@DateProvided", CoreFunctions.SetSQLiteNullable([mod].DateProvided, "DateTime"))
                                procUpdate.Parameters.AddWithValue("@DateReturned", CoreFunctions.SetSQLiteNullable([mod].DateReturned, "DateTime"))
                                procUpdate.Parameters.AddWithValue("@DateReturnDue", CoreFunctions.SetSQLiteNullable([mod].DateReturnDue, "DateTime"))
                                procUpdate.Parameters.AddWithValue("@Notes", [mod].Notes)
                                ' When RecordInSync is True, the row is marked as synced:
                                ' ModifiedDateTime is cleared and LastSyncDateTime is set to now.
                                ' When it is False, the row is marked as a local change:
                                ' ModifiedDateTime is set to now and the model's own
                                ' LastSyncDateTime is kept.
                                If RecordInSync = True Then
                                    procUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    procUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    ' Timestamps are stored as local-time text in the yyyy-MM-dd
                                    ' HH:mm:ss.fff format, with millisecond precision. Zero-padded
                                    ' text in this order sorts the same way as the times it
                                    ' represents.
                                    procUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    procUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{[mod].LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await procUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                res.Success = False
                                res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(procUpdate)
                                Return res
                            End Try
                        Else
                            Try
                                procInsert.Parameters.Clear()
                                procInsert.Parameters.AddWithValue("@HireAssignment", [mod].HireAssignment.ToString)
                                procInsert.Parameters.AddWithValue("@HireID", [mod].HireID.ToString)
                                procInsert.Parameters.AddWithValue("@ResourceID", [mod].ResourceID.ToString)
                                procInsert.Parameters.AddWithValue("@DateAssigned", CoreFunctions.SetSQLiteNullable([mod].DateAssigned, "DateTime"))
                                procInsert.Parameters.AddWithValue("@DateProvided", CoreFunctions.SetSQLiteNullable([mod].DateProvided, "DateTime"))
                                procInsert.Parameters.AddWithValue("@DateReturned", CoreFunctions.SetSQLiteNullable([mod].DateReturned, "DateTime"))
                                procInsert.Parameters.AddWithValue("@DateReturnDue", CoreFunctions.SetSQLiteNullable([mod].DateReturnDue, "DateTime"))
                                procInsert.Parameters.AddWithValue("@Notes", [mod].Notes)
                                ' The sync stamping here uses the same rule as the update branch,
                                ' so inserted and updated rows carry the same markers.
                                If RecordInSync = True Then
                                    procInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    procInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    procInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    procInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{[mod].LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                ' Any exception inside this block records the insert command
                                ' through DocumentSQLiteCommand and returns at once, which leaves
                                ' the transaction uncommitted.
                                Await procInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                res.Success = False
                                res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(procInsert)
                                Return res
                            End Try

                        End If
                    Next

                Catch ex As Exception
                    ' Catches failures outside the per-command blocks; the connection string is
                    ' recorded instead of a command.
                    res.Success = False
                    res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    res.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                    Return res
                End Try
                ' This point is reached only when every model was written without error.
                Call txn.Commit()
            End Using
        End Using
        Return res
    End Function

    ''' <summary>
    ''' When RecordInSync is True, the row is removed outright. Otherwise the row is only flagged
    ''' with RecordDeleted = 1, so the lookups hide it while the row itself stays in the table.
    ''' </summary>
    Public Async Function DeleteHireAssignmentToSyncAsync(ByVal RecordInSync As Boolean, ByVal HireAssignment As Guid) As Task(Of ServerReplyContext)
        Dim res As New ServerReplyContext
        Dim strTable As String = "tblHireAssignment"
        If UseMasterDatabase = True Then
            strTable &= "Master"
        End If

        Using dbc As New DatabaseConnection
            Using txn As Microsoft.Data.Sqlite.SqliteTransaction = dbc.Connection.BeginTransaction(True)
                ' The choice between deleting and flagging follows the same meaning of
                ' RecordInSync that the upsert method uses.
                If RecordInSync = True Then
                    Using procDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & strTable & " where [HireAssignment] = @HireAssignment", dbc.Connection, txn)
                        procDelete.CommandType = CommandType.Text
                        Try
                            procDelete.Parameters.AddWithValue("@HireAssignment", HireAssignment.ToString)
                            Await procDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(procDelete)
                        End Try
                    End Using
                Else
                    ' The soft delete changes only the flag and leaves the modification timestamps
                    ' as they were.
                    Using procUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTable & " Set RecordDeleted = 1 where [HireAssignment] = @HireAssignment", dbc.Connection, txn)
                        procUpdate.CommandType = CommandType.Text
                        Try
                            procUpdate.Parameters.AddWithValue("@HireAssignment", HireAssignment.ToString)
                            Await procUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(procUpdate)
                        End Try
                    End Using
                End If
                txn.Commit()
            End Using
        End Using
        Return res
  End Function

    ''' <summary>
    ''' Applies the same delete-or-flag choice as the single-record method, using one IN clause for
    ''' the whole list of keys.
    ''' </summary>
    Public Async Function DeleteHireAssignmentListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncHireAssignmentGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim res As New ServerReplyContext
        Dim strTable As String = "tblHireAssignment"
        If UseMasterDatabase = True Then
            strTable &= "Master"
        End If

        ' The keys are built into quoted, comma-separated text instead of parameters. For two keys
        ' the result is 'k1','k2', which then fills In (...).
        Dim strGuid As String = ""
        For Each val As Guid In syncHireAssignmentGuids
            If strGuid <> "" Then
                strGuid &= ","
            End If
            ' Guid.ToString gives the same text form that the upsert stores, so each quoted key
            ' can match a stored row.
            strGuid &= "'" & val.ToString & "'"
        Next

        Using dbc As New DatabaseConnection
            Using txn As Microsoft.Data.Sqlite.SqliteTransaction = dbc.Connection.BeginTransaction(True)
                If RecordInSync = True Then
                    ' The statement is executed with no parameters, because every key is already
                    ' inside the SQL text.
                    Using procDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & strTable & " where [HireAssignment] In (" & strGuid & ")", dbc.Connection, txn)
                        procDelete.CommandType = CommandType.Text
                        Try
                            Await procDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(procDelete)
                        End Try
                    End Using
                Else
                    ' This is the flagging version of the statement above, with the same IN list.
                    Using procUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & strTable & " Set RecordDeleted = 1 where [HireAssignment] In (" & strGuid & ")", dbc.Connection, txn)
                        procUpdate.CommandType = CommandType.Text
                        Try
                            Await procUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            res.Success = False
                            res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(procUpdate)
                        End Try
                    End Using
                End If
                txn.Commit()
            End Using
        End Using
        Return res
    End Function

#End Region

#Region "Get methods"

    ''' <summary>
    ''' Runs LookupSQL with an optional extra filter and always keeps only rows where RecordDeleted
    ''' = 0. Each result row is mapped with ReadLookup.
    ''' </summary>
    Public Async Function HireAssignmentLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKHireAssignmentModel))
        Dim res As New ServerLKModelListReplyContext(Of LKHireAssignmentModel)
        Dim objects As New List(Of LKHireAssignmentModel)
        Dim forder As String = "tblHireAssignment"
        If UseMasterDatabase = True Then
            forder &= "Master"
        End If

        Dim strSQL As String = ""

        ' A sort order from the base class takes priority. Only an empty result falls back to
        ' ordering by the assignment table's HireID.
        Dim strOrder As String = GetLookupListSortOrder()
        If strOrder = "" Then
            strOrder = "order by " & forder & ".HireID"
        End If
        strSQL = LookupSQL()
        ' The RecordDeleted filter uses the master or local table name, so it has to agree with
        ' the table names in the SQL that TransformLookupSQL returns.
        If Predicate = "" Then
            strSQL &= " where " & forder & ".RecordDeleted = 0 " & strOrder
        Else
            ' The caller's predicate is wrapped in parentheses so that an OR inside it cannot
            ' escape the deleted filter. For example, a OR b becomes where (a OR b) and ...
            ' RecordDeleted = 0.
            strSQL &= " where (" & Predicate & ") and " & forder & ".RecordDeleted = 0 " & strOrder
        End If

        Using dbc As New DatabaseConnection
            Using procCMD As New Microsoft.Data.Sqlite.SqliteCommand(strSQL, dbc.Connection)
                Try
                    procCMD.CommandType = CommandType.Text
                    ' ModelList is assigned only after every row has been read. If the read fails,
                    ' the reply carries the error and no list.
                    Using sdr = Await procCMD.ExecuteReaderAsync
                        While sdr.Read
                            objects.Add(ReadLookup(sdr))
                        End While
                    End Using
                    res.ModelList = objects
                Catch ex As Exception
                    res.Success = False
                    res.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(procCMD)
                End Try
            End Using
        End Using
        Return res
    End Function

    ''' <summary>
    ''' Finds one assignment by key through the general lookup. Model is Nothing when no visible row
    ''' matches, and Success stays as the list call left it.
    ''' </summary>
    Public Async Function HireAssignmentLookupItemAsync(ByVal HireAssignment As Guid) As Task(Of ServerLKModelReplyContext(Of LKHireAssignmentModel))
        Dim res As New ServerLKModelReplyContext(Of LKHireAssignmentModel)
        Dim strTable As String = If(UseMasterDatabase, "tblHireAssignmentMaster", "tblHireAssignment")
        ' The GUID is formatted into the predicate in the same text form the table stores, and it
        ' is quoted as a string literal.
        Dim listRes As ServerLKModelListReplyContext(Of LKHireAssignmentModel) = Await HireAssignmentLookupAsync(String.Format(strTable & ".HireAssignment = '{0}'", HireAssignment))
        If listRes.Success Then
            res.Model = listRes.ModelList.FirstOrDefault
        Else
            ' Copies the list call's error context onto the single-item reply, with an empty
            ' message.
            res.SetError(listRes.ErrorContext, "")
        End If
        Return res
    End Function

    ''' <summary>
    ''' Returns every visible assignment for one hire, ordered the same way as the general lookup.
    ''' </summary>
    Public Async Function HireAssignmentLookupByHireIDAsync(ByVal HireID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireAssignmentModel))
    Dim strTable As String = If(UseMasterDatabase, "tblHireAssignmentMaster", "tblHireAssignment")
    Return Await HireAssignmentLookupAsync($"{strTable}.HireID = '{HireID}'")
  End Function

    ''' <summary>
    ''' Returns every visible assignment for one resource, built the same way as the hire filter
    ''' above.
    ''' </summary>
    Public Async Function HireAssignmentLookupByResourceIDAsync(ByVal ResourceID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKHireAssignmentModel))
        Dim strTable As String = If(UseMasterDatabase, "tblHireAssignmentMaster", "tblHireAssignment")
        Return Await HireAssignmentLookupAsync($"{strTable}.ResourceID = '{ResourceID}'")
    End Function


#End Region

#Region "Get methods with DateTime Predicate"

    ''' <summary>
    ''' Fetches assignments from the remote service instead of the local table. IncludeArchive,
    ''' Offset and Take are passed through as query values.
    ''' </summary>
    Public Async Function GetHireAssignmentModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of HireAssignmentModel))
    ' With the default values this builds IncludeArchive=False&Offset=0&Take=10000, because a
    ' Boolean is written as True or False.
    Dim strParameters = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await GetModelListAsync(Of HireAssignmentModel)("HireAssignment/GetHireAssignmentModelList", strParameters).ConfigureAwait(False)
  End Function

#End Region

#Region "GetUpdated"

    ''' <summary>
    ''' Fetches one assignment from the remote service by key. ConfigureAwait(False) here and in the
    ''' other remote calls means the continuation does not need to return to the caller's context.
    ''' </summary>
    Public Async Function GetHireAssignmentModelAsync(ByVal HireAssignment As Guid) As Task(Of ServerModelReplyContext(Of HireAssignmentModel))
    Dim strParameters = $"HireAssignment={HireAssignment.ToString}"
    Return Await GetModelAsync(Of HireAssignmentModel)("HireAssignment", strParameters).ConfigureAwait(False)
  End Function

#End Region

#Region "GetUpdatedByLinkType"

    ''' <summary>
    ''' The by-hire and by-resource fetches differ only in the route and in the single key they
    ''' send.
    ''' </summary>
    Public Async Function GetHireAssignmentModelListByHireIDAsync(ByVal HireID As Guid) As Task(Of ServerModelListReplyContext(Of HireAssignmentModel))
    Dim strParameters = $"HireID={HireID.ToString}"
    Return Await GetModelListAsync(Of HireAssignmentModel)("HireAssignment/GetHireAssignmentModelListByHireID", strParameters).ConfigureAwait(False)
  End Function

    Public Async Function GetHireAssignmentModelListByResourceIDAsync(ByVal ResourceID As Guid) As Task(Of ServerModelListReplyContext(Of HireAssignmentModel))
    Dim strParameters = $"ResourceID={ResourceID.ToString}"
    Return Await GetModelListAsync(Of HireAssignmentModel)("HireAssignment/GetHireAssignmentModelListByResourceID", strParameters).ConfigureAwait(False)
  End Function

#End Region

#Region "Update methods"

    ''' <summary>
    ''' Sends one model to the remote service and clears its change tracking only on success. After
    ''' a failure the model keeps its pending changes, so it can be sent again.
    ''' </summary>
    Public Async Function UpdateHireAssignmentModelAsync(ByVal HireAssignmentModel As HireAssignmentModel) As Task(Of ServerReplyContext)
    Dim res As ServerReplyContext = Await UpdateModelAsync(Of HireAssignmentModel)("HireAssignment", HireAssignmentModel).ConfigureAwait(False)
    ' AcceptAllChanges runs only on the model that was sent, and only after the server has
    ' accepted it.
    If res.Success Then HireAssignmentModel.AcceptAllChanges()
    Return res
  End Function

    ''' <summary>
    ''' An empty input list skips the server call and returns a new ServerReplyContext.
    ''' </summary>
    Public Async Function UpdateHireAssignmentModelListAsync(ByVal HireAssignmentModels As List(Of HireAssignmentModel)) As Task(Of ServerReplyContext)
    Dim res As New ServerReplyContext
    If HireAssignmentModels.Count > 0 Then
      ' Only added, modified or deleted models are sent. Unchanged models in the input are left
      ' out and keep their state. If none of them changed, the filtered list sent to the server is
      ' empty.
      Dim UpdModelList As List(Of HireAssignmentModel) = HireAssignmentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
      ' Only the models that were sent have their changes accepted on success, and the server's
      ' reply becomes the method's result.
      Dim res2 As ServerReplyContext = Await UpdateModelListAsync(Of HireAssignmentModel)("HireAssignment", UpdModelList).ConfigureAwait(False)
      If res2.Success Then
        For Each m As HireAssignmentModel In UpdModelList
          m.AcceptAllChanges()
        Next
      End If
      res = res2
    End If
    Return res
  End Function

#End Region

#Region "GetToSync Records"

    ''' <summary>
    ''' Hands every paging, customer, owner and split-mode argument to the base class helper,
    ''' together with the HireAssignment route, so records changed since LastSyncDateTime can be
    ''' pulled for local sync.
    ''' </summary>
    Public Async Function GetHireAssignmentToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid,
                                            ByVal Owner As Guid, ByVal SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of HireAssignmentModel))
        Return Await GetToSyncAsync(Of HireAssignmentModel)("HireAssignment", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

#End Region

End Class
