' Keeps a local SQLite copy of resource records and offers both remote calls and local reads and
' writes for them. The remote methods build a query string and pass it, with a route, to the
' inherited GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync helpers. Each sync, delete and
' lookup method first runs ValidateLocalTable. That call creates or rebuilds tblResource (or
' tblResourceMaster when the master flag is set) at schema version 7, then records the table name
' in LocalDatabase.ValidatedObjectList so later calls skip the check. Sync writes upsert rows and
' stamp ModifiedDateTime or LastSyncDateTime, deletes either remove rows or set RecordDeleted, and
' lookups join the group, category and type tables, drop flagged rows and map each row through
' ReadLookup.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Microsoft.VisualBasic
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text

''' <summary>
''' Takes APIKey, LocalDatabase, TransformLookupSQL, GetLookupListSortOrder and the remote request
''' helpers from the base proxy; none of them is declared here.
''' </summary>
Public Class ResourceProxy
Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves all setup to the base constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New
  End Sub

  ''' <summary>
  ''' VB runs the base parameterless constructor implicitly before this body stores the key in the
  ''' inherited APIKey property.
  ''' </summary>
  Public Sub New(APIKey As String)
      Me.APIKey = APIKey
  End Sub

  ''' <summary>
  ''' Returns Success False with the failing step's error context. Otherwise ReplyObject is True
  ''' when the table was already current or already cached, and False when it had to be created or
  ''' rebuilt. Example: a stored version of 6 with the table present drops and recreates it, sets
  ''' the tblSyncTables row to 7 and replies False. A stored version of 7 with the table present
  ''' jumps to the exit label and replies True.
  ''' </summary>
  Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
    Dim rtn As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim Tablename As String = "tblResource"
    Dim sb As StringBuilder
    ' The master flag selects a separate table with the same schema, and it is cached and
    ' versioned under its own name, so the two are validated independently.
    If UseMasterDatabase Then Tablename += "Master"
    ' The list works as a cache: once a name has been added at the exit label, later calls return
    ' True at once without touching the database.
    If Not LocalDatabase.ValidatedObjectList.Contains(Tablename) Then
      ' Schema version built below. The two literal 7s written into tblSyncTables further down
      ' must change with it; otherwise the stored number never matches, and the table is rebuilt
      ' every time its name is missing from the cache.
      Dim ObjectVersionNo As Integer = 7
      Dim ExistingObjectVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(Tablename)
      ' A failed version read is handed back converted to a Boolean reply with ReplyObject False,
      ' before any table is checked or changed.
      If Not ExistingObjectVersionNo.Success Then
        Return ExistingObjectVersionNo.asServerObjectReplyContext(Of Boolean)(False)
      End If
      Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(Tablename)
      If Not TableExists.Success Then Return TableExists
      ' Only a matching version and an existing table together skip the rebuild. A matching
      ' version with the table gone still recreates it and updates its tblSyncTables row.
      If ExistingObjectVersionNo.ReplyObject = ObjectVersionNo AndAlso TableExists.ReplyObject Then
        GoTo ValidateTableExitPoint
      Else
        ' An out-of-date table is dropped before the new definition is created, which discards
        ' every local row it held.
        If TableExists.ReplyObject Then
          Dim DropTable As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & Tablename & "")
          If Not DropTable.Success Then
            rtn.Success = False
            rtn.ErrorContext = DropTable.ErrorContext
            Return rtn
          End If
        End If
        ' SQLite accepts these bracketed SQL Server style type names and derives a column affinity
        ' from each, so money, datetime and bit shape how values are stored rather than strictly
        ' limiting them.
        sb = New StringBuilder
        sb.AppendLine("CREATE TABLE " & Tablename & "(")
        ' ResourceID holds the Guid as text. It is the key that the sync upsert, the deletes and
        ' the single-item lookup all match on.
        sb.AppendLine("  [ResourceID] [text]  Not NULL Primary Key, ")
        sb.AppendLine("  [ResourceDsc] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [RefID] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Barcode] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [PurchaseDate] [datetime]  NULL, ")
        sb.AppendLine("  [Model] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Make] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [CurrentValue] [money]  Not NULL, ")
        sb.AppendLine("  [DisposedOfReason] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [DisposedOfDate] [datetime]  NULL, ")
        sb.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ResourceStatus] [int]  Not NULL, ")
        sb.AppendLine("  [OriginalValue] [money]  Not NULL, ")
        sb.AppendLine("  [Supplier] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [OrderNo] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [SuppliersInvoiceNo] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [ResourceFunction] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [InsuranceValue] [money]  Not NULL, ")
        sb.AppendLine("  [InsuranceRef] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Owner] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Variation] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [LocationSection] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [DateLastTested] [datetime]  NULL, ")
        sb.AppendLine("  [DateLastStockTake] [datetime]  NULL, ")
        sb.AppendLine("  [ResourceGroup] [text]  Not NULL, ")
        sb.AppendLine("  [ResourceType] [text]  NULL, ")
        sb.AppendLine("  [ResourceLocation] [text]  NULL, ")
        sb.AppendLine("  [Quantity] [int]  Not NULL, ")
        sb.AppendLine("  [QuantityOut] [int]  Not NULL, ")
        sb.AppendLine("  [Accessories] [nvarchar]  Not NULL, ")
        sb.AppendLine("  [Archive] [bit]  Not NULL, ")
        ' Soft-delete flag. Inserts set it to 0, the non-synced delete paths set it to 1, and
        ' every lookup keeps only rows where it is 0.
        sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
        ' Both timestamps are written by the sync writes as local time text in yyyy-MM-dd HH:mm
        ' form.
        sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
        sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
        Dim CreateTable = LocalDatabase.ExecuteLocalSQL(sb.ToString)
        If Not CreateTable.Success Then
          rtn.Success = False
          rtn.ErrorContext = CreateTable.ErrorContext
          Return rtn
        End If
        sb = New StringBuilder
        ' Each index name starts with the table name, so tblResource and tblResourceMaster get
        ' distinct names. The five indexed columns are the ones the ResourceLookupBy methods
        ' filter on.
        sb.AppendLine("CREATE INDEX " & Tablename & "_ResourceType On " & Tablename & " (ResourceType)")
        CreateTable = LocalDatabase.ExecuteLocalSQL(sb.ToString)
        If Not CreateTable.Success Then
          rtn.Success = False
          rtn.ErrorContext = CreateTable.ErrorContext
          Return rtn
        End If
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_ResourceLocation On " & Tablename & " (ResourceLocation)")
        CreateTable = LocalDatabase.ExecuteLocalSQL(sb.ToString)
        If Not CreateTable.Success Then
          rtn.Success = False
          rtn.ErrorContext = CreateTable.ErrorContext
          Return rtn
        End If
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_ResourceGroup On " & Tablename & " (ResourceGroup)")
        CreateTable = LocalDatabase.ExecuteLocalSQL(sb.ToString)
        If Not CreateTable.Success Then
          rtn.Success = False
          rtn.ErrorContext = CreateTable.ErrorContext
          Return rtn
        End If
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_RefID On " & Tablename & " (RefID)")
        CreateTable = LocalDatabase.ExecuteLocalSQL(sb.ToString)
        If Not CreateTable.Success Then
          rtn.Success = False
          rtn.ErrorContext = CreateTable.ErrorContext
          Return rtn
        End If
        sb = New StringBuilder
        sb.AppendLine("CREATE INDEX " & Tablename & "_ResourceDsc On " & Tablename & " (ResourceDsc)")
        CreateTable = LocalDatabase.ExecuteLocalSQL(sb.ToString)
        If Not CreateTable.Success Then
          rtn.Success = False
          rtn.ErrorContext = CreateTable.ErrorContext
          Return rtn
        End If
        ' A stored version of -1 is taken to mean that tblSyncTables has no row for this table, so
        ' one is inserted. Any other value has its existing row updated to 7.
        If ExistingObjectVersionNo.ReplyObject = -1 Then
          CreateTable = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & Tablename & "',7)")
          If Not CreateTable.Success Then
            rtn.Success = False
            rtn.ErrorContext = CreateTable.ErrorContext
            Return rtn
          End If
        Else
          CreateTable = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=7 where TableName = '" & Tablename & "'")
          If Not CreateTable.Success Then
            rtn.Success = False
            rtn.ErrorContext = CreateTable.ErrorContext
            Return rtn
          End If
        End If
        ' False tells callers the table is newly built and holds no earlier rows;
        ' GetResourceToSyncAsync passes this flag on.
        rtn.ReplyObject = False
      End If
' Reached both by the GoTo for a current table and by falling out of a successful rebuild. The
' name is therefore cached only once the table is known to be current, and every early Return
' above leaves it uncached so the next call tries again.
ValidateTableExitPoint:
      LocalDatabase.ValidatedObjectList.Add(Tablename)
    End If
    Return rtn
  End Function

  ''' <summary>
  ''' Maps the current reader row to an LKResourceModel by column name, so it depends on the names
  ''' in LookupSQL's select list, including the four description and category columns taken from the
  ''' joined tables. Columns the schema declares NOT NULL are assigned directly through VB's
  ''' implicit conversion. Nullable dates and Guids go through ProxyHelper.ReadSQLiteNullable along
  ''' with a type name.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKResourceModel
    Dim rtn As New LKResourceModel
    ' The key is stored as text, so it is parsed back into a Guid; Guid.Parse throws on text that
    ' is not in Guid form.
    rtn.ResourceID = Guid.Parse(sdr("ResourceID"))
    rtn.ResourceDsc = sdr("ResourceDsc")
    rtn.RefID = sdr("RefID")
    rtn.PurchaseDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("PurchaseDate"), "DateTime")
    rtn.Model = sdr("Model")
    rtn.Make = sdr("Make")
    rtn.CurrentValue = sdr("CurrentValue")
    rtn.DisposedOfReason = sdr("DisposedOfReason")
    rtn.DisposedOfDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("DisposedOfDate"), "DateTime")
    rtn.Notes = sdr("Notes")
    rtn.ResourceStatus = sdr("ResourceStatus")
    rtn.OriginalValue = sdr("OriginalValue")
    rtn.Supplier = sdr("Supplier")
    rtn.OrderNo = sdr("OrderNo")
    rtn.SuppliersInvoiceNo = sdr("SuppliersInvoiceNo")
    rtn.ResourceFunction = sdr("ResourceFunction")
    rtn.InsuranceValue = sdr("InsuranceValue")
    rtn.InsuranceRef = sdr("InsuranceRef")
    rtn.Owner = sdr("Owner")
    rtn.Variation = sdr("Variation")
    rtn.LocationSection = sdr("LocationSection")
    rtn.DateLastTested = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("DateLastTested"), "DateTime")
    rtn.DateLastStockTake = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr("DateLastStockTake"), "DateTime")
    ' ResourceType and ResourceLocation are nullable columns, so they are read through the
    ' nullable helper as Guids.
    rtn.ResourceType = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ResourceType"), "Guid")
    rtn.ResourceLocation = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ResourceLocation"), "Guid")
    rtn.Barcode = sdr("Barcode")
    rtn.Accessories = sdr("Accessories")
    rtn.Quantity = sdr("Quantity")
    rtn.QuantityOut = sdr("QuantityOut")
    rtn.Archive = sdr("Archive")
    ' ResourceTypeDsc comes from the left join and is null for resources without a type, so it
    ' takes the nullable read. The group and category values come from inner joins and are read
    ' directly.
    rtn.ResourceTypeDsc = ProxyHelper.ReadSQLiteNullable(Of String)(sdr("ResourceTypeDsc"), "String")
    rtn.ResourceGroupDsc = sdr("ResourceGroupDsc")
    rtn.ResourceCategoryDsc = sdr("ResourceCategoryDsc")
    rtn.ResourceCategoryType = sdr("ResourceCategoryType")
    Return rtn
  End Function

  ''' <summary>
  ''' Shared SELECT for every lookup. The inner joins keep only resources whose group exists and
  ''' whose group's category exists; the left join keeps resources that have no type. The text names
  ''' tblResource throughout and is handed, with the master flag, to the inherited
  ''' TransformLookupSQL. Callers then append their where clause and sort order to what it returns.
  ''' </summary>
  Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
    Dim SQL As String = "Select ResourceID,
ResourceDsc,
RefID,
PurchaseDate,
Model,
Make,
CurrentValue,
DisposedOfReason,
DisposedOfDate,
Notes,
ResourceStatus,
OriginalValue,
Supplier,
OrderNo,
SuppliersInvoiceNo,
ResourceFunction,
InsuranceValue,
InsuranceRef,
Owner,
Variation,
LocationSection,
DateLastTested,
DateLastStockTake,
tblResource.ResourceType,
ResourceLocation,
Barcode,
Accessories,
Quantity,
QuantityOut,
tblResource.Archive,
tblResourceType.ResourceTypeDsc,
tblResourceGroup.ResourceGroupDsc,
tblResourceCategory.ResourceCategoryDsc,
tblResourceCategory.ResourceCategoryType
From tblResource
inner join tblResourceGroup on tblResourceGroup.ResourceGroup=tblResource.ResourceGroup
inner join tblResourceCategory on tblResourceCategory.ResourceCategory=tblResourceGroup.ResourceCategory
left join tblResourceType on tblResourceType.ResourceType=tblResource.ResourceType"
    Return TransformLookupSQL(SQL, UseMasterDatabase)
  End Function

  ''' <summary>
  ''' Remote paged list. Booleans format as True or False, so true, 0 and 50 are sent as
  ''' IncludeArchive=True&amp;Offset=0&amp;Take=50 to the Resource/GetResourceListAsync route.
  ''' </summary>
  Public Async Function GetResourceListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceModel))
    Dim ParameterString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
    Return Await GetListAsync(Of ResourceModel)("Resource/GetResourceListAsync", ParameterString, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Single-record fetch on the plain Resource route. The Guid is sent in its default hyphenated
  ''' form, which needs no escaping.
  ''' </summary>
  Public Async Function GetResourceAsync(ResourceID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ResourceModel))
    Dim ParameterString As String = String.Format("ResourceID={0}", ResourceID)
    Return Await GetAsync(Of ResourceModel)("Resource", ParameterString, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' This method and the location and group variants below differ only in their route and parameter
  ''' name; each sends one Guid and returns a list.
  ''' </summary>
  Public Async Function GetResourceByResourceTypeAsync(ResourceType As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceModel))
    Dim ParameterString As String = String.Format("ResourceType={0}", ResourceType)
    Return Await GetListAsync(Of ResourceModel)("Resource/GetResourceByResourceTypeAsync", ParameterString, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetResourceByResourceLocationAsync(ResourceLocation As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceModel))
    Dim ParameterString As String = String.Format("ResourceLocation={0}", ResourceLocation)
    Return Await GetListAsync(Of ResourceModel)("Resource/GetResourceByResourceLocationAsync", ParameterString, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetResourceByResourceGroupAsync(ResourceGroup As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceModel))
    Dim ParameterString As String = String.Format("ResourceGroup={0}", ResourceGroup)
    Return Await GetListAsync(Of ResourceModel)("Resource/GetResourceByResourceGroupAsync", ParameterString, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetResourceByRefIDAsync(RefID As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceModel))
    ' A null RefID becomes empty, and the value is percent-escaped so reserved characters survive
    ' in the query string; A&B, for example, is sent as RefID=A%26B.
    Dim ParameterString As String = String.Format("RefID={0}", Uri.EscapeDataString(If(RefID, "")))
    Return Await GetListAsync(Of ResourceModel)("Resource/GetResourceByRefIDAsync", ParameterString, UseMaster).ConfigureAwait(False)
  End Function

  Public Async Function GetResourceByResourceDscAsync(ResourceDsc As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceModel))
    ' Same null handling and escaping as the RefID call, applied to the description.
    Dim ParameterString As String = String.Format("ResourceDsc={0}", Uri.EscapeDataString(If(ResourceDsc, "")))
    Return Await GetListAsync(Of ResourceModel)("Resource/GetResourceByResourceDscAsync", ParameterString, UseMaster).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Sends the model to the Resource route through the inherited UpdateAsync.
  ''' </summary>
  Public Async Function UpdateResourceAsync(ResourceModel As ResourceModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
    Dim rtn As ServerReplyContext
    rtn = Await UpdateAsync(Of ResourceModel)("Resource", ResourceModel, UseMaster).ConfigureAwait(False)
    ' AcceptAllChanges runs only when the server reports success; a failed update returns without
    ' calling anything on the model.
    If rtn.Success Then ResourceModel.AcceptAllChanges()
    Return rtn
  End Function

  ''' <summary>
  ''' Validates the local table first and passes its ReplyObject, True for an existing current table
  ''' and False for one just built, on to the inherited GetToSyncAsync. A validation failure becomes
  ''' an error reply without any remote call.
  ''' </summary>
  Public Async Function GetResourceToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncResourceModel))
    Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim rtn As ServerLKModelListReplyContext(Of syncResourceModel)
    If validation.Success Then
      rtn = Await GetToSyncAsync(Of syncResourceModel)("Resource", validation.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    Else
      rtn = New ServerLKModelListReplyContext(Of syncResourceModel)
      rtn.SetError(validation.ErrorContext)
    End If
    Return rtn
  End Function

  Public Async Function UpdateResourceToSyncAsync(RecordInSync As Boolean, syncResourceModel As syncResourceModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim rtn As ServerReplyContext
    ' Wraps the one model in a list so single and batch writes share one upsert path, one set of
    ' timestamp rules and one error handling.
    rtn = Await UpdateResourceListToSyncAsync(RecordInSync, New List(Of syncResourceModel) From {syncResourceModel}, UseMasterDatabase)
    Return rtn
  End Function

  ''' <summary>
  ''' Upserts each model into the local table in list order. The three commands are built once and
  ''' reused, with parameters cleared per row, and the Finally block disposes them on every exit. No
  ''' transaction is opened here, so rows written before a failure stay written.
  ''' </summary>
  Public Async Function UpdateResourceListToSyncAsync(RecordInSync As Boolean, syncResourceModels As List(Of syncResourceModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validation.Success Then Return validation.ToServerReplyContext
    Dim Tablename As String = "tblResource"
    If UseMasterDatabase Then Tablename += "Master"
    ' Only the table name is joined into the text; the ID is bound as @ResourceID on each pass.
    Dim CheckRecordExists As New SqliteCommand("Select [ResourceID] from " & Tablename & " where ResourceID = @ResourceID", LocalDatabase.LocalDatabaseConnection)
    CheckRecordExists.CommandType = CommandType.Text
    ' The update assigns every column except RecordDeleted, so a row already flagged as deleted
    ' stays flagged after an update.
    Dim UpdateRecord As New SqliteCommand("Update " & Tablename & " Set [ResourceID] = @ResourceID,[ResourceDsc] = @ResourceDsc,[RefID] = @RefID,[Barcode] = @Barcode,[PurchaseDate] = @PurchaseDate,[Model] = @Model,[Make] = @Make,[CurrentValue] = @CurrentValue,[DisposedOfReason] = @DisposedOfReason,[DisposedOfDate] = @DisposedOfDate,[Notes] = @Notes,[ResourceStatus] = @ResourceStatus,[OriginalValue] = @OriginalValue,[Supplier] = @Supplier,[OrderNo] = @OrderNo,[SuppliersInvoiceNo] = @SuppliersInvoiceNo,[ResourceFunction] = @ResourceFunction,[InsuranceValue] = @InsuranceValue,[InsuranceRef] = @InsuranceRef,[Owner] = @Owner,[Variation] = @Variation,[LocationSection] = @LocationSection,[DateLastTested] = @DateLastTested,[DateLastStockTake] = @DateLastStockTake,[ResourceGroup] = @ResourceGroup,[ResourceType] = @ResourceType,[ResourceLocation] = @ResourceLocation,[Quantity] = @Quantity,[QuantityOut] = @QuantityOut,[Accessories] = @Accessories,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ResourceID]= @ResourceID", LocalDatabase.LocalDatabaseConnection)
    UpdateRecord.CommandType = CommandType.Text
    ' Inserts always start with RecordDeleted set to 0, so new rows show up in lookups.
    Dim InsertRecord As New SqliteCommand("Insert into " & Tablename & "([ResourceID],[ResourceDsc],[RefID],[Barcode],[PurchaseDate],[Model],[Make],[CurrentValue],[DisposedOfReason],[DisposedOfDate],[Notes],[ResourceStatus],[OriginalValue],[Supplier],[OrderNo],[SuppliersInvoiceNo],[ResourceFunction],[InsuranceValue],[InsuranceRef],[Owner],[Variation],[LocationSection],[DateLastTested],[DateLastStockTake],[ResourceGroup],[ResourceType],[ResourceLocation],[Quantity],[QuantityOut],[Accessories],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ResourceID,@ResourceDsc,@RefID,@Barcode,@PurchaseDate,@Model,@Make,@CurrentValue,@DisposedOfReason,@DisposedOfDate,@Notes,@ResourceStatus,@OriginalValue,@Supplier,@OrderNo,@SuppliersInvoiceNo,@ResourceFunction,@InsuranceValue,@InsuranceRef,@Owner,@Variation,@LocationSection,@DateLastTested,@DateLastStockTake,@ResourceGroup,@ResourceType,@ResourceLocation,@Quantity,@QuantityOut,@Accessories,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
    InsertRecord.CommandType = CommandType.Text
    Dim rtn As New ServerReplyContext
    Try
      For Each syncResourceModel As syncResourceModel In syncResourceModels
        Dim RecordExists As Boolean = False
        ' A database flagged as new is taken to have no rows, so the existence query is skipped
        ' and every model goes to the insert branch.
        If LocalDatabase.IsNewDatabase Then
          RecordExists = False
        Else
          CheckRecordExists.Parameters.Clear()
          ' IDs are bound in Guid.ToString form, the same text the writes store, so the equality
          ' test matches.
          CheckRecordExists.Parameters.AddWithValue("@ResourceID", syncResourceModel.ResourceID.ToString)
          Try
            Using sdr As SqliteDataReader = Await CheckRecordExists.ExecuteReaderAsync
              ' Any returned row marks the record as existing. ResourceID is the primary key, so
              ' at most one row can come back.
              While sdr.Read
                RecordExists = True
              End While
            End Using
          Catch ex As Exception
            ' A failed existence check ends the whole batch at once, with the query and its
            ' parameters written into AdditionalInformation; Finally still disposes the commands.
            rtn.Success = False
            rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
            rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckRecordExists)
            Return rtn
          End Try
        End If
        If RecordExists Then
          UpdateRecord.Parameters.Clear()
          Try
            UpdateRecord.Parameters.AddWithValue("@ResourceID", syncResourceModel.ResourceID.ToString)
            UpdateRecord.Parameters.AddWithValue("@ResourceDsc", syncResourceModel.ResourceDsc)
            UpdateRecord.Parameters.AddWithValue("@RefID", syncResourceModel.RefID)
            UpdateRecord.Parameters.AddWithValue("@Barcode", syncResourceModel.Barcode)
            ' Nullable dates and Guids go through ProxyHelper.SetSQLiteNullable with a type name,
            ' the write-side counterpart of the nullable reads in ReadLookup.
            UpdateRecord.Parameters.AddWithValue("@PurchaseDate", ProxyHelper.SetSQLiteNullable(syncResourceModel.PurchaseDate, "DateTime"))
            UpdateRecord.Parameters.AddWithValue("@Model", syncResourceModel.Model)
            UpdateRecord.Parameters.AddWithValue("@Make", syncResourceModel.Make)
            UpdateRecord.Parameters.AddWithValue("@CurrentValue", syncResourceModel.CurrentValue)
            UpdateRecord.Parameters.AddWithValue("@DisposedOfReason", syncResourceModel.DisposedOfReason)
            UpdateRecord.Parameters.AddWithValue("@DisposedOfDate", ProxyHelper.SetSQLiteNullable(syncResourceModel.DisposedOfDate, "DateTime"))
            UpdateRecord.Parameters.AddWithValue("@Notes", syncResourceModel.Notes)
            UpdateRecord.Parameters.AddWithValue("@ResourceStatus", syncResourceModel.ResourceStatus)
            UpdateRecord.Parameters.AddWithValue("@OriginalValue", syncResourceModel.OriginalValue)
            UpdateRecord.Parameters.AddWithValue("@Supplier", syncResourceModel.Supplier)
            UpdateRecord.Parameters.AddWithValue("@OrderNo", syncResourceModel.OrderNo)
            UpdateRecord.Parameters.AddWithValue("@SuppliersInvoiceNo", syncResourceModel.SuppliersInvoiceNo)
            UpdateRecord.Parameters.AddWithValue("@ResourceFunction", syncResourceModel.ResourceFunction)
            UpdateRecord.Parameters.AddWithValue("@InsuranceValue", syncResourceModel.InsuranceValue)
            UpdateRecord.Parameters.AddWithValue("@InsuranceRef", syncResourceModel.InsuranceRef)
            UpdateRecord.Parameters.AddWithValue("@Owner", syncResourceModel.Owner)
            UpdateRecord.Parameters.AddWithValue("@Variation", syncResourceModel.Variation)
            UpdateRecord.Parameters.AddWithValue("@LocationSection", syncResourceModel.LocationSection)
            UpdateRecord.Parameters.AddWithValue("@DateLastTested", ProxyHelper.SetSQLiteNullable(syncResourceModel.DateLastTested, "DateTime"))
            UpdateRecord.Parameters.AddWithValue("@DateLastStockTake", ProxyHelper.SetSQLiteNullable(syncResourceModel.DateLastStockTake, "DateTime"))
            ' ResourceGroup is required, so it is written straight as Guid text with no nullable
            ' conversion.
            UpdateRecord.Parameters.AddWithValue("@ResourceGroup", syncResourceModel.ResourceGroup.ToString)
            UpdateRecord.Parameters.AddWithValue("@ResourceType", ProxyHelper.SetSQLiteNullable(syncResourceModel.ResourceType, "Guid"))
            UpdateRecord.Parameters.AddWithValue("@ResourceLocation", ProxyHelper.SetSQLiteNullable(syncResourceModel.ResourceLocation, "Guid"))
            UpdateRecord.Parameters.AddWithValue("@Quantity", syncResourceModel.Quantity)
            UpdateRecord.Parameters.AddWithValue("@QuantityOut", syncResourceModel.QuantityOut)
            UpdateRecord.Parameters.AddWithValue("@Accessories", syncResourceModel.Accessories)
            UpdateRecord.Parameters.AddWithValue("@Archive", syncResourceModel.Archive)
            ' RecordInSync True means the row now matches the server: ModifiedDateTime is cleared
            ' and LastSyncDateTime is set to now. False marks a local change: ModifiedDateTime is
            ' set to now and LastSyncDateTime keeps the model's own value. Both use local time to
            ' the minute, so a time of 14:05:59 is written as 14:05.
            If RecordInSync Then
              UpdateRecord.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              UpdateRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              UpdateRecord.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              UpdateRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncResourceModel.LastSyncDateTime))
            End If
            Await UpdateRecord.ExecuteNonQueryAsync
          Catch ex As Exception
            ' An update failure records the error with the update's text and parameters and
            ' returns at once; models later in the list are not processed.
            rtn.Success = False
            rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
            rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateRecord)
            Return rtn
          End Try
        Else
          Try
            InsertRecord.Parameters.Clear()
            InsertRecord.Parameters.AddWithValue("@ResourceID", syncResourceModel.ResourceID.ToString)
            InsertRecord.Parameters.AddWithValue("@ResourceDsc", syncResourceModel.ResourceDsc)
            InsertRecord.Parameters.AddWithValue("@RefID", syncResourceModel.RefID)
            InsertRecord.Parameters.AddWithValue("@Barcode", syncResourceModel.Barcode)
            InsertRecord.Parameters.AddWithValue("@PurchaseDate", ProxyHelper.SetSQLiteNullable(syncResourceModel.PurchaseDate, "DateTime"))
            InsertRecord.Parameters.AddWithValue("@Model", syncResourceModel.Model)
            InsertRecord.Parameters.AddWithValue("@Make", syncResourceModel.Make)
            InsertRecord.Parameters.AddWithValue("@CurrentValue", syncResourceModel.CurrentValue)
            InsertRecord.Parameters.AddWithValue("@DisposedOfReason", syncResourceModel.DisposedOfReason)
            InsertRecord.Parameters.AddWithValue("@DisposedOfDate", ProxyHelper.SetSQLiteNullable(syncResourceModel.DisposedOfDate, "DateTime"))
            InsertRecord.Parameters.AddWithValue("@Notes", syncResourceModel.Notes)
            InsertRecord.Parameters.AddWithValue("@ResourceStatus", syncResourceModel.ResourceStatus)
            InsertRecord.Parameters.AddWithValue("@OriginalValue", syncResourceModel.OriginalValue)
            InsertRecord.Parameters.AddWithValue("@Supplier", syncResourceModel.Supplier)
            InsertRecord.Parameters.AddWithValue("@OrderNo", syncResourceModel.OrderNo)
            InsertRecord.Parameters.AddWithValue("@SuppliersInvoiceNo", syncResourceModel.SuppliersInvoiceNo)
            InsertRecord.Parameters.AddWithValue("@ResourceFunction", syncResourceModel.ResourceFunction)
            InsertRecord.Parameters.AddWithValue("@InsuranceValue", syncResourceModel.InsuranceValue)
            InsertRecord.Parameters.AddWithValue("@InsuranceRef", syncResourceModel.InsuranceRef)
            InsertRecord.Parameters.AddWithValue("@Owner", syncResourceModel.Owner)
            InsertRecord.Parameters.AddWithValue("@Variation", syncResourceModel.Variation)
            InsertRecord.Parameters.AddWithValue("@LocationSection", syncResourceModel.LocationSection)
            InsertRecord.Parameters.AddWithValue("@DateLastTested", ProxyHelper.SetSQLiteNullable(syncResourceModel.DateLastTested, "DateTime"))
            InsertRecord.Parameters.AddWithValue("@DateLastStockTake", ProxyHelper.SetSQLiteNullable(syncResourceModel.DateLastStockTake, "DateTime"))
            InsertRecord.Parameters.AddWithValue("@ResourceGroup", syncResourceModel.ResourceGroup.ToString)
            InsertRecord.Parameters.AddWithValue("@ResourceType", ProxyHelper.SetSQLiteNullable(syncResourceModel.ResourceType, "Guid"))
            InsertRecord.Parameters.AddWithValue("@ResourceLocation", ProxyHelper.SetSQLiteNullable(syncResourceModel.ResourceLocation, "Guid"))
            InsertRecord.Parameters.AddWithValue("@Quantity", syncResourceModel.Quantity)
            InsertRecord.Parameters.AddWithValue("@QuantityOut", syncResourceModel.QuantityOut)
            InsertRecord.Parameters.AddWithValue("@Accessories", syncResourceModel.Accessories)
            InsertRecord.Parameters.AddWithValue("@Archive", syncResourceModel.Archive)
            ' Same timestamp rules as the update branch, so a row gets identical stamps whether it
            ' was inserted or updated.
            If RecordInSync Then
              InsertRecord.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
              InsertRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
            Else
              InsertRecord.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
              InsertRecord.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncResourceModel.LastSyncDateTime))
            End If
            Await InsertRecord.ExecuteNonQueryAsync
          Catch ex As Exception
            ' An insert failure records the error and leaves the loop with Exit For instead of
            ' Return. The rest of the list is skipped, and rtn carries the error out after Finally
            ' has run.
            rtn.Success = False
            rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
            rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertRecord)
            Exit For
          End Try
        End If
      Next
    Catch ex As Exception
      ' Catches anything the per-row handlers did not, such as a failure while iterating. The
      ' connection string is added to the error information in place of a command dump.
      rtn.Success = False
      rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
      rtn.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
    Finally
      CheckRecordExists.Dispose()
      UpdateRecord.Dispose()
      InsertRecord.Dispose()
    End Try
    Return rtn
  End Function

  ''' <summary>
  ''' RecordInSync True deletes the row outright. False only sets RecordDeleted, which hides the row
  ''' from every lookup but keeps it in the table. Errors are reported in the reply rather than
  ''' thrown, and an ID with no row affects nothing and still succeeds.
  ''' </summary>
  Public Async Function DeleteResourceToSyncAsync(RecordInSync As Boolean, ResourceID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validation.Success Then Return validation.ToServerReplyContext
    Dim Tablename As String = "tblResource"
    If UseMasterDatabase Then Tablename += "Master"
    Dim rtn As New ServerReplyContext
    If RecordInSync Then
      ' Using disposes the command even when the catch has filled in the error.
      Using DeleteCommand As New SqliteCommand("Delete from " & Tablename & " where [ResourceID] = @ResourceID", LocalDatabase.LocalDatabaseConnection)
        DeleteCommand.CommandType = CommandType.Text
        Try
          DeleteCommand.Parameters.AddWithValue("@ResourceID", ResourceID.ToString)
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          rtn.Success = False
          rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
          rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    Else
      Using UpdateCommand As New SqliteCommand("Update " & Tablename & " Set RecordDeleted = 1 where [ResourceID] = @ResourceID", LocalDatabase.LocalDatabaseConnection)
        UpdateCommand.CommandType = CommandType.Text
        Try
          UpdateCommand.Parameters.AddWithValue("@ResourceID", ResourceID.ToString)
          Await UpdateCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          rtn.Success = False
          rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
          rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
        End Try
      End Using
    End If
    Return rtn
  End Function

  ''' <summary>
  ''' Batch form of the delete above; all IDs are handled by one statement, so the rows are removed
  ''' or flagged together.
  ''' </summary>
  Public Async Function DeleteResourceListToSyncAsync(RecordInSync As Boolean, syncResourceIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
    Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validation.Success Then Return validation.ToServerReplyContext
    Dim Tablename As String = "tblResource"
    If UseMasterDatabase Then Tablename += "Master"
    Dim DeleteList As String = ""
    ' Builds a quoted, comma-separated list, so two Guids give 'id1','id2'. The empty first branch
    ' only skips the comma before the first item. An empty list leaves the text empty, which
    ' produces In ().
    For Each ID As Guid In syncResourceIDGuids
      If DeleteList = "" Then
      Else
        DeleteList += ","
      End If
      DeleteList += "'" & ID.ToString & "'"
    Next
    Dim rtn As New ServerReplyContext
    If RecordInSync Then
      ' The Guids go into the text in their default form, the same one the sync writes store in
      ' ResourceID.
      Using DeleteCommand As New SqliteCommand("Delete from " & Tablename & " where [ResourceID] In (" & DeleteList & ")", LocalDatabase.LocalDatabaseConnection)
        DeleteCommand.CommandType = CommandType.Text
        Try
          Await DeleteCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          rtn.Success = False
          rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
          rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
        End Try
      End Using
    Else
      Using UpdateCommand As New SqliteCommand("Update " & Tablename & " Set RecordDeleted = 1 where [ResourceID] In (" & DeleteList & ")", LocalDatabase.LocalDatabaseConnection)
        UpdateCommand.CommandType = CommandType.Text
        Try
          Await UpdateCommand.ExecuteNonQueryAsync
        Catch ex As Exception
          rtn.Success = False
          rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
          rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
        End Try
      End Using
    End If
    Return rtn
  End Function

  ''' <summary>
  ''' Predicate is raw SQL for the where clause. It is wrapped in parentheses so an OR inside it
  ''' cannot get past the RecordDeleted filter: a Predicate of a=1 or b=2 becomes where (a=1 or b=2)
  ''' and tblResource.RecordDeleted = 0, followed by the sort order. An empty Predicate leaves only
  ''' the deleted filter.
  ''' </summary>
  Public Async Function ResourceLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKResourceModel))
    Dim rtn As New ServerLKModelListReplyContext(Of LKResourceModel)
    Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    Dim Tablename As String = "tblResource"
    If UseMasterDatabase Then Tablename += "Master"
    If validation.Success Then
      Dim SQL As String = ""
      Dim LookupSortOrder As String
      ' The inherited GetLookupListSortOrder supplies the order by clause. When it is empty, the
      ' list falls back to ordering on the table's ResourceDsc.
      LookupSortOrder = GetLookupListSortOrder()
      If LookupSortOrder = "" Then LookupSortOrder = "order by " & Tablename & ".ResourceDsc"
      SQL = LookupSQL(UseMasterDatabase)
      If Predicate = "" Then
        SQL += " where " & Tablename & ".RecordDeleted = 0 " & LookupSortOrder
      Else
        SQL += " where (" & Predicate & ") and " & Tablename & ".RecordDeleted = 0 " & LookupSortOrder
      End If
      Using lookupsqc As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
        Try
          lookupsqc.CommandType = CommandType.Text
          ' Rows are mapped one at a time through ReadLookup. A mapping exception falls into the
          ' catch, which returns the rows gathered so far with Success False and the query
          ' recorded.
          Using sdr As SqliteDataReader = Await lookupsqc.ExecuteReaderAsync
            While sdr.Read
              rtn.ModelList.Add(ReadLookup(sdr))
            End While
          End Using
          Return rtn
        Catch ex As Exception
          rtn.Success = False
          rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
          rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lookupsqc)
          Return rtn
        End Try
      End Using
    Else
      rtn.Success = False
      rtn.ErrorContext = validation.ErrorContext
      Return rtn
    End If
  End Function

  ''' <summary>
  ''' Returns the non-deleted row for the ID. When nothing matches, rtn.Model keeps the value the
  ''' new reply starts with, and no error is set, so callers must check Model and not just Success.
  ''' </summary>
  Public Async Function ResourceLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKResourceModel))
    Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If validation.Success Then
      Dim Tablename As String = "tblResource"
      If UseMasterDatabase Then Tablename += "Master"
      Dim rtn As New ServerLKModelReplyContext(Of LKResourceModel)
      ' The ID is formatted into quotes in the same hyphenated form the sync writes store, and the
      ' table-qualified RecordDeleted filter is added after it.
      Using lookupsqc As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ResourceID = '{0}' and " & Tablename & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
        Try
          lookupsqc.CommandType = CommandType.Text
          Using sdr As SqliteDataReader = Await lookupsqc.ExecuteReaderAsync
            ' The loop keeps the last row read; because ResourceID is the primary key, there is at
            ' most one.
            While sdr.Read
              rtn.Model = ReadLookup(sdr)
            End While
          End Using
          Return rtn
        Catch ex As Exception
          rtn.Success = False
          rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
          rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lookupsqc)
          Return rtn
        End Try
      End Using
    Else
      ' A validation failure builds a fresh reply holding only the error context, without running
      ' the query.
      Return New ServerLKModelReplyContext(Of LKResourceModel) With {.Success = False, .ErrorContext = validation.ErrorContext}
    End If
  End Function

  ''' <summary>
  ''' This method and the ByX lookups below fall back to an unqualified order by ResourceDsc. They
  ''' also return the reply after the Using block instead of from inside the Try, so a query error
  ''' still comes back as a reply with Success False.
  ''' </summary>
  Public Async Function ResourceLookupByResourceTypeAsync(ResourceType As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKResourceModel))
    Dim rtn As New ServerModelListReplyContext(Of LKResourceModel)
    Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validation.Success Then
      rtn.Success = False
      rtn.ErrorContext = validation.ErrorContext
      Return rtn
    End If
    Dim Tablename As String = "tblResource"
    If UseMasterDatabase Then Tablename += "Master"
    Dim SQL As String = ""
    Dim LookupSortOrder As String
    LookupSortOrder = GetLookupListSortOrder()
    If LookupSortOrder = "" Then LookupSortOrder = "order by ResourceDsc"
    SQL = LookupSQL(UseMasterDatabase)
    ' The {0} placeholder is filled by String.Format with the Guid's default text, which matches
    ' the form stored in ResourceType.
    SQL += " where " & Tablename & ".ResourceType = '{0}' and " & Tablename & ".RecordDeleted=0 " & LookupSortOrder
    Using lookupsqc As New SqliteCommand(String.Format(SQL, ResourceType), LocalDatabase.LocalDatabaseConnection)
      Try
        lookupsqc.CommandType = CommandType.Text
        Using sdr As SqliteDataReader = Await lookupsqc.ExecuteReaderAsync
          While sdr.Read
            rtn.ModelList.Add(ReadLookup(sdr))
          End While
        End Using
      Catch ex As Exception
        rtn.Success = False
        rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lookupsqc)
      End Try
    End Using
    Return rtn
  End Function

  Public Async Function ResourceLookupByResourceLocationAsync(ResourceLocation As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKResourceModel))
    Dim rtn As New ServerModelListReplyContext(Of LKResourceModel)
    Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validation.Success Then
      rtn.Success = False
      rtn.ErrorContext = validation.ErrorContext
      Return rtn
    End If
    Dim Tablename As String = "tblResource"
    If UseMasterDatabase Then Tablename += "Master"
    Dim SQL As String = ""
    Dim LookupSortOrder As String
    LookupSortOrder = GetLookupListSortOrder()
    If LookupSortOrder = "" Then LookupSortOrder = "order by ResourceDsc"
    SQL = LookupSQL(UseMasterDatabase)
    ' Filters on the location Guid with the same quoted format, combined with the table-qualified
    ' RecordDeleted filter.
    SQL += " where ResourceLocation = '{0}' and " & Tablename & ".RecordDeleted=0 " & LookupSortOrder
    Using lookupsqc As New SqliteCommand(String.Format(SQL, ResourceLocation), LocalDatabase.LocalDatabaseConnection)
      Try
        lookupsqc.CommandType = CommandType.Text
        Using sdr As SqliteDataReader = Await lookupsqc.ExecuteReaderAsync
          While sdr.Read
            rtn.ModelList.Add(ReadLookup(sdr))
          End While
        End Using
      Catch ex As Exception
        rtn.Success = False
        rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lookupsqc)
      End Try
    End Using
    Return rtn
  End Function

  Public Async Function ResourceLookupByResourceGroupAsync(ResourceGroup As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKResourceModel))
    Dim rtn As New ServerModelListReplyContext(Of LKResourceModel)
    Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validation.Success Then
      rtn.Success = False
      rtn.ErrorContext = validation.ErrorContext
      Return rtn
    End If
    Dim Tablename As String = "tblResource"
    If UseMasterDatabase Then Tablename += "Master"
    Dim SQL As String = ""
    Dim LookupSortOrder As String
    LookupSortOrder = GetLookupListSortOrder()
    If LookupSortOrder = "" Then LookupSortOrder = "order by ResourceDsc"
    SQL = LookupSQL(UseMasterDatabase)
    ' Group filter; the same resources also have to pass LookupSQL's inner joins on group and
    ' category, or they are left out.
    SQL += " where " & Tablename & ".ResourceGroup = '{0}' and " & Tablename & ".RecordDeleted=0 " & LookupSortOrder
    Using lookupsqc As New SqliteCommand(String.Format(SQL, ResourceGroup), LocalDatabase.LocalDatabaseConnection)
      Try
        lookupsqc.CommandType = CommandType.Text
        Using sdr As SqliteDataReader = Await lookupsqc.ExecuteReaderAsync
          While sdr.Read
            rtn.ModelList.Add(ReadLookup(sdr))
          End While
        End Using
      Catch ex As Exception
        rtn.Success = False
        rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lookupsqc)
      End Try
    End Using
    Return rtn
  End Function

  Public Async Function ResourceLookupByRefIDAsync(RefID As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKResourceModel))
    Dim rtn As New ServerModelListReplyContext(Of LKResourceModel)
    Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validation.Success Then
      rtn.Success = False
      rtn.ErrorContext = validation.ErrorContext
      Return rtn
    End If
    Dim Tablename As String = "tblResource"
    If UseMasterDatabase Then Tablename += "Master"
    Dim SQL As String = ""
    Dim LookupSortOrder As String
    LookupSortOrder = GetLookupListSortOrder()
    If LookupSortOrder = "" Then LookupSortOrder = "order by ResourceDsc"
    SQL = LookupSQL(UseMasterDatabase)
    ' RefID is bound as a parameter rather than formatted into the text, with null treated as
    ' empty. The match is exact equality, not a pattern search.
    SQL += " where (RefID = @RefID) and " & Tablename & ".RecordDeleted=0 " & LookupSortOrder
    Using lookupsqc As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
      Try
        lookupsqc.CommandType = CommandType.Text
        lookupsqc.Parameters.AddWithValue("@RefID", If(RefID, ""))
        Using sdr As SqliteDataReader = Await lookupsqc.ExecuteReaderAsync
          While sdr.Read
            rtn.ModelList.Add(ReadLookup(sdr))
          End While
        End Using
      Catch ex As Exception
        rtn.Success = False
        rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lookupsqc)
      End Try
    End Using
    Return rtn
  End Function

  Public Async Function ResourceLookupByResourceDscAsync(ResourceDsc As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKResourceModel))
    Dim rtn As New ServerModelListReplyContext(Of LKResourceModel)
    Dim validation As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
    If Not validation.Success Then
      rtn.Success = False
      rtn.ErrorContext = validation.ErrorContext
      Return rtn
    End If
    Dim Tablename As String = "tblResource"
    If UseMasterDatabase Then Tablename += "Master"
    Dim SQL As String = ""
    Dim LookupSortOrder As String
    LookupSortOrder = GetLookupListSortOrder()
    If LookupSortOrder = "" Then LookupSortOrder = "order by ResourceDsc"
    SQL = LookupSQL(UseMasterDatabase)
    ' Description match works like the RefID lookup: a bound parameter, null turned into empty,
    ' and exact equality.
    SQL += " where (ResourceDsc = @ResourceDsc) and " & Tablename & ".RecordDeleted=0 " & LookupSortOrder
    Using lookupsqc As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
      Try
        lookupsqc.CommandType = CommandType.Text
        lookupsqc.Parameters.AddWithValue("@ResourceDsc", If(ResourceDsc, ""))
        Using sdr As SqliteDataReader = Await lookupsqc.ExecuteReaderAsync
          While sdr.Read
            rtn.ModelList.Add(ReadLookup(sdr))
          End While
        End Using
      Catch ex As Exception
        rtn.Success = False
        rtn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
        rtn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lookupsqc)
      End Try
    End Using
    Return rtn
  End Function

End Class
