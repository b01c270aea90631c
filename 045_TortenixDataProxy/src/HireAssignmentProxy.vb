' Keeps a local SQLite table of hire assignments in step with the server, and passes list, get and
' update requests to server endpoints through the base-class helpers. Every method that touches
' the local table first calls ValidateLocalTable. That call drops and rebuilds the table when its
' recorded schema version is not 1 or the table is missing, then records the table name so the
' check runs once per name. The sync methods upsert, hard-delete or soft-delete rows and stamp
' ModifiedDateTime or LastSyncDateTime according to RecordInSync. The lookup methods query through
' LookupSQL, which joins hire and contact data, and map each row with ReadLookup. A UseMaster flag
' switches every local operation to the table whose name ends in "Master".
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Linq
Public Class HireAssignmentProxy
    Inherits TortenixBaseProxy

#Region "constructor"
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Me. is required because the parameter has the same name as the inherited APIKey property and
    ''' would otherwise shadow it, turning this into a self-assignment.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub
#End Region

#Region "ValidateLocalTable"
    ''' <summary>
    ''' Ensures the local table exists at schema version 1 before any read or write. ReplyObject is
    ''' True when the table was already valid and False when this call created or rebuilt it. A
    ''' failed reply carries the error context of whichever step failed first. Steps after a failure
    ''' are not run.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim vResult As New ServerObjectReplyContext(Of Boolean)
        vResult.ReplyObject = True
        Dim vTableName As String = "tblHireAssignment"
        ' For example, UseMasterDatabase = True gives "tblHireAssignmentMaster". The master and
        ' non-master tables are validated and versioned separately.
        If UseMasterDatabase Then vTableName &= "Master"
        ' ValidatedObjectList caches names that passed. Later calls for the same name skip every
        ' database round trip and return Success with ReplyObject True.
        If Not LocalDatabase.ValidatedObjectList.Contains(vTableName) Then
            ' The schema version this code writes. If the CREATE statements below change, this
            ' value and the literal 1 written to tblSyncTables must change with it, or existing
            ' tables will not be rebuilt.
            Dim vdefaultVersionNo As Integer = 1
            'Check version of the table
            Dim vTableVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(vTableName)
            ' The version lookup failed, so its error is re-wrapped as a Boolean reply carrying
            ' False and returned before anything is dropped.
            If Not vTableVersionNo.Success Then
                vResult = vTableVersionNo.asServerObjectReplyContext(Of Boolean)(False)
                Return vResult
            End If
            Dim vTableExistsResult As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(vTableName)
            If Not vTableExistsResult.Success Then
                Return vTableExistsResult
            End If
            ' The table is rebuilt when the version differs or the table is missing. Stored 2 with
            ' the table present: drop, create, update the version row. Stored -1 with no table:
            ' create and insert a version row. Stored 1 with the table present: skip straight to
            ' caching the name.
            If vTableVersionNo.ReplyObject <> vdefaultVersionNo OrElse Not vTableExistsResult.ReplyObject Then
                If vTableExistsResult.ReplyObject Then
                    ' Dropping discards every local row. This is why the caller is told through
                    ' ReplyObject = False that the table was rebuilt.
                    Dim vDropResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & vTableName)
                    If Not vDropResult.Success Then
                        vResult.Success = False
                        vResult.ErrorContext = vDropResult.ErrorContext
                        Return vResult
                    End If
                End If
                Dim vSB As Text.StringBuilder
                'OK to do it, recreate the table
                vSB = New Text.StringBuilder
                ' HireAssignment is the text primary key holding the GUID string. RecordDeleted is
                ' the soft-delete flag that every lookup filters on. ModifiedDateTime and
                ' LastSyncDateTime are written by the sync methods.
                vSB.AppendLine("CREATE TABLE " & vTableName & "(")
                vSB.AppendLine("  [HireAssignment] [text]  Not NULL Primary Key, ")
                vSB.AppendLine("  [HireID] [text]  Not NULL, ")
                vSB.AppendLine("  [ResourceID] [text]  Not NULL, ")
                vSB.AppendLine("  [DateProvided] [datetime]  NULL, ")
                vSB.AppendLine("  [DateReturned] [datetime]  NULL, ")
                vSB.AppendLine("  [DateReturnDue] [datetime]  NULL, ")
                vSB.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
                vSB.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                vSB.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                vSB.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim vCreateResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(vSB.ToString)
                If Not vCreateResult.Success Then
                    vResult.Success = False
                    vResult.ErrorContext = vCreateResult.ErrorContext
                    Return vResult
                End If
                vSB = New Text.StringBuilder
                ' Supports the HireID filter and the default HireID ordering used by the lookup
                ' methods.
                vSB.AppendLine("CREATE INDEX " & vTableName & "_HireID On " & vTableName & " (HireID)")
                vCreateResult = LocalDatabase.ExecuteLocalSQL(vSB.ToString)
                If Not vCreateResult.Success Then
                    vResult.Success = False
                    vResult.ErrorContext = vCreateResult.ErrorContext
                    Return vResult
                End If
                vSB = New Text.StringBuilder
                ' Supports the ResourceID filter in HireAssignmentLookupByResourceIDAsync.
                vSB.AppendLine("CREATE INDEX " & vTableName & "_ResourceID On " & vTableName & " (ResourceID)")
                vCreateResult = LocalDatabase.ExecuteLocalSQL(vSB.ToString)
                If Not vCreateResult.Success Then
                    vResult.Success = False
                    vResult.ErrorContext = vCreateResult.ErrorContext
                    Return vResult
                End If
                ' A version of -1 is handled as "no row in tblSyncTables yet", so a row is
                ' inserted. Any other value already has a row, which is updated to 1.
                If vTableVersionNo.ReplyObject = -1 Then
                    'Add version no table
                    vCreateResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & vTableName & "',1)")
                    If Not vCreateResult.Success Then
                        vResult.Success = False
                        vResult.ErrorContext = vCreateResult.ErrorContext
                        Return vResult
                    End If
                Else
                    vCreateResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & vTableName & "'")
                    If Not vCreateResult.Success Then
                        vResult.Success = False
                        vResult.ErrorContext = vCreateResult.ErrorContext
                        Return vResult
                    End If
                End If
                ' Signals to callers that the table is new and empty.
                vResult.ReplyObject = False
            End If
            ' Reached only when every step succeeded, because each failure returns before this
            ' point. A failed validation is therefore retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(vTableName)
        End If
        Return vResult
    End Function
