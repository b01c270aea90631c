' Reads and writes hire records in two places: on the server through the inherited list, get,
' update and sync helpers, and in a local SQLite table named tblHire, or tblHireMaster when the
' master flag is set. Every local read or write first calls ValidateLocalTable, which rebuilds the
' table when its recorded schema version is not the current one. Sync writes upsert rows and
' delete them either outright or by setting RecordDeleted. Lookups join the hire table to
' tblResourceGroup and tblContact and turn each row into an LKHireModel through ReadLookup.
' Failures come back inside reply contexts and are not thrown.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Data.Common
Imports System.Net.Http

''' <summary>
''' Proxy for hire records. It calls the server through the TortenixBaseProxy helpers and keeps an
''' offline copy in tblHire, or in tblHireMaster when UseMasterDatabase is set.
''' </summary>
Public Class HireProxy
  Inherits TortenixBaseProxy

  ''' <summary>
  ''' Creates the proxy without setting APIKey in this class.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Runs the base constructor first and then stores the key on the inherited APIKey member.
  ''' </summary>
  Public Sub New(APIKey As String)
    MyBase.New()
    Me.APIKey = APIKey
  End Sub 'New

  ''' <summary>
  ''' Makes sure the local hire table exists with the current schema. The check runs at most once
  ''' per table name for each LocalDatabase.ValidatedObjectList. ReplyObject is True when the table
  ''' was already current and False when it was dropped and rebuilt or created. Success is False
  ''' when any local step fails, and ErrorContext then holds the cause. A failed run does not record
  ''' the table name, so the next call tries again.
  ''' </summary>
  Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim tmpServerObjectReplyContext As New ServerObjectReplyContext(Of Boolean)
    tmpServerObjectReplyContext.ReplyObject = True
    ' This is the schema version stored in tblSyncTables. If the stored number is anything else,
    ' the table is dropped and rebuilt, so raise this number whenever the CREATE TABLE or index
    ' statements below change.
    Dim CurrentVersionNo As Integer = 13
    Dim TableName As String = "tblHire"
    Dim TableVlidationMaybeOutofScope As ServerObjectReplyContext(Of Boolean)
    Dim DBVersionNoMaybeOutofScope As ServerObjectReplyContext(Of Integer)
    Dim sb As System.Text.StringBuilder

    ' The master copy uses the same schema under a different name. With the flag set, "tblHire"
    ' becomes "tblHireMaster", and that name is used for the table, its index names and its
    ' tblSyncTables row.
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")
    ' Once a table name is in ValidatedObjectList, the method skips all database work and returns
    ' the initial reply: Success as constructed and ReplyObject True.
    If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
      DBVersionNoMaybeOutofScope = LocalDatabase.GetLocalObjectVersionNo(TableName)
      ' If the version lookup fails, the result is converted to a Boolean reply and returned. The
      ' table is left untouched and is not marked as validated.
      If DBVersionNoMaybeOutofScope.Success = False Then
        tmpServerObjectReplyContext = DBVersionNoMaybeOutofScope.asServerObjectReplyContext(Of Boolean)(False)
        Return tmpServerObjectReplyContext
      Else
        ' Check if table exists
        TableVlidationMaybeOutofScope = LocalDatabase.TableExists(TableName)
        ' A failed existence check is returned as it is. The caller gets its Success, ErrorContext
        ' and ReplyObject.
        If TableVlidationMaybeOutofScope.Success = False Then
          Return TableVlidationMaybeOutofScope
        Else
          ' A rebuild happens when the stored version differs or the table is missing. For
          ' example, a stored version of 12 with the table present leads to drop, create, seven
          ' indexes, a version update to 13, and ReplyObject False. A stored version of 13 with
          ' the table present skips this block and keeps ReplyObject True.
          If DBVersionNoMaybeOutofScope.ReplyObject <> CurrentVersionNo OrElse TableVlidationMaybeOutofScope.ReplyObject = False Then
            Dim InnertmpServerReplyContext As ServerReplyContext
            ' The table is dropped only when it exists. Dropping a missing table would make
            ' ExecuteLocalSQL fail and stop the rebuild.
            If TableVlidationMaybeOutofScope.ReplyObject = True Then
              InnertmpServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
              If InnertmpServerReplyContext.Success = False Then
                tmpServerObjectReplyContext.Success = False
                tmpServerObjectReplyContext.ErrorContext = InnertmpServerReplyContext.ErrorContext
                Return tmpServerObjectReplyContext
              End If
            End If
            ' The column list must match the update and insert statements in
            ' UpdateHireListToSyncAsync and the columns read by ReadLookup. HireID is the primary
            ' key and holds the Guid text form. RecordDeleted drives the soft-delete filter used
            ' by the lookups.
            sb = New System.Text.StringBuilder()
            sb.AppendLine(String.Concat("CREATE TABLE " & TableName & "("))
            sb.AppendLine("  [HireID] [text]  Not NULL Primary Key, ")
            sb.AppendLine("  [ApplicationDate] [datetime]  Not NULL, ")
            sb.AppendLine("  [AcceptedDate] [datetime]  NULL, ")
            sb.AppendLine("  [CancelledDate] [datetime]  NULL, ")
            sb.AppendLine("  [ServiceType] [text]  Not NULL, ")
            sb.AppendLine("  [HireType] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [HireNotes] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [AdditionalInformationForm] [text]  NULL, ")
            sb.AppendLine("  [AdditionalInformationXML] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [ResourceGroup] [text]  Not NULL, ")
            sb.AppendLine("  [Quantity] [int]  Not NULL, ")
            sb.AppendLine("  [Booker] [text]  NULL, ")
            sb.AppendLine("  [HirerID] [text]  Not NULL, ")
            sb.AppendLine("  [PupilID] [text]  NULL, ")
            sb.AppendLine("  [ApplyVAT] [bit]  Not NULL, ")
            sb.AppendLine("  [ActivityRate] [text]  NULL, ")
            sb.AppendLine("  [Status] [nchar]  Not NULL, ")
            sb.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            InnertmpServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If InnertmpServerReplyContext.Success = False Then
              tmpServerObjectReplyContext.Success = False
              tmpServerObjectReplyContext.ErrorContext = InnertmpServerReplyContext.ErrorContext
              Return tmpServerObjectReplyContext
            End If
            ' Each index covers a column used as a filter by one of the HireLookupBy methods. If
            ' one index fails, the method returns before the version row is written. The next call
            ' then still sees the old version, or -1, and rebuilds the table from scratch.
            sb = New System.Text.StringBuilder()
            sb.AppendLine("CREATE INDEX " & TableName & "_Booker On " & TableName & " (Booker)")
            InnertmpServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If InnertmpServerReplyContext.Success = False Then
              tmpServerObjectReplyContext.Success = False
              tmpServerObjectReplyContext.ErrorContext = InnertmpServerReplyContext.ErrorContext
              Return tmpServerObjectReplyContext
            End If
            sb = New System.Text.StringBuilder()
            sb.AppendLine("CREATE INDEX " & TableName & "_ServiceType On " & TableName & " (ServiceType)")
            InnertmpServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If InnertmpServerReplyContext.Success = False Then
              tmpServerObjectReplyContext.Success = False
              tmpServerObjectReplyContext.ErrorContext = InnertmpServerReplyContext.ErrorContext
              Return tmpServerObjectReplyContext
            End If
            sb = New System.Text.StringBuilder()
            sb.AppendLine("CREATE INDEX " & TableName & "_HirerID On " & TableName & " (HirerID)")
            InnertmpServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If InnertmpServerReplyContext.Success = False Then
              tmpServerObjectReplyContext.Success = False
              tmpServerObjectReplyContext.ErrorContext = InnertmpServerReplyContext.ErrorContext
              Return tmpServerObjectReplyContext
            End If
            sb = New System.Text.StringBuilder()
            sb.AppendLine("CREATE INDEX " & TableName & "_ResourceGroup On " & TableName & " (ResourceGroup)")
            InnertmpServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If InnertmpServerReplyContext.Success = False Then
              tmpServerObjectReplyContext.Success = False
              tmpServerObjectReplyContext.ErrorContext = InnertmpServerReplyContext.ErrorContext
              Return tmpServerObjectReplyContext
            End If
            sb = New System.Text.StringBuilder()
            sb.AppendLine("CREATE INDEX " & TableName & "_PupilID On " & TableName & " (PupilID)")
            InnertmpServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If InnertmpServerReplyContext.Success = False Then
              tmpServerObjectReplyContext.Success = False
              tmpServerObjectReplyContext.ErrorContext = InnertmpServerReplyContext.ErrorContext
              Return tmpServerObjectReplyContext
            End If
            sb = New System.Text.StringBuilder()
            sb.AppendLine("CREATE INDEX " & TableName & "_ActivityRate On " & TableName & " (ActivityRate)")
            InnertmpServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If InnertmpServerReplyContext.Success = False Then
              tmpServerObjectReplyContext.Success = False
              tmpServerObjectReplyContext.ErrorContext = InnertmpServerReplyContext.ErrorContext
              Return tmpServerObjectReplyContext
            End If
            sb = New System.Text.StringBuilder()
            sb.AppendLine("CREATE INDEX " & TableName & "_AdditionalInformationForm On " & TableName & " (AdditionalInformationForm)")
            InnertmpServerReplyContext = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If InnertmpServerReplyContext.Success = False Then
              tmpServerObjectReplyContext.Success = False
              tmpServerObjectReplyContext.ErrorContext = InnertmpServerReplyContext.ErrorContext
              Return tmpServerObjectReplyContext
            End If
            ' A version of -1 is treated as having no row for this table in tblSyncTables, so a
            ' row is inserted. Any other number means a row exists, and its VersionNo is updated.
            If DBVersionNoMaybeOutofScope.ReplyObject = -1 Then
              ' The values are given by position with no column list. This relies on tblSyncTables
              ' having the table name and then the version number as its only columns, in that
              ' order.
              InnertmpServerReplyContext = LocalDatabase.ExecuteLocalSQL(String.Concat("Insert into tblSyncTables values ('", TableName, "',", CurrentVersionNo, ")"))
              If InnertmpServerReplyContext.Success = False Then
                tmpServerObjectReplyContext.Success = False
                tmpServerObjectReplyContext.ErrorContext = InnertmpServerReplyContext.ErrorContext
                Return tmpServerObjectReplyContext
              End If
            Else
              InnertmpServerReplyContext = LocalDatabase.ExecuteLocalSQL(String.Concat("Update tblSyncTables Set VersionNo=", CurrentVersionNo, " where TableName = '", TableName, "'"))
              If InnertmpServerReplyContext.Success = False Then
                tmpServerObjectReplyContext.Success = False
                tmpServerObjectReplyContext.ErrorContext = InnertmpServerReplyContext.ErrorContext
                Return tmpServerObjectReplyContext
              End If
            End If
            ' ReplyObject False tells callers such as GetHireToSyncAsync that the local table has
            ' just been created empty.
            tmpServerObjectReplyContext.ReplyObject = False
          End If
        End If
      End If
      ' The name is recorded only after every step has succeeded or no rebuild was needed. Later
      ' calls in the same session skip the checks.
      LocalDatabase.ValidatedObjectList.Add(String.Concat(TableName))
    End If
    Return tmpServerObjectReplyContext
  End Function 'ValidateLocalTable

  ''' <summary>
  ''' Builds one LKHireModel from the current row of a reader running LookupSQL. Columns are read by
  ''' name, so their order in the SELECT does not matter, but every name read here must appear in
  ''' that SELECT.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKHireModel
    Dim Model As New LKHireModel

    ' Guid columns are stored as text, so they are parsed back. A row with a non-Guid value in a
    ' NOT NULL Guid column makes Guid.Parse throw, and the calling lookup turns that into an error
    ' reply.
    Model.HireID = System.Guid.Parse(sdr("HireID"))
    Model.ApplicationDate = sdr("ApplicationDate")
    ' Nullable columns go through ProxyHelper.ReadSQLiteNullable with a type name, so NULL in the
    ' database can map to an empty nullable value in the model.
    Model.AcceptedDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("AcceptedDate"), "DateTime")
    Model.CancelledDate = ProxyHelper.ReadSQLiteNullable(Of DateTime)(sdr("CancelledDate"), "DateTime")
    Model.ServiceType = System.Guid.Parse(sdr("ServiceType"))
    Model.HireType = sdr("HireType")
    Model.HireNotes = sdr("HireNotes")
    Model.AdditionalInformationForm = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
    Model.AdditionalInformationXML = sdr("AdditionalInformationXML")
    Model.ResourceGroup = System.Guid.Parse(sdr("ResourceGroup"))
    Model.Quantity = sdr("Quantity")
    Model.Booker = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("Booker"), "Guid")
    Model.HirerID = System.Guid.Parse(sdr("HirerID"))
    Model.PupilID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("PupilID"), "Guid")
    Model.ApplyVAT = sdr("ApplyVAT")
    Model.ActivityRate = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid")
    Model.Status = sdr("Status")
    Model.Tags = sdr("Tags")
    ' These four values come from the joined tables rather than the hire row: the contact's name
    ' and communication flag, and the resource group description.
    Model.FirstName = sdr("FirstName")
    Model.LastName = sdr("LastName")
    Model.BlockAllCommunication = sdr("BlockAllCommunication")
    Model.ResourceGroupDsc = sdr("ResourceGroupDsc")

    Return Model
  End Function

  ''' <summary>
  ''' Returns the shared SELECT used by every local lookup. The text names tblHire, and the result
  ''' of TransformLookupSQL for the master flag is what is returned. Callers append their own where
  ''' clause and sort order.
  ''' </summary>
  Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    ' Because both joins are inner joins, a hire row appears in lookups only when its
    ' ResourceGroup matches a tblResourceGroup row and its PupilId matches a tblContact ContactID.
    ' Rows with a NULL PupilID therefore never appear.
    Dim sb As String = "select  tblHire.HireID,
tblHire.ApplicationDate,
tblHire.AcceptedDate,
tblHire.CancelledDate,
tblHire.ServiceType,
tblHire.HireType,
tblHire.HireNotes,
tblHire.AdditionalInformationForm,
tblHire.AdditionalInformationXML,
tblHire.ResourceGroup,
tblHire.Quantity,
tblHire.Booker,
tblHire.HirerID,
tblHire.PupilID,
tblHire.ApplyVAT,
tblHire.ActivityRate,
tblHire.Status,
tblHire.Tags,
PC.FirstName,
PC.LastName,
PC.BlockAllCommunication,
tblResourceGroup.ResourceGroupDsc
from tblHire
inner join tblResourceGroup on tblResourceGroup.ResourceGroup=tblHire.ResourceGroup
inner join tblContact PC on PC.ContactID = PupilId"
    ' Callers add where clauses that name the hire table as tblHire or tblHireMaster, so the
    ' returned text must use the same table name.
    Return TransformLookupSQL(sb, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' Asks the server for a page of hires. The query text is built by String.Format, so the Boolean
  ''' appears as True or False. For example, archive included, offset 0 and take 50 gives
  ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50".
  ''' </summary>
  Public Async Function GetHireListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))
    Dim tmpParams As String
    tmpParams = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    ' ConfigureAwait(False) lets the rest of the method run off the caller's synchronization
    ' context. Nothing after the await touches UI state.
    Return Await GetListAsync(Of HireModel)("Hire/GetHireListAsync", tmpParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Fetches a single hire from the server by its ID. The Guid is written in its default hyphenated
  ''' text form.
  ''' </summary>
  Public Async Function GetHireAsync(HireID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of HireModel))
    Dim tmpParams As String
    tmpParams = String.Format("HireID={0}", HireID)
    Return Await GetAsync(Of HireModel)("Hire", tmpParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Server list filtered by Booker. The Guid is formatted into the query as text, and GetListAsync
  ''' uses the named route.
  ''' </summary>
  Public Async Function GetHireByBookerAsync(Booker As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of HireModel))
    Dim tmpParams As String
    tmpParams = String.Format("Booker={0}", Booker)
    Return Await GetListAsync(Of HireModel)("Hire/GetHireByBookerAsync", tmpParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Server list filtered by ServiceType. It uses the same pattern as the Booker query, with its
  ''' own route name.
  ''' </summary>
  Public Async Function GetHireByServiceTypeAsync(ServiceType As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of HireModel))
    Dim tmpParams As String
    tmpParams = String.Format("ServiceType={0}", ServiceType)
    Return Await GetListAsync(Of HireModel)("Hire/GetHireByServiceTypeAsync", tmpParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Server list filtered by HirerID.
  ''' </summary>
  Public Async Function GetHireByHirerIDAsync(HirerID As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of HireModel))
    Dim tmpParams As String
    tmpParams = String.Format("HirerID={0}", HirerID)
    Return Await GetListAsync(Of HireModel)("Hire/GetHireByHirerIDAsync", tmpParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Server list filtered by ResourceGroup.
  ''' </summary>
  Public Async Function GetHireByResourceGroupAsync(ResourceGroup As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of HireModel))
    Dim tmpParams As String
    tmpParams = String.Format("ResourceGroup={0}", ResourceGroup)
    Return Await GetListAsync(Of HireModel)("Hire/GetHireByResourceGroupAsync", tmpParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Server list filtered by PupilID.
  ''' </summary>
  Public Async Function GetHireByPupilIDAsync(PupilID As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of HireModel))
    Dim tmpParams As String
    tmpParams = String.Format("PupilID={0}", PupilID)
    Return Await GetListAsync(Of HireModel)("Hire/GetHireByPupilIDAsync", tmpParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Server list filtered by ActivityRate.
  ''' </summary>
  Public Async Function GetHireByActivityRateAsync(ActivityRate As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of HireModel))
    Dim tmpParams As String
    tmpParams = String.Format("ActivityRate={0}", ActivityRate)
    Return Await GetListAsync(Of HireModel)("Hire/GetHireByActivityRateAsync", tmpParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Server list filtered by AdditionalInformationForm.
  ''' </summary>
  Public Async Function GetHireByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of HireModel))
    Dim tmpParams As String
    tmpParams = String.Format("AdditionalInformationForm={0}", AdditionalInformationForm)
    Return Await GetListAsync(Of HireModel)("Hire/GetHireByAdditionalInformationFormAsync", tmpParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Fetches only the AdditionalInformationXML text for one hire through GetObjectAsync. The caller
  ''' gets a String reply rather than a full model.
  ''' </summary>
  Public Async Function GetHireAdditionalInformationXMLAsync(HireID As Guid, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerObjectReplyContext(Of String))
    Dim tmpParams As String
    tmpParams = "HireID=" & HireID.ToString
    Return Await GetObjectAsync(Of String)("Hire/GetHireAdditionalInformationXMLAsync", tmpParams, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Sends one model to the server. Change tracking is cleared only on success, so after a failure
  ''' the model still reports its changes and can be sent again.
  ''' </summary>
  Public Async Function UpdateHireAsync(HireModel As HireModel, Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
    Dim tmpServerReplyContext As ServerReplyContext

    tmpServerReplyContext = Await UpdateAsync("Hire", HireModel, UseMaster).ConfigureAwait(False)
    ' AcceptAllChanges runs after the server reply. Calling it before the send would lose the
    ' record of what changed if the send failed.
    If tmpServerReplyContext.Success = True Then HireModel.AcceptAllChanges()
    Return tmpServerReplyContext
  End Function

  ''' <summary>
  ''' Sends the changed models in a list to the server in one call. An empty input list returns a
  ''' fresh ServerReplyContext without any server call. A non-empty list whose models are all
  ''' unchanged still calls UpdateListAsync, with an empty list.
  ''' </summary>
  Public Async Function UpdateHireListAsync(HireModels As List(Of HireModel), Optional UseMaster As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
    Dim tmpServerReplyContext As ServerReplyContext
    Dim NewHireModels As List(Of HireModel)
    Dim tmpHireModel As HireModel

    If HireModels.Count > 0 Then
      ' Only Send Added / Modified instances to the server
      NewHireModels = HireModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList

      tmpServerReplyContext = Await UpdateListAsync("Hire", NewHireModels, UseMaster).ConfigureAwait(False)
      ' Only the models that were actually sent have their changes accepted. Unchanged models in
      ' the input are not touched, and after a failure no model is touched.
      If tmpServerReplyContext.Success = True Then
        For Each tmpHireModel In NewHireModels
          tmpHireModel.AcceptAllChanges()
        Next
      End If
      Return tmpServerReplyContext
    Else
      Return New ServerReplyContext()
    End If
  End Function

  ''' <summary>
  ''' Validates the local table and then asks the base helper for server rows changed since
  ''' LastSyncDateTime, paged by Offset and Take. If validation fails, no server call is made and an
  ''' empty reply carrying the validation error is returned.
  ''' </summary>
  Public Async Function GetHireToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncHireModel))
    Dim tmpSyncHireModels As ServerLKModelListReplyContext(Of syncHireModel)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    If tmpServerObjectReplyContext.Success = True Then
      ' ReplyObject from ValidateLocalTable is passed through. It is False when the local table
      ' has just been created empty, so GetToSyncAsync learns whether the table was already in
      ' place.
      Return Await GetToSyncAsync(Of syncHireModel)("Hire", tmpServerObjectReplyContext.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      tmpSyncHireModels = New ServerLKModelListReplyContext(Of syncHireModel)()
      ' The error is copied with an empty second argument to SetError. The reply has no model list
      ' content.
      tmpSyncHireModels.SetError(tmpServerObjectReplyContext.ErrorContext, "")
      Return tmpSyncHireModels
    End If
  End Function

  ''' <summary>
  ''' Wraps a single model in a one-item list, so single and list writes share the same upsert logic
  ''' and error handling.
  ''' </summary>
  Public Async Function UpdateHireToSyncAsync(RecordInSync As Boolean, syncHireModel As syncHireModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim syncHireModels As List(Of syncHireModel)

    syncHireModels = New List(Of syncHireModel)
    syncHireModels.Add(syncHireModel)

    Return Await UpdateHireListToSyncAsync(RecordInSync, syncHireModels, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' Writes server or local copies of hires into the local table, updating rows whose HireID exists
  ''' and inserting the rest. RecordInSync controls the timestamps. With True, ModifiedDateTime is
  ''' NULL and LastSyncDateTime is now. With False, ModifiedDateTime is now and the model's
  ''' LastSyncDateTime is kept. On the first failure the method stops and returns that error.
  ''' </summary>
  Public Async Function UpdateHireListToSyncAsync(RecordInSync As Boolean, syncHireModels As List(Of syncHireModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim tmpServerReplyContext As ServerReplyContext
    Dim SQLCommand As SqliteCommand = Nothing
    Dim UpdateSQLCommand As SqliteCommand = Nothing
    Dim InsertSQLCommand As SqliteCommand = Nothing

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    If tmpServerObjectReplyContext.Success = False Then Return tmpServerObjectReplyContext.ToServerReplyContext

    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")
    ' The three commands are built once and reused for every model. Each use clears and refills
    ' the parameters, so no value carries over from the previous model.
    SQLCommand = New SqliteCommand(String.Concat("Select [HireID] from ", TableName, " where HireID = @HireID"), LocalDatabase.LocalDatabaseConnection)
    SQLCommand.CommandType = CommandType.Text
    ' The update sets every data column except RecordDeleted. A row that was soft-deleted locally
    ' keeps RecordDeleted = 1 after being updated, and stays hidden from lookups.
    UpdateSQLCommand = New SqliteCommand(String.Concat("Update ", TableName, " Set [HireID] = @HireID,[ApplicationDate] = @ApplicationDate,[AcceptedDate] = @AcceptedDate,[CancelledDate] = @CancelledDate,[ServiceType] = @ServiceType,[HireType] = @HireType,[HireNotes] = @HireNotes,[AdditionalInformationForm] = @AdditionalInformationForm,[AdditionalInformationXML] = @AdditionalInformationXML,[ResourceGroup] = @ResourceGroup,[Quantity] = @Quantity,[Booker] = @Booker,[HirerID] = @HirerID,[PupilID] = @PupilID,[ApplyVAT] = @ApplyVAT,[ActivityRate] = @ActivityRate,[Status] = @Status,[Tags] = @Tags,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [HireID]= @HireID"), LocalDatabase.LocalDatabaseConnection)
    UpdateSQLCommand.CommandType = CommandType.Text
    ' New rows are always inserted with RecordDeleted = 0.
    InsertSQLCommand = New SqliteCommand(String.Concat("Insert into ", TableName, "([HireID],[ApplicationDate],[AcceptedDate],[CancelledDate],[ServiceType],[HireType],[HireNotes],[AdditionalInformationForm],[AdditionalInformationXML],[ResourceGroup],[Quantity],[Booker],[HirerID],[PupilID],[ApplyVAT],[ActivityRate],[Status],[Tags],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@HireID,@ApplicationDate,@AcceptedDate,@CancelledDate,@ServiceType,@HireType,@HireNotes,@AdditionalInformationForm,@AdditionalInformationXML,@ResourceGroup,@Quantity,@Booker,@HirerID,@PupilID,@ApplyVAT,@ActivityRate,@Status,@Tags,@ModifiedDateTime,@LastSyncDateTime,0)"), LocalDatabase.LocalDatabaseConnection)
    InsertSQLCommand.CommandType = CommandType.Text

    tmpServerReplyContext = New ServerReplyContext()

    Try
      Dim HireRecord As Boolean
      For Each syncHireModel In syncHireModels
        HireRecord = False
        ' For a database flagged as new, the existence check is skipped and every model is
        ' inserted. A duplicate HireID in the same list would then fail on the primary key.
        If LocalDatabase.IsNewDatabase = False Then
          SQLCommand.Parameters.Clear()
          SQLCommand.Parameters.AddWithValue("@HireID", syncHireModel.HireID.ToString)
          Try
            Using sdr As SqliteDataReader = Await SQLCommand.ExecuteReaderAsync
              ' Any returned row marks the hire as present. HireID is the primary key, so at most
              ' one row can match.
              Do While sdr.Read
                HireRecord = True
              Loop
            End Using
          Catch ex As Exception
            tmpServerReplyContext.Success = False
            tmpServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            tmpServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
            ' A failed existence check returns at once. Models before this one have already been
            ' written and are not undone here.
            Return tmpServerReplyContext
          End Try
        Else
          HireRecord = False
        End If

        If HireRecord = True Then
          UpdateSQLCommand.Parameters.Clear()
          Try
            UpdateSQLCommand.Parameters.AddWithValue("@HireID", syncHireModel.HireID.ToString)
            ' Dates are stored as text to the minute, so seconds and fractions are dropped. Two
            ' values within the same minute are stored the same.
            UpdateSQLCommand.Parameters.AddWithValue("@ApplicationDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncHireModel.ApplicationDate))
            ' Optional values go through ProxyHelper.SetSQLiteNullable with a type name, so an
            ' empty nullable can be written as NULL instead of a default value.
            UpdateSQLCommand.Parameters.AddWithValue("@AcceptedDate", ProxyHelper.SetSQLiteNullable(syncHireModel.AcceptedDate, "DateTime"))
            UpdateSQLCommand.Parameters.AddWithValue("@CancelledDate", ProxyHelper.SetSQLiteNullable(syncHireModel.CancelledDate, "DateTime"))
            UpdateSQLCommand.Parameters.AddWithValue("@ServiceType", syncHireModel.ServiceType.ToString)
            UpdateSQLCommand.Parameters.AddWithValue("@HireType", syncHireModel.HireType)
            UpdateSQLCommand.Parameters.AddWithValue("@HireNotes", syncHireModel.HireNotes)
            UpdateSQLCommand.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(syncHireModel.AdditionalInformationForm, "Guid"))
            UpdateSQLCommand.Parameters.AddWithValue("@AdditionalInformationXML", syncHireModel.AdditionalInformationXML)
            UpdateSQLCommand.Parameters.AddWithValue("@ResourceGroup", syncHireModel.ResourceGroup.ToString)
            UpdateSQLCommand.Parameters.AddWithValue("@Quantity", syncHireModel.Quantity)
            UpdateSQLCommand.Parameters.AddWithValue("@Booker", ProxyHelper.SetSQLiteNullable(syncHireModel.Booker, "Guid"))
            UpdateSQLCommand.Parameters.AddWithValue("@HirerID", syncHireModel.HirerID.ToString)
            UpdateSQLCommand.Parameters.AddWithValue("@PupilID", ProxyHelper.SetSQLiteNullable(syncHireModel.PupilID, "Guid"))
            UpdateSQLCommand.Parameters.AddWithValue("@ApplyVAT", syncHireModel.ApplyVAT)
            UpdateSQLCommand.Parameters.AddWithValue("@ActivityRate", ProxyHelper.SetSQLiteNullable(syncHireModel.ActivityRate, "Guid"))
            UpdateSQLCommand.Parameters.AddWithValue("@Status", syncHireModel.Status)
            UpdateSQLCommand.Parameters.AddWithValue("@Tags", syncHireModel.Tags)
            ' A record marked in sync gets NULL ModifiedDateTime and the current time as
            ' LastSyncDateTime. Otherwise ModifiedDateTime is stamped now and the model's own
            ' LastSyncDateTime is kept, so a local change is recorded separately from the last
            ' sync.
            If RecordInSync = True Then
              UpdateSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
              UpdateSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              UpdateSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              UpdateSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncHireModel.LastSyncDateTime))
            End If
            Await UpdateSQLCommand.ExecuteNonQueryAsync()
          Catch ex As Exception
            tmpServerReplyContext.Success = False
            tmpServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            tmpServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLCommand)
            ' An update failure returns at once, with the command text and parameters documented
            ' in AdditionalInformation. The Finally block still disposes all three commands.
            Return tmpServerReplyContext
          End Try
        Else
          InsertSQLCommand.Parameters.Clear()
          Try
            InsertSQLCommand.Parameters.AddWithValue("@HireID", syncHireModel.HireID.ToString)
            InsertSQLCommand.Parameters.AddWithValue("@ApplicationDate", String.Format("{0:yyyy-MM-dd HH:mm}", syncHireModel.ApplicationDate))
            InsertSQLCommand.Parameters.AddWithValue("@AcceptedDate", ProxyHelper.SetSQLiteNullable(syncHireModel.AcceptedDate, "DateTime"))
            InsertSQLCommand.Parameters.AddWithValue("@CancelledDate", ProxyHelper.SetSQLiteNullable(syncHireModel.CancelledDate, "DateTime"))
            InsertSQLCommand.Parameters.AddWithValue("@ServiceType", syncHireModel.ServiceType.ToString)
            InsertSQLCommand.Parameters.AddWithValue("@HireType", syncHireModel.HireType)
            InsertSQLCommand.Parameters.AddWithValue("@HireNotes", syncHireModel.HireNotes)
            InsertSQLCommand.Parameters.AddWithValue("@AdditionalInformationForm", ProxyHelper.SetSQLiteNullable(syncHireModel.AdditionalInformationForm, "Guid"))
            InsertSQLCommand.Parameters.AddWithValue("@AdditionalInformationXML", syncHireModel.AdditionalInformationXML)
            InsertSQLCommand.Parameters.AddWithValue("@ResourceGroup", syncHireModel.ResourceGroup.ToString)
            InsertSQLCommand.Parameters.AddWithValue("@Quantity", syncHireModel.Quantity)
            InsertSQLCommand.Parameters.AddWithValue("@Booker", ProxyHelper.SetSQLiteNullable(syncHireModel.Booker, "Guid"))
            InsertSQLCommand.Parameters.AddWithValue("@HirerID", syncHireModel.HirerID.ToString)
            InsertSQLCommand.Parameters.AddWithValue("@PupilID", ProxyHelper.SetSQLiteNullable(syncHireModel.PupilID, "Guid"))
            InsertSQLCommand.Parameters.AddWithValue("@ApplyVAT", syncHireModel.ApplyVAT)
            InsertSQLCommand.Parameters.AddWithValue("@ActivityRate", ProxyHelper.SetSQLiteNullable(syncHireModel.ActivityRate, "Guid"))
            InsertSQLCommand.Parameters.AddWithValue("@Status", syncHireModel.Status)
            InsertSQLCommand.Parameters.AddWithValue("@Tags", syncHireModel.Tags)
            ' The timestamp rule is the same as for updates, so a row written by insert or by
            ' update ends up with the same sync fields.
            If RecordInSync = True Then
              InsertSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
              InsertSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              InsertSQLCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              InsertSQLCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncHireModel.LastSyncDateTime))
            End If
            Await InsertSQLCommand.ExecuteNonQueryAsync()
          Catch ex As Exception
            tmpServerReplyContext.Success = False
            tmpServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            tmpServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQLCommand)
            ' An insert failure ends the loop instead of returning. Control then passes through
            ' the Finally block to the final Return, carrying this error.
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' This catches failures outside the per-command handlers, such as an error while clearing
      ' parameters. The connection string is recorded to help find which database file was in use.
      tmpServerReplyContext.Success = False
      tmpServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      tmpServerReplyContext.ErrorContext.AdditionalInformation = String.Concat("Connection String : ", LocalDatabase.LocalDatabaseConnection.ConnectionString)
    Finally
      ' Disposal runs on every path, including the early returns inside the loop. All three
      ' commands are assigned before the Try, so none is Nothing here.
      SQLCommand.Dispose()
      UpdateSQLCommand.Dispose()
      InsertSQLCommand.Dispose()
    End Try
    Return tmpServerReplyContext
  End Function

  ''' <summary>
  ''' Removes one hire locally. With RecordInSync, the row is deleted outright. Otherwise
  ''' RecordDeleted is set to 1, which keeps the row but hides it from every lookup. A HireID with
  ''' no row affects nothing and still reports success. Only the command created for the chosen
  ''' branch is disposed.
  ''' </summary>
  Public Async Function DeleteHireToSyncAsync(RecordInSync As Boolean, HireID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim tmpServerReplyContext As ServerReplyContext
    Dim SQLCommand As SqliteCommand = Nothing
    Dim UpdateSQLCommand As SqliteCommand = Nothing

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    If tmpServerObjectReplyContext.Success = False Then Return tmpServerObjectReplyContext.ToServerReplyContext

    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")

    tmpServerReplyContext = New ServerReplyContext()
    If RecordInSync = True Then
      SQLCommand = New SqliteCommand(String.Concat("Delete from ", TableName, " where [HireID] = @HireID"), LocalDatabase.LocalDatabaseConnection)
      SQLCommand.CommandType = CommandType.Text
      Try
        ' The ID is bound as a parameter in the same Guid text form used when rows are written, so
        ' the comparison matches the stored key.
        SQLCommand.Parameters.AddWithValue("@HireID", HireID.ToString)
        Await SQLCommand.ExecuteNonQueryAsync()
      Catch ex As Exception
        tmpServerReplyContext.Success = False
        tmpServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        tmpServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
      Finally
        SQLCommand.Dispose()
      End Try
    Else
      ' A soft delete keeps the row's other columns and timestamps unchanged. Only RecordDeleted
      ' changes.
      UpdateSQLCommand = New SqliteCommand(String.Concat("Update ", TableName, " Set RecordDeleted = 1 where [HireID] = @HireID"), LocalDatabase.LocalDatabaseConnection)
      UpdateSQLCommand.CommandType = CommandType.Text
      Try
        UpdateSQLCommand.Parameters.AddWithValue("@HireID", HireID.ToString)
        Await UpdateSQLCommand.ExecuteNonQueryAsync()
      Catch ex As Exception
        tmpServerReplyContext.Success = False
        tmpServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        tmpServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLCommand)
      Finally
        UpdateSQLCommand.Dispose()
      End Try
    End If
    Return tmpServerReplyContext
  End Function

  ''' <summary>
  ''' List form of DeleteHireToSyncAsync. It uses one statement with an IN list instead of one
  ''' command per ID, so all the IDs are deleted or flagged together.
  ''' </summary>
  Public Async Function DeleteHireListToSyncAsync(RecordInSync As Boolean, syncHireIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim GUIDList As String
    Dim tmpServerReplyContext As ServerReplyContext
    Dim SQLCommand As SqliteCommand = Nothing
    Dim UpdateSQLCommand As SqliteCommand = Nothing

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    If tmpServerObjectReplyContext.Success = False Then Return tmpServerObjectReplyContext.ToServerReplyContext

    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")
    GUIDList = ""
    ' Builds a comma-separated list of quoted Guid strings. For example, two IDs give 'id1','id2',
    ' with the first entry getting no leading comma. An empty input list produces "In ()".
    For Each tmpHireID As Guid In syncHireIDGuids
      If GUIDList <> "" Then GUIDList &= ","
      GUIDList = String.Concat(GUIDList, "'", tmpHireID.ToString, "'")
    Next

    tmpServerReplyContext = New ServerReplyContext()
    If RecordInSync = True Then
      ' The IN list is put into the SQL text rather than bound as parameters. Each entry is a Guid
      ' formatted by ToString, so the text contains only hex digits and hyphens inside the quotes.
      SQLCommand = New SqliteCommand(String.Concat("Delete from ", TableName, " where [HireID] In (", GUIDList, ")"), LocalDatabase.LocalDatabaseConnection)
      SQLCommand.CommandType = CommandType.Text
      Try
        Await SQLCommand.ExecuteNonQueryAsync()
      Catch ex As Exception
        tmpServerReplyContext.Success = False
        tmpServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        tmpServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCommand)
      Finally
        SQLCommand.Dispose()
      End Try
    Else
      ' The soft-delete branch sets RecordDeleted = 1 for every listed ID that exists and leaves
      ' other columns as they are.
      UpdateSQLCommand = New SqliteCommand(String.Concat("Update ", TableName, " Set RecordDeleted = 1 where [HireID] In (", GUIDList, ")"), LocalDatabase.LocalDatabaseConnection)
      UpdateSQLCommand.CommandType = CommandType.Text
      Try
        Await UpdateSQLCommand.ExecuteNonQueryAsync()
      Catch ex As Exception
        tmpServerReplyContext.Success = False
        tmpServerReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        tmpServerReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQLCommand)
      Finally
        UpdateSQLCommand.Dispose()
      End Try
    End If
    Return tmpServerReplyContext
  End Function

  ''' <summary>
  ''' Runs the shared lookup query against the local table, with an optional caller-supplied SQL
  ''' condition, and returns the non-deleted rows as LKHireModels. If validation fails, the error is
  ''' returned with an empty list.
  ''' </summary>
  Public Async Function HireLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKHireModel))
    Dim tmpLKHireModels As New ServerLKModelListReplyContext(Of LKHireModel)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim tmpSql As String
    Dim tmpSQLiteCommand As SqliteCommand

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")

    If tmpServerObjectReplyContext.Success = True Then
      tmpSql = ""
      SortOrder = GetLookupListSortOrder()
      ' GetLookupListSortOrder takes priority. An empty result falls back to ApplicationDate order
      ' on the active hire table.
      If SortOrder = "" Then SortOrder = "order by " & TableName & ".ApplicationDate"
      tmpSql = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        tmpSql = tmpSql & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
      Else
        ' The caller's predicate is wrapped in parentheses. A predicate such as "A or B" then
        ' still combines with the RecordDeleted filter as a whole, and soft-deleted rows stay
        ' hidden.
        tmpSql = tmpSql & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
      End If

      tmpSQLiteCommand = New SqliteCommand(tmpSql, LocalDatabase.LocalDatabaseConnection)
      Try
        tmpSQLiteCommand.CommandType = CommandType.Text
        Using sdr As SqliteDataReader = Await tmpSQLiteCommand.ExecuteReaderAsync
          Do While sdr.Read()
            ' Each row is mapped by ReadLookup. If a row cannot be read, the catch below returns
            ' an error reply that may already contain the models read before it.
            tmpLKHireModels.ModelList.Add(ReadLookup(sdr))
          Loop
        End Using
        Return tmpLKHireModels
      Catch ex As Exception
        tmpLKHireModels.Success = False
        tmpLKHireModels.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
        tmpLKHireModels.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tmpSQLiteCommand)
        Return tmpLKHireModels
      Finally
        tmpSQLiteCommand.Dispose()
      End Try
    Else
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = tmpServerObjectReplyContext.ErrorContext
      Return tmpLKHireModels
    End If
  End Function

  ''' <summary>
  ''' Reads one hire by ID from the local table through the shared lookup query. Soft-deleted rows
  ''' are excluded, so they count as not found.
  ''' </summary>
  Public Async Function HireLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKHireModel))
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim tmpLKHireModels As ServerLKModelReplyContext(Of LKHireModel)
    Dim tmpSQLiteCommand As SqliteCommand

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    ' If validation fails, the method returns early with a new reply carrying that error and no
    ' model.
    If tmpServerObjectReplyContext.Success = False Then Return New ServerLKModelReplyContext(Of LKHireModel) With {.Success = False, .ErrorContext = tmpServerObjectReplyContext.ErrorContext}

    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")
    tmpLKHireModels = New ServerLKModelReplyContext(Of LKHireModel)
    ' The ID is put into the SQL with String.Format, in the same hyphenated text form used when
    ' rows are written. The RecordDeleted test names the active table so it works for both copies.
    tmpSQLiteCommand = New SqliteCommand(String.Format(String.Concat(LookupSQL(UseMasterDatabase), " where HireID = '{0}' and ", TableName, ".RecordDeleted=0 "), ID.ToString), LocalDatabase.LocalDatabaseConnection)
    Try
      tmpSQLiteCommand.CommandType = CommandType.Text
      Using sdr As SqliteDataReader = Await tmpSQLiteCommand.ExecuteReaderAsync
        ' If no row matches, Model keeps its initial value and Success is not set to False.
        ' Callers must check Model as well as Success.
        Do While sdr.Read()
          tmpLKHireModels.Model = ReadLookup(sdr)
        Loop
      End Using
      Return tmpLKHireModels
    Catch ex As Exception
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      tmpLKHireModels.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tmpSQLiteCommand)
      Return tmpLKHireModels
    Finally
      tmpSQLiteCommand.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Local lookup of non-deleted hires for one Booker, sorted like HireLookupAsync. It returns a
  ''' ServerModelListReplyContext rather than the LK list context used by HireLookupAsync.
  ''' </summary>
  Public Async Function HireLookupByBookerAsync(Booker As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireModel))
    Dim tmpLKHireModels As New ServerModelListReplyContext(Of LKHireModel)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim tmpSql As String
    Dim tmpSQLiteCommand As SqliteCommand

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    If tmpServerObjectReplyContext.Success = False Then
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = tmpServerObjectReplyContext.ErrorContext
      Return tmpLKHireModels
    End If

    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")
    tmpSql = ""
    SortOrder = GetLookupListSortOrder()
    If SortOrder = "" Then SortOrder = "order by " & TableName & ".ApplicationDate"
    tmpSql = LookupSQL(UseMasterDatabase)
    ' {0} is filled by String.Format with the Guid's default text form. That matches the ToString
    ' form stored by UpdateHireListToSyncAsync, so the text comparison finds the rows.
    tmpSql = tmpSql & " where " & TableName & ".Booker = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
    tmpSQLiteCommand = New SqliteCommand(String.Format(tmpSql, Booker), LocalDatabase.LocalDatabaseConnection)
    Try
      tmpSQLiteCommand.CommandType = CommandType.Text
      Using sdr As SqliteDataReader = Await tmpSQLiteCommand.ExecuteReaderAsync
        Do While sdr.Read()
          tmpLKHireModels.ModelList.Add(ReadLookup(sdr))
        Loop
      End Using
      Return tmpLKHireModels
    Catch ex As Exception
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      tmpLKHireModels.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tmpSQLiteCommand)
      Return tmpLKHireModels
    Finally
      tmpSQLiteCommand.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Local lookup of non-deleted hires for one ServiceType, using the ServiceType index created in
  ''' ValidateLocalTable.
  ''' </summary>
  Public Async Function HireLookupByServiceTypeAsync(ServiceType As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireModel))
    Dim tmpLKHireModels As New ServerModelListReplyContext(Of LKHireModel)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim tmpSql As String
    Dim tmpSQLiteCommand As SqliteCommand

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    If tmpServerObjectReplyContext.Success = False Then
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = tmpServerObjectReplyContext.ErrorContext
      Return tmpLKHireModels
    End If

    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")
    tmpSql = ""
    SortOrder = GetLookupListSortOrder()
    If SortOrder = "" Then SortOrder = "order by " & TableName & ".ApplicationDate"
    tmpSql = LookupSQL(UseMasterDatabase)
    ' The filter names the active table explicitly. After the master switch, the joined tables
    ' also have a ServiceType-like column only on the hire side, but the qualifier keeps the match
    ' on hire rows.
    tmpSql = tmpSql & " where " & TableName & ".ServiceType = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
    tmpSQLiteCommand = New SqliteCommand(String.Format(tmpSql, ServiceType), LocalDatabase.LocalDatabaseConnection)
    Try
      tmpSQLiteCommand.CommandType = CommandType.Text
      Using sdr As SqliteDataReader = Await tmpSQLiteCommand.ExecuteReaderAsync
        Do While sdr.Read()
          tmpLKHireModels.ModelList.Add(ReadLookup(sdr))
        Loop
      End Using
      Return tmpLKHireModels
    Catch ex As Exception
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      tmpLKHireModels.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tmpSQLiteCommand)
      Return tmpLKHireModels
    Finally
      tmpSQLiteCommand.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Local lookup of non-deleted hires for one HirerID. Validation failures and query errors come
  ''' back in the reply and are not thrown.
  ''' </summary>
  Public Async Function HireLookupByHirerIDAsync(HirerID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireModel))
    Dim tmpLKHireModels As New ServerModelListReplyContext(Of LKHireModel)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim tmpSql As String
    Dim tmpSQLiteCommand As SqliteCommand

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    If tmpServerObjectReplyContext.Success = False Then
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = tmpServerObjectReplyContext.ErrorContext
      Return tmpLKHireModels
    End If

    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")
    tmpSql = ""
    SortOrder = GetLookupListSortOrder()
    If SortOrder = "" Then SortOrder = "order by " & TableName & ".ApplicationDate"
    tmpSql = LookupSQL(UseMasterDatabase)
    ' The HirerID is compared as text in the stored Guid form. Because HirerID is NOT NULL, every
    ' row has a value to compare.
    tmpSql = tmpSql & " where " & TableName & ".HirerID = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
    tmpSQLiteCommand = New SqliteCommand(String.Format(tmpSql, HirerID), LocalDatabase.LocalDatabaseConnection)
    Try
      tmpSQLiteCommand.CommandType = CommandType.Text
      Using sdr As SqliteDataReader = Await tmpSQLiteCommand.ExecuteReaderAsync
        Do While sdr.Read()
          tmpLKHireModels.ModelList.Add(ReadLookup(sdr))
        Loop
      End Using
      Return tmpLKHireModels
    Catch ex As Exception
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      tmpLKHireModels.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tmpSQLiteCommand)
      Return tmpLKHireModels
    Finally
      tmpSQLiteCommand.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Local lookup of non-deleted hires for one ResourceGroup. Rows whose group is missing from
  ''' tblResourceGroup are already dropped by the inner join.
  ''' </summary>
  Public Async Function HireLookupByResourceGroupAsync(ResourceGroup As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireModel))
    Dim tmpLKHireModels As New ServerModelListReplyContext(Of LKHireModel)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim tmpSql As String
    Dim tmpSQLiteCommand As SqliteCommand

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    If tmpServerObjectReplyContext.Success = False Then
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = tmpServerObjectReplyContext.ErrorContext
      Return tmpLKHireModels
    End If

    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")
    tmpSql = ""
    SortOrder = GetLookupListSortOrder()
    If SortOrder = "" Then SortOrder = "order by " & TableName & ".ApplicationDate"
    tmpSql = LookupSQL(UseMasterDatabase)
    ' ResourceGroup exists both here and in tblResourceGroup, so the active table name in front of
    ' the column is what prevents an ambiguous-column error.
    tmpSql = tmpSql & " where " & TableName & ".ResourceGroup = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
    tmpSQLiteCommand = New SqliteCommand(String.Format(tmpSql, ResourceGroup), LocalDatabase.LocalDatabaseConnection)
    Try
      tmpSQLiteCommand.CommandType = CommandType.Text
      Using sdr As SqliteDataReader = Await tmpSQLiteCommand.ExecuteReaderAsync
        Do While sdr.Read()
          tmpLKHireModels.ModelList.Add(ReadLookup(sdr))
        Loop
      End Using
      Return tmpLKHireModels
    Catch ex As Exception
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      tmpLKHireModels.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tmpSQLiteCommand)
      Return tmpLKHireModels
    Finally
      tmpSQLiteCommand.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Local lookup of non-deleted hires for one PupilID. The contact join in LookupSQL also uses
  ''' PupilId, so every returned row carries that pupil's contact details.
  ''' </summary>
  Public Async Function HireLookupByPupilIDAsync(PupilID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireModel))
    Dim tmpLKHireModels As New ServerModelListReplyContext(Of LKHireModel)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim tmpSql As String
    Dim tmpSQLiteCommand As SqliteCommand

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    If tmpServerObjectReplyContext.Success = False Then
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = tmpServerObjectReplyContext.ErrorContext
      Return tmpLKHireModels
    End If

    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")
    tmpSql = ""
    SortOrder = GetLookupListSortOrder()
    If SortOrder = "" Then SortOrder = "order by " & TableName & ".ApplicationDate"
    tmpSql = LookupSQL(UseMasterDatabase)
    ' PupilID can be NULL in the table, but such rows never match this text comparison and are
    ' also excluded by the inner join.
    tmpSql = tmpSql & " where " & TableName & ".PupilID = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
    tmpSQLiteCommand = New SqliteCommand(String.Format(tmpSql, PupilID), LocalDatabase.LocalDatabaseConnection)
    Try
      tmpSQLiteCommand.CommandType = CommandType.Text
      Using sdr As SqliteDataReader = Await tmpSQLiteCommand.ExecuteReaderAsync
        Do While sdr.Read()
          tmpLKHireModels.ModelList.Add(ReadLookup(sdr))
        Loop
      End Using
      Return tmpLKHireModels
    Catch ex As Exception
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      tmpLKHireModels.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tmpSQLiteCommand)
      Return tmpLKHireModels
    Finally
      tmpSQLiteCommand.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Local lookup of non-deleted hires for one ActivityRate. Rows with a NULL ActivityRate never
  ''' match.
  ''' </summary>
  Public Async Function HireLookupByActivityRateAsync(ActivityRate As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireModel))
    Dim tmpLKHireModels As New ServerModelListReplyContext(Of LKHireModel)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim tmpSql As String
    Dim tmpSQLiteCommand As SqliteCommand

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    If tmpServerObjectReplyContext.Success = False Then
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = tmpServerObjectReplyContext.ErrorContext
      Return tmpLKHireModels
    End If

    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")
    tmpSql = ""
    SortOrder = GetLookupListSortOrder()
    If SortOrder = "" Then SortOrder = "order by " & TableName & ".ApplicationDate"
    tmpSql = LookupSQL(UseMasterDatabase)
    ' The Guid is inserted as text in the stored form. The default sort is ApplicationDate unless
    ' GetLookupListSortOrder supplies another order.
    tmpSql = tmpSql & " where " & TableName & ".ActivityRate = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
    tmpSQLiteCommand = New SqliteCommand(String.Format(tmpSql, ActivityRate), LocalDatabase.LocalDatabaseConnection)
    Try
      tmpSQLiteCommand.CommandType = CommandType.Text
      Using sdr As SqliteDataReader = Await tmpSQLiteCommand.ExecuteReaderAsync
        Do While sdr.Read()
          tmpLKHireModels.ModelList.Add(ReadLookup(sdr))
        Loop
      End Using
      Return tmpLKHireModels
    Catch ex As Exception
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      tmpLKHireModels.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tmpSQLiteCommand)
      Return tmpLKHireModels
    Finally
      tmpSQLiteCommand.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Local lookup of non-deleted hires linked to one AdditionalInformationForm, using the matching
  ''' index from ValidateLocalTable.
  ''' </summary>
  Public Async Function HireLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKHireModel))
    Dim tmpLKHireModels As New ServerModelListReplyContext(Of LKHireModel)
    Dim tmpServerObjectReplyContext As ServerObjectReplyContext(Of Boolean)
    Dim TableName As String
    Dim SortOrder As String
    Dim tmpSql As String
    Dim tmpSQLiteCommand As SqliteCommand

    tmpServerObjectReplyContext = ValidateLocalTable(UseMasterDatabase)
    If tmpServerObjectReplyContext.Success = False Then
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = tmpServerObjectReplyContext.ErrorContext
      Return tmpLKHireModels
    End If

    TableName = "tblHire"
    If UseMasterDatabase = True Then TableName = String.Concat(TableName, "Master")
    tmpSql = ""
    SortOrder = GetLookupListSortOrder()
    If SortOrder = "" Then SortOrder = "order by " & TableName & ".ApplicationDate"
    tmpSql = LookupSQL(UseMasterDatabase)
    ' AdditionalInformationForm is nullable, so only rows with that exact Guid text match. The
    ' command is disposed in the Finally block whether or not the read succeeds.
    tmpSql = tmpSql & " where " & TableName & ".AdditionalInformationForm = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
    tmpSQLiteCommand = New SqliteCommand(String.Format(tmpSql, AdditionalInformationForm), LocalDatabase.LocalDatabaseConnection)
    Try
      tmpSQLiteCommand.CommandType = CommandType.Text
      Using sdr As SqliteDataReader = Await tmpSQLiteCommand.ExecuteReaderAsync
        Do While sdr.Read()
          tmpLKHireModels.ModelList.Add(ReadLookup(sdr))
        Loop
      End Using
      Return tmpLKHireModels
    Catch ex As Exception
      tmpLKHireModels.Success = False
      tmpLKHireModels.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
      tmpLKHireModels.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(tmpSQLiteCommand)
      Return tmpLKHireModels
    Finally
      tmpSQLiteCommand.Dispose()
    End Try
  End Function

End Class