#End Region

#Region "ReadLookup"
    ''' <summary>
    ''' Maps the current row of a LookupSQL result to an LKHireAssignmentModel. It expects exactly
    ''' the column aliases that LookupSQL produces.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKHireAssignmentModel
        Dim vItem As New LKHireAssignmentModel
        ' The key is stored as text, so it is parsed back into a Guid. A value that is not a GUID
        ' string makes Guid.Parse throw, and the calling lookup's catch reports it.
        vItem.HireAssignment = Guid.Parse(sdr("HireAssignment"))
        vItem.DateProvided = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DateProvided"), "DateTime")
        vItem.DateReturnDue = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DateReturnDue"), "DateTime")
        vItem.DateReturned = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("DateReturned"), "DateTime")
        ' HireType, FirstName and ContactName are read without null handling, so these columns
        ' must be non-null in every joined row.
        vItem.HireType = sdr("HireType")
        ' The pupil columns come from a left join and are null when the hire has no matching pupil
        ' contact. They therefore go through ReadSQLiteNullable.
        vItem.PupilFirstName = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("PupilFirstName"), "String")
        vItem.PupilLastName = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("PupilLastName"), "String")
        vItem.FirstName = sdr("FirstName")
        vItem.ContactName = sdr("ContactName")
        Return vItem
    End Function
#End Region

#Region "LookupSQL"
    ''' <summary>
    ''' Builds the base lookup query with no WHERE clause. Callers append their own filter and the
    ''' RecordDeleted condition, then hand the text and flag to TransformLookupSQL.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        ' ContactName takes the hirer's LastName when Individual is 1 and the hirer's ContactName
        ' otherwise. Pupil names are aliased so they do not clash with the hirer's FirstName.
        Return TransformLookupSQL("select	HireAssignment,
DateProvided,
DateReturnDue,
DateReturned,
HireType,
P.FirstName as PupilFirstName,
P.LastName as PupilLastName,
H.FirstName,
Case h.Individual
when 1 then H.LastName
else H.ContactName
end as ContactName
from tblHireAssignment
inner join tblHire on tblHire.HireID=tblHireAssignment.HireID
inner join tblContact H on H.ContactID=HirerID
left join tblContact P on P.ContactID=PupilID", UseMasterDatabase)
    End Function
#End Region

#Region "Get"
    ''' <summary>
    ''' Server-side paged list. For example IncludeArchive True, Offset 0, Take 50 becomes
    ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Async Function GetHireAssignmentListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireAssignmentModel))
        Dim vParameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of HireAssignmentModel)("HireAssignment/GetHireAssignmentListAsync", vParameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one assignment from the server by its key. The Guid is formatted into the query
    ''' string in its standard hyphenated form.
    ''' </summary>
    Public Async Function GetHireAssignmentAsync(HireAssignment As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of HireAssignmentModel))
        Dim vParameters As String = String.Format("HireAssignment={0}", HireAssignment)
        Return Await GetAsync(Of HireAssignmentModel)("HireAssignment", vParameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Server-side list of assignments for one hire, keyed by HireID.
    ''' </summary>
    Public Async Function GetHireAssignmentByHireIDAsync(HireID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireAssignmentModel))
        Dim vParameters As String = String.Format("HireID={0}", HireID)
        Return Await GetListAsync(Of HireAssignmentModel)("HireAssignment/GetHireAssignmentByHireIDAsync", vParameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Server-side list of assignments for one resource, keyed by ResourceID.
    ''' </summary>
    Public Async Function GetHireAssignmentByResourceIDAsync(ResourceID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireAssignmentModel))
        Dim vParameters As String = String.Format("ResourceID={0}", ResourceID)
        Return Await GetListAsync(Of HireAssignmentModel)("HireAssignment/GetHireAssignmentByResourceIDAsync", vParameters, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "Update"
    ''' <summary>
    ''' Sends one model to the server. AcceptAllChanges runs only on success, so a failed send
    ''' leaves the model's change tracking as it was for a retry.
    ''' </summary>
    Public Async Function UpdateHireAssignmentAsync(HireAssignmentModel As HireAssignmentModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim vResult As ServerReplyContext
        vResult = Await UpdateAsync("HireAssignment", HireAssignmentModel, UseMaster).ConfigureAwait(False)
        If vResult.Success Then HireAssignmentModel.AcceptAllChanges()
        Return vResult
    End Function

    ''' <summary>
    ''' Sends only the models with pending changes to the server. After a successful send it clears
    ''' change tracking on exactly those models, leaving any unchanged models untouched.
    ''' </summary>
    Public Async Function UpdateHireAssignmentListAsync(HireAssignmentModels As List(Of HireAssignmentModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim vResult As ServerReplyContext
        If HireAssignmentModels.Count > 0 Then
            ' Keeps added, modified and deleted models. With five models of which two are
            ' modified, only those two are sent.
            Dim vUpdateHireAssignmentModels As List(Of HireAssignmentModel) = HireAssignmentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            vResult = Await UpdateListAsync("HireAssignment", vUpdateHireAssignmentModels, UseMaster)
            If vResult.Success Then
                For Each vItem As HireAssignmentModel In vUpdateHireAssignmentModels
                    vItem.AcceptAllChanges()
                Next
            End If
            Return vResult
        End If
        ' An empty input list makes no server call and returns a newly constructed reply context.
        Return New ServerReplyContext
    End Function
#End Region

#Region "UpdateToSync"

    ''' <summary>
    ''' Validates the local table, then asks GetToSyncAsync for a page of records changed since
    ''' LastSyncDateTime.
    ''' </summary>
    Public Async Function GetHireAssignmentToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncHireAssignmentModel))
        Dim vResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vResult.Success Then
            ' ReplyObject is False when validation has just rebuilt the table, which lets
            ' GetToSyncAsync know the local copy is empty.
            Return Await GetToSyncAsync(Of syncHireAssignmentModel)("HireAssignment", vResult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' Validation failed, so its error context is copied into a list reply of the type this
            ' method returns.
            Dim vRes As New ServerLKModelListReplyContext(Of syncHireAssignmentModel)
            vRes.SetError(vResult.ErrorContext, "")
            Return vRes
        End If
    End Function

    ''' <summary>
    ''' Single-record form that wraps the model in a one-item list so both paths share the same
    ''' upsert logic.
    ''' </summary>
    Public Async Function UpdateHireAssignmentToSyncAsync(RecordInSync As Boolean, syncHireAssignmentModel As syncHireAssignmentModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateHireAssignmentListToSyncAsync(RecordInSync, New List(Of syncHireAssignmentModel)() From {syncHireAssignmentModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each sync model into the local table. It checks whether the key exists, then runs
    ''' the prepared UPDATE or INSERT. Items are processed in list order. The first failing item
    ''' returns its error at once, and items already written stay written because no transaction
    ''' wraps the loop.
    ''' </summary>
    Public Async Function UpdateHireAssignmentListToSyncAsync(RecordInSync As Boolean, syncHireAssignmentModels As List(Of syncHireAssignmentModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vRes.Success Then
            Return vRes.ToServerReplyContext
        End If
        Dim vTableName As String = "tblHireAssignment"
        If UseMasterDatabase Then vTableName &= "Master"
        ' The three commands are created once and reused for every item. Each item clears and
        ' re-adds its parameters before executing.
        Dim vCmd As New SqliteCommand("Select [HireAssignment] from " & vTableName & " where HireAssignment = @HireAssignment", LocalDatabase.LocalDatabaseConnection)
        vCmd.CommandType = CommandType.Text
        ' RecordDeleted is not set here, so updating a soft-deleted row keeps it soft-deleted.
        Dim vUpdateCmd As New SqliteCommand("Update " & vTableName & " Set [HireAssignment] = @HireAssignment,[HireID] = @HireID,[ResourceID] = @ResourceID,[DateProvided] = @DateProvided,[DateReturned] = @DateReturned,[DateReturnDue] = @DateReturnDue,[Notes] = @Notes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [HireAssignment]= @HireAssignment", LocalDatabase.LocalDatabaseConnection)
        vUpdateCmd.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted = 0.
        Dim vInsertCmd As New SqliteCommand("Insert into " & vTableName & "([HireAssignment],[HireID],[ResourceID],[DateProvided],[DateReturned],[DateReturnDue],[Notes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@HireAssignment,@HireID,@ResourceID,@DateProvided,@DateReturned,@DateReturnDue,@Notes,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        vInsertCmd.CommandType = CommandType.Text
        Dim vResponse As New ServerReplyContext
        Try
            For Each vItem In syncHireAssignmentModels
                Dim vRecordExists As Boolean = False
                ' When LocalDatabase reports a new database, the existence query is skipped and
                ' every item goes to the INSERT path.
                If LocalDatabase.IsNewDatabase Then
                    vRecordExists = False
                Else
                    vCmd.Parameters.Clear()
                    vCmd.Parameters.AddWithValue("@HireAssignment", vItem.HireAssignment.ToString)
                    Try
                        ' Any returned row marks the key as present. A missing key reads no rows,
                        ' leaving the flag False.
                        Using sdr = Await vCmd.ExecuteReaderAsync
                            While sdr.Read
                                vRecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        vResponse.Success = False
                        vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCmd)
                        ' Returning from inside the outer Try still runs its Finally, so all three
                        ' commands are disposed.
                        Return vResponse
                    End Try
                End If
                If vRecordExists Then
                    'update
                    vUpdateCmd.Parameters.Clear()
                    Try
                        vUpdateCmd.Parameters.AddWithValue("@HireAssignment", vItem.HireAssignment.ToString)
                        vUpdateCmd.Parameters.AddWithValue("@HireID", vItem.HireID.ToString)
                        vUpdateCmd.Parameters.AddWithValue("@ResourceID", vItem.ResourceID.ToString)
                        vUpdateCmd.Parameters.AddWithValue("@DateProvided", ProxyHelper.SetSQLiteNullable(vItem.DateProvided, "DateTime"))
                        vUpdateCmd.Parameters.AddWithValue("@DateReturned", ProxyHelper.SetSQLiteNullable(vItem.DateReturned, "DateTime"))
                        vUpdateCmd.Parameters.AddWithValue("@DateReturnDue", ProxyHelper.SetSQLiteNullable(vItem.DateReturnDue, "DateTime"))
                        vUpdateCmd.Parameters.AddWithValue("@Notes", vItem.Notes)
                        ' RecordInSync True means the row matches the server: ModifiedDateTime is
                        ' cleared and LastSyncDateTime is set to now. False marks a pending local
                        ' change: ModifiedDateTime is now, and the item's own LastSyncDateTime is
                        ' kept.
                        If RecordInSync Then
                            vUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Timestamps are written as "yyyy-MM-dd HH:mm" text, so seconds are
                            ' dropped and two changes within the same minute get equal stamps.
                            vUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            vUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            ' With RecordInSync False, the item's own LastSyncDateTime is written
                            ' back unchanged, in the same minute format.
                            vUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", vItem.LastSyncDateTime))
                        End If
                        Await vUpdateCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        vResponse.Success = False
                        vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vUpdateCmd)
                        Return vResponse
                    End Try
                Else
                    'insert
                    Try
                        ' The insert path mirrors the update path's parameters and timestamp
                        ' rules, so the two must be kept in step when columns change.
                        vInsertCmd.Parameters.Clear()
                        vInsertCmd.Parameters.AddWithValue("@HireAssignment", vItem.HireAssignment.ToString)
                        vInsertCmd.Parameters.AddWithValue("@HireID", vItem.HireID.ToString)
                        vInsertCmd.Parameters.AddWithValue("@ResourceID", vItem.ResourceID.ToString)
                        vInsertCmd.Parameters.AddWithValue("@DateProvided", ProxyHelper.SetSQLiteNullable(vItem.DateProvided, "DateTime"))
                        vInsertCmd.Parameters.AddWithValue("@DateReturned", ProxyHelper.SetSQLiteNullable(vItem.DateReturned, "DateTime"))
                        vInsertCmd.Parameters.AddWithValue("@DateReturnDue", ProxyHelper.SetSQLiteNullable(vItem.DateReturnDue, "DateTime"))
                        vInsertCmd.Parameters.AddWithValue("@Notes", vItem.Notes)
                        If RecordInSync Then
                            vInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            vInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            vInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            vInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", vItem.LastSyncDateTime))
                        End If
                        Await vInsertCmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        vResponse.Success = False
                        vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vInsertCmd)
                        Return vResponse
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches anything outside the per-command handlers, such as a failure in enumerating
            ' the list, and reports the connection string instead of a command.
            vResponse.Success = False
            vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            vResponse.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit, including the early returns above.
            vCmd.Dispose()
            vUpdateCmd.Dispose()
            vInsertCmd.Dispose()
        End Try
        Return vResponse
    End Function
#End Region

#Region "Delete"

    ''' <summary>
    ''' Removes one assignment locally. RecordInSync True deletes the row outright. False only flags
    ''' it as deleted so the removal can still be reported for sync.
    ''' </summary>
    Public Async Function DeleteHireAssignmentToSyncAsync(RecordInSync As Boolean, HireAssignment As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vRes.Success Then
            Return vRes.ToServerReplyContext
        End If
        Dim vTableName As String = "tblHireAssignment"
        If UseMasterDatabase Then vTableName &= "Master"
        Dim vResponse As New ServerReplyContext
        ' A hard delete is used once the server already agrees, since no pending change needs to
        ' be kept.
        If RecordInSync Then
            Using vDeleteCmd As New SqliteCommand("Delete from " & vTableName & " where [HireAssignment] = @HireAssignment", LocalDatabase.LocalDatabaseConnection)
                vDeleteCmd.CommandType = CommandType.Text
                Try
                    vDeleteCmd.Parameters.AddWithValue("@HireAssignment", HireAssignment.ToString)
                    Await vDeleteCmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    ' Errors are recorded on the reply rather than returned early, so the method
                    ' always reaches the single return at the end.
                    vResponse.Success = False
                    vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vDeleteCmd)
                End Try
            End Using
        Else
            'Update the record
            Using vUpdateCmd As New SqliteCommand("Update " & vTableName & " Set RecordDeleted=1 where [HireAssignment] = @HireAssignment", LocalDatabase.LocalDatabaseConnection)
                ' Setting RecordDeleted = 1 hides the row from every lookup, because all of them
                ' filter on RecordDeleted = 0, while leaving it in the table.
                vUpdateCmd.CommandType = CommandType.Text
                Try
                    vUpdateCmd.Parameters.AddWithValue("@HireAssignment", HireAssignment.ToString)
                    Await vUpdateCmd.ExecuteNonQueryAsync()
                Catch ex As Exception
                    vResponse.Success = False
                    vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vUpdateCmd)
                End Try
            End Using
        End If
        ' Success unless the delete or update command raised an exception. Matching zero rows is
        ' not treated as an error.
        Return vResponse
    End Function

    ''' <summary>
    ''' Batch form of DeleteHireAssignmentToSyncAsync that acts on all keys in a single statement
    ''' instead of one per key.
    ''' </summary>
    Public Async Function DeleteHireAssignmentListToSyncAsync(RecordInSync As Boolean, syncHireAssignmentGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vRes.Success Then
            Return vRes.ToServerReplyContext
        End If
        Dim vTableName As String = "tblHireAssignment"
        If UseMasterDatabase Then vTableName &= "Master"
        Dim vGuids As String = ""
        ' Builds a quoted, comma-separated IN list. Two GUIDs a and b give "'a','b'". The keys use
        ' Guid.ToString, the same form stored by the sync upsert.
        For Each vItem In syncHireAssignmentGuids
            If vGuids <> "" Then vGuids &= ","
            vGuids &= "'" & vItem.ToString & "'"
        Next
        Dim vResponse As New ServerReplyContext
        If RecordInSync Then
            Dim vDeleteCmd As New SqliteCommand("Delete from " & vTableName & " where [HireAssignment] In (" & vGuids & ")", LocalDatabase.LocalDatabaseConnection)
            vDeleteCmd.CommandType = CommandType.Text
            Try
                Await vDeleteCmd.ExecuteNonQueryAsync()
            Catch ex As Exception
                vResponse.Success = False
                vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vDeleteCmd)
            Finally
                ' The command is created without Using here, so Finally is what disposes it on
                ' both success and failure.
                vDeleteCmd.Dispose()
            End Try
        Else
            'Update the record
            Dim vUpdateCmd As New SqliteCommand("Update " & vTableName & " Set RecordDeleted=1 where [HireAssignment] In (" & vGuids & ")", LocalDatabase.LocalDatabaseConnection)
            vUpdateCmd.CommandType = CommandType.Text
            Try
                Await vUpdateCmd.ExecuteNonQueryAsync()
            Catch ex As Exception
                vResponse.Success = False
                vResponse.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                vResponse.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vUpdateCmd)
            Finally
                vUpdateCmd.Dispose()
            End Try
        End If
        Return vResponse
    End Function
#End Region


#Region "Lookup"
    ''' <summary>
    ''' Returns every non-deleted assignment through LookupSQL. It applies an optional SQL predicate
    ''' and the configured sort order, falling back to HireID order.
    ''' </summary>
    Public Async Function HireAssignmentLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKHireAssignmentModel))
        Dim vResult As New ServerLKModelListReplyContext(Of LKHireAssignmentModel)
        Dim vRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim vTableName As String = "tblHireAssignment"
        If UseMasterDatabase Then vTableName &= "Master"
        If vRes.Success Then
            Dim vSQL As String = ""
            Dim vOrderBy As String = GetLookupListSortOrder()
            ' An empty sort setting falls back to ordering by HireID on the table selected by
            ' UseMasterDatabase.
            If vOrderBy = "" Then vOrderBy = "order by " & vTableName & ".HireID"
            vSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                ' No predicate means every row not flagged as deleted is returned.
                vSQL &= " where " & vTableName & ".RecordDeleted = 0 " & vOrderBy
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' RecordDeleted filter. "a=1 or b=2" becomes "(a=1 or b=2) and ... RecordDeleted =
                ' 0".
                vSQL &= " where (" & Predicate & ") and " & vTableName & ".RecordDeleted = 0 " & vOrderBy
            End If
            Using vCmd As New SqliteCommand(vSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    vCmd.CommandType = CommandType.Text
                    Using sdr = Await vCmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row is mapped by ReadLookup. A row that fails mapping ends the
                            ' loop and is reported by the catch below.
                            vResult.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return vResult
                Catch ex As Exception
                    vResult.Success = False
                    vResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    vResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCmd)
                    Return vResult
                End Try
            End Using
        Else
            ' Validation failed, so no query is run and the validation error is returned.
            vResult.Success = False
            vResult.ErrorContext = vRes.ErrorContext
        End If
        Return vResult
    End Function

    ''' <summary>
    ''' Looks up one non-deleted assignment by key through the same joined query as the list
    ''' lookups.
    ''' </summary>
    Public Async Function HireAssignmentLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKHireAssignmentModel))
        Dim vResult As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vResult.Success Then
            Return New ServerLKModelReplyContext(Of LKHireAssignmentModel) With {.Success = False, .ErrorContext = vResult.ErrorContext}
        End If
        Dim vTableName As String = "tblHireAssignment"
        If UseMasterDatabase Then vTableName &= "Master"
        Dim vRes As New ServerLKModelReplyContext(Of LKHireAssignmentModel)
        ' String.Format fills {0} with the key, so the LookupSQL text must not contain braces of
        ' its own. The shown text has none.
        Using vCmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) &
            " where HireAssignment = '{0}' and " & vTableName & ".RecordDeleted=0 ",
                                                    ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                vCmd.CommandType = CommandType.Text
                Using sdr = Await vCmd.ExecuteReaderAsync
                    ' If several rows match, the last one wins. If none match, Model is left as
                    ' the reply context initialised it and the reply still succeeds.
                    While sdr.Read
                        vRes.Model = ReadLookup(sdr)
                    End While
                End Using
                Return vRes
            Catch ex As Exception
                vRes.Success = False
                vRes.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                vRes.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCmd)
                Return vRes
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Lists the non-deleted assignments for one hire, sorted like the general lookup.
    ''' </summary>
    Public Async Function HireAssignmentLookupByHireIDAsync(HireID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireAssignmentModel))
        Dim vResult As New ServerModelListReplyContext(Of LKHireAssignmentModel)
        Dim vRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vRes.Success Then
            vResult.Success = False
            vResult.ErrorContext = vRes.ErrorContext
            Return vResult
        End If
        Dim vTableName As String = "tblHireAssignment"
        If UseMasterDatabase Then vTableName &= "Master"
        Dim vSQL As String = ""
        Dim vOrderBy As String = GetLookupListSortOrder()
        If vOrderBy = "" Then vOrderBy = "order by " & vTableName & ".HireID"
        vSQL = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by String.Format below. HireID is qualified with the table
        ' name because tblHire also has a HireID column and an unqualified name would be
        ' ambiguous.
        vSQL &= " where " & vTableName & ".HireID = '{0}' and " & vTableName & ".RecordDeleted=0 " & vOrderBy
        ' Formatting a Guid through {0} yields the same hyphenated string that ToString stored, so
        ' the text comparison matches.
        Using vCmd As New SqliteCommand(String.Format(vSQL, HireID), LocalDatabase.LocalDatabaseConnection)
            Try
                vCmd.CommandType = CommandType.Text
                Using sdr = Await vCmd.ExecuteReaderAsync
                    While sdr.Read
                        vResult.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return vResult
            Catch ex As Exception
                vResult.Success = False
                vResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                vResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCmd)
                Return vResult
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Lists the non-deleted assignments for one resource, sorted like the general lookup.
    ''' </summary>
    Public Async Function HireAssignmentLookupByResourceIDAsync(ResourceID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireAssignmentModel))
        Dim vResult As New ServerModelListReplyContext(Of LKHireAssignmentModel)
        Dim vRes As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not vRes.Success Then
            vResult.Success = False
            vResult.ErrorContext = vRes.ErrorContext
            Return vResult
        End If
        Dim vTableName As String = "tblHireAssignment"
        If UseMasterDatabase Then vTableName &= "Master"
        Dim vSQL As String = ""
        Dim vOrderBy As String = GetLookupListSortOrder()
        If vOrderBy = "" Then vOrderBy = "order by " & vTableName & ".HireID"
        vSQL = LookupSQL(UseMasterDatabase)
        ' ResourceID is left unqualified, which works because in the shown query only the
        ' hire-assignment table has that column.
        vSQL &= " where ResourceID = '{0}' and " & vTableName & ".RecordDeleted=0 " & vOrderBy
        Using vCmd As New SqliteCommand(String.Format(vSQL, ResourceID), LocalDatabase.LocalDatabaseConnection)
            Try
                vCmd.CommandType = CommandType.Text
                Using sdr = Await vCmd.ExecuteReaderAsync
                    While sdr.Read
                        vResult.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return vResult
            Catch ex As Exception
                vResult.Success = False
                vResult.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                vResult.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCmd)
                Return vResult
            End Try
        End Using
    End Function

#End Region


End Class
