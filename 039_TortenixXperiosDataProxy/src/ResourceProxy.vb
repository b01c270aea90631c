' Gives the program one object for working with resource records in two places: a remote service,
' reached through the base proxy's GetModelListAsync, GetModelAsync, UpdateModelAsync and
' GetToSyncAsync helpers, and a local SQLite table that ValidateLocalTable creates or rebuilds.
' The UseMasterDatabase flag, set by the constructors, makes the local statements use
' tblResourceMaster instead of tblResource, so it must not change between validating the table and
' reading or writing it. Sync code pulls pages from the server with GetResourceToSyncAsync and
' stores them with UpdateResourceListToSyncAsync, or removes rows with the delete methods. In each
' of these, RecordInSync decides whether the row is stamped as synced or left pending. Local reads
' go through ResourceLookupAsync, which runs LookupSQL's joined select, drops soft-deleted rows
' and maps each row with ReadLookup.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports System.Data.Common
Imports System.IO.Compression
''' <summary>
''' Adds the resource routes, SQL text and column mapping on top of the request and connection
''' plumbing inherited from the base proxy.
''' </summary>
Public Class ResourceProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves the API key, master flag and service flag at whatever the base constructor sets.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets the service flag, then the master flag, then the key. UseUnauthorisedAPIService
    ''' defaults to True here but to False in the Boolean-only overload, so the overload chosen
    ''' changes that default when the optional argument is left out.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' For callers with no API key to pass, so the key keeps the base value. Visual Basic runs the
    ''' parameterless base constructor implicitly before these assignments.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        MyBase.UseMasterDatabase = UseMaster
    End Sub

#Region "Validate Local DB"

    ''' <summary>
    ''' Makes sure the local resource table exists at schema version 4. ReplyObject stays True when
    ''' the table was already current. It becomes False when the table was just created, which tells
    ''' the caller the table is empty and a full sync is needed rather than an incremental one. Any
    ''' failed step returns Success False with the step's error.
    ''' </summary>
    Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        ' Starts at True, and that value survives only if neither check below forces a rebuild.
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim tableName As String = "tblResource"

        ' The master data lives in its own table, so the version check, drop and create below all
        ' act on tblResourceMaster when this flag is set.
        If UseMasterDatabase Then
            tableName &= "Master"
        End If

        ' The Using block disposes the connection on every path, including the early error returns
        ' inside it.
        Using cn As New DatabaseConnection

            ' Must match the schema produced by ResourceModel.GetCreateSQLite. Any stored version
            ' that differs, higher or lower, triggers a drop and rebuild: a stored 3 or 5 both
            ' rebuild, and only 4 keeps the table.
            Const RequiredTBLversion = 4
            'Check if the table exists
            Dim TBLVersionCheck = LocalDatabase.GetLocalObjectVersionNo(tableName, cn.Connection)
            ' A failed version read stops the method before anything is dropped; the reply is
            ' converted to the Boolean reply type with False as its value.
            If TBLVersionCheck.Success = False Then
                rc = TBLVersionCheck.AsServerObjectReplyContext(False)
                Return rc
            End If

            ' Existence is read separately so that the drop below runs only when there is a table
            ' to drop.
            Dim tblResult = LocalDatabase.TableExists(tableName, cn.Connection)
            If tblResult.Success = False Then
                ' The existence reply is returned as it is, so its error context reaches the
                ' caller unchanged.
                Return tblResult
            End If

            ' Rebuilds when the version is not 4 or the table is missing. A table that exists at
            ' version 4 skips straight to returning True.
            If TBLVersionCheck.ReplyObject <> RequiredTBLversion OrElse tblResult.ReplyObject = False Then
                'Drop the table if it exists, so it can be created
                If tblResult.ReplyObject Then
                    ' Dropping discards every local resource row. The False result set below makes
                    ' the caller refill the table from the server.
                    Dim dropRC = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", cn.Connection)
                    If dropRC.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = dropRC.ErrorContext
                        Return rc
                    End If
                End If

                ' GetCreateSQLite yields a sequence of statements, run in order on the same
                ' connection. The first one that fails stops the loop, and its error is returned.
                Dim SQL = ResourceModel.GetCreateSQLite(UseMasterDatabase)
                For Each syncCommand In SQL
                    Dim createRC = LocalDatabase.ExecuteLocalSQL(syncCommand, cn.Connection)
                    If createRC.Success = False Then
                        rc.Success = False
                        rc.ErrorContext = createRC.ErrorContext
                        Return rc
                    End If
                Next
                rc.ReplyObject = False 'Setting to False to force a full sync.
            End If

        End Using

        Return rc

    End Function

#End Region

#Region "ModelObject"

    ''' <summary>
    ''' Maps one row of the LookupSQL result to an LKResourceModel by column name, so every name
    ''' used here must appear in that select list. ResourceID and ResourceGroup are parsed straight
    ''' from their text with Guid.Parse and expect a value in every row. The optional GUIDs and
    ''' dates, and the descriptions and names from the left-joined type and contact tables, go
    ''' through ReadSQLiteNullable because they can be NULL. The remaining columns are assigned from
    ''' the reader's Object value by implicit conversion.
    ''' </summary>
    Public Overloads Shared Function ReadLookup(sdr As SqliteDataReader) As LKResourceModel
        Dim m As New LKResourceModel With {
                 .ResourceID = Guid.Parse(sdr("ResourceID")),
                 .ResourceDsc = sdr("ResourceDsc"),
                 .RefID = sdr("RefID"),
                 .Barcode = sdr("Barcode"),
                 .PurchaseDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("PurchaseDate"), "DateTime"),
                 .Model = sdr("Model"),
                 .Make = sdr("Make"),
                 .CurrentValue = sdr("CurrentValue"),
                 .DisposedOfReason = sdr("DisposedOfReason"),
                 .DisposedOfDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("DisposedOfDate"), "DateTime"),
                 .Notes = sdr("Notes"),
                 .ResourceStatus = sdr("ResourceStatus"),
                 .OriginalValue = sdr("OriginalValue"),
                 .Supplier = sdr("Supplier"),
                 .OrderNo = sdr("OrderNo"),
                 .SuppliersInvoiceNo = sdr("SuppliersInvoiceNo"),
                 .InsuranceValue = sdr("InsuranceValue"),
                 .InsuranceRef = sdr("InsuranceRef"),
                 .Owner = sdr("Owner"),
                 .Variation = sdr("Variation"),
                 .DateLastTested = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("DateLastTested"), "DateTime"),
                 .DateLastStockTake = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("DateLastStockTake"), "DateTime"),
                 .ResourceGroup = Guid.Parse(sdr("ResourceGroup")),
                 .ResourceType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceType"), "Guid"),
                 .ResourceLocation = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceLocation"), "Guid"),
                 .LocationSection = sdr("LocationSection"),
                 .TeacherID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"), "Guid"),
                 .SchoolID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("SchoolID"), "Guid"),
                 .Quantity = sdr("Quantity"),
                 .QuantityOut = sdr("QuantityOut"),
                 .Accessories = sdr("Accessories"),
                 .ActivityRate = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid"),
                 .AvailableForHire = sdr("AvailableForHire"),
                 .AvailableForSale = sdr("AvailableForSale"),
                 .Archive = sdr("Archive"),
                 .ResourceTypeDsc = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ResourceTypeDsc"), "String"),
                 .ResourceGroupDsc = sdr("ResourceGroupDsc"),
                 .ResourceCategoryDsc = sdr("ResourceCategoryDsc"),
                 .ResourceCategoryType = sdr("ResourceCategoryType"),
                 .FirstName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("FirstName"), "String"),
                 .LastName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("LastName"), "String")
             }
        Return m
    End Function

    ''' <summary>
    ''' Selects every resource column plus descriptions from the group, category, type and contact
    ''' tables. The inner joins leave out any resource whose group or category row is missing. The
    ''' left joins keep resources with no type or teacher and give NULL for ResourceTypeDsc,
    ''' FirstName and LastName. The text always names tblResource and hands the master flag to
    ''' TransformLookupSQL, while callers append a where clause and sort order that name
    ''' tblResourceMaster when the flag is set.
    ''' </summary>
    Public Overloads Function LookupSQL() As String
        Dim sql As String = "Select tblResource.ResourceID,
			tblResource.ResourceDsc,
			tblResource.RefID,
			tblResource.Barcode,
			tblResource.PurchaseDate,
			tblResource.Model,
			tblResource.Make,
			tblResource.CurrentValue,
			tblResource.DisposedOfReason,
			tblResource.DisposedOfDate,
			tblResource.Notes,
			tblResource.ResourceStatus,
			tblResource.OriginalValue,
			tblResource.Supplier,
			tblResource.OrderNo,
			tblResource.SuppliersInvoiceNo,
			tblResource.InsuranceValue,
			tblResource.InsuranceRef,
			tblResource.Owner,
			tblResource.Variation,
			tblResource.DateLastTested,
			tblResource.DateLastStockTake,
			tblResource.ResourceGroup,
			tblResource.ResourceType,
			tblResource.ResourceLocation,
			tblResource.LocationSection,
			tblResource.TeacherID,
			tblResource.SchoolID,
			tblResource.Quantity,
			tblResource.QuantityOut,
			tblResource.Accessories,
			tblResource.ActivityRate,
			tblResource.AvailableForHire,
			tblResource.AvailableForSale,
			tblResource.Archive,
			tblResourceType.ResourceTypeDsc,
			tblResourceGroup.ResourceGroupDsc,
			tblResourceCategory.ResourceCategoryDsc,
			tblResourceCategory.ResourceCategoryType,
			tblContact.FirstName,
			tblContact.LastName
			From tblResource
			inner join tblResourceGroup on tblResourceGroup.ResourceGroup=tblResource.ResourceGroup
			inner join tblResourceCategory on tblResourceCategory.ResourceCategory=tblResourceGroup.ResourceCategory
			left join tblResourceType on tblResourceType.ResourceType=tblResource.ResourceType
			left join tblContact on tblContact.ContactID=TeacherID
		"
        Return TransformLookupSQL(sql, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Always returns a clause qualified with the same table name the lookup predicates use, so
    ''' ResourceLookupAsync sorts by RefID here rather than falling back to ResourceDsc.
    ''' </summary>
    Protected Overrides Function GetLookupListSortOrder() As String
        Return If(UseMasterDatabase, "order by tblResourceMaster.RefID", "order by tblResource.RefID")
    End Function

#End Region

    ''' <summary>
    ''' Asks the server about a range of generated references. Prefix is escaped, and Nothing is
    ''' sent as empty; the integers are sent as formatted numbers. For example, Prefix AB, Padding
    ''' 4, FirstID 1 and Count 3 send Prefix=AB&amp;Padding=4&amp;FirstID=1&amp;Count=3.
    ''' </summary>
    Public Async Function CheckRefIDExistsAsync(Prefix As String, Padding As Integer, FirstID As Integer, Count As Integer) As Task(Of ServerModelListReplyContext(Of Resource_CheckRefIDExistsModel))
        Dim query As String = String.Format("Prefix={0}&Padding={1}&FirstID={2}&Count={3}", Uri.EscapeDataString(If(Prefix, "")), Padding, FirstID, Count)
        Return Await GetModelListAsync(Of Resource_CheckRefIDExistsModel)("Resource/CheckRefIDExists", query).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The GUID filters in this and the following methods are sent in the default hyphenated form,
    ''' which needs no escaping. Each call awaits with ConfigureAwait(False), so the continuation
    ''' does not return to the caller's context.
    ''' </summary>
    Public Async Function GetResourceModelListByResourceLocationAsync(ResourceLocation As Guid) As Task(Of ServerModelListReplyContext(Of ResourceModel))
        Dim query As String = String.Format("ResourceLocation={0}", ResourceLocation)
        Return Await GetModelListAsync(Of ResourceModel)("Resource/GetResourceModelListByResourceLocation", query).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same pattern as the location query: one GUID parameter on its own route, returning full
    ''' ResourceModel objects rather than lookup rows.
    ''' </summary>
    Public Async Function GetResourceModelListByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of ResourceModel))
        Dim query As String = String.Format("ActivityRate={0}", ActivityRate)
        Return Await GetModelListAsync(Of ResourceModel)("Resource/GetResourceModelListByActivityRate", query).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceModelListByResourceGroupAsync(ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of ResourceModel))
        Dim query As String = String.Format("ResourceGroup={0}", ResourceGroup)
        Return Await GetModelListAsync(Of ResourceModel)("Resource/GetResourceModelListByResourceGroup", query).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceModelListByResourceTypeAsync(ResourceType As Guid) As Task(Of ServerModelListReplyContext(Of ResourceModel))
        Dim query As String = String.Format("ResourceType={0}", ResourceType)
        Return Await GetModelListAsync(Of ResourceModel)("Resource/GetResourceModelListByResourceType", query).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceModelListBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of ResourceModel))
        Dim query As String = String.Format("SchoolID={0}", SchoolID)
        Return Await GetModelListAsync(Of ResourceModel)("Resource/GetResourceModelListBySchoolID", query).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The server-side counterpart of ResourceLookupByTeacherIDAsync. This one returns full models
    ''' from the service, while the lookup reads the local table.
    ''' </summary>
    Public Async Function GetResourceModelListByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ResourceModel))
        Dim query As String = String.Format("TeacherID={0}", TeacherID)
        Return Await GetModelListAsync(Of ResourceModel)("Resource/GetResourceModelListByTeacherID", query).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Text filters are escaped with Uri.EscapeDataString so characters such as &amp; or = cannot
    ''' split the query string. For example, RefID A&amp;B is sent as RefID=A%26B, and Nothing is
    ''' sent as an empty value.
    ''' </summary>
    Public Async Function GetResourceModelListByRefIDAsync(RefID As String) As Task(Of ServerModelListReplyContext(Of ResourceModel))
        Dim query As String = String.Format("RefID={0}", Uri.EscapeDataString(If(RefID, "")))
        Return Await GetModelListAsync(Of ResourceModel)("Resource/GetResourceModelListByRefID", query).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same escaping as the RefID variant; a description containing a space is sent with %20 in its
    ''' place.
    ''' </summary>
    Public Async Function GetResourceModelListByResourceDscAsync(ResourceDsc As String) As Task(Of ServerModelListReplyContext(Of ResourceModel))
        Dim query As String = String.Format("ResourceDsc={0}", Uri.EscapeDataString(If(ResourceDsc, "")))
        Return Await GetModelListAsync(Of ResourceModel)("Resource/GetResourceModelListByResourceDsc", query).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model to the server and clears its change tracking with AcceptAllChanges only when
    ''' the call succeeds. On failure the model keeps its pending state, so a later save can send it
    ''' again.
    ''' </summary>
    Public Async Function UpdateResourceModelAsync(ResourceModel As ResourceModel) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext = Await UpdateModelAsync(Of ResourceModel)("Resource", ResourceModel).ConfigureAwait(False)
        If rc.Success Then
            ResourceModel.AcceptAllChanges()
        End If
        Return rc
    End Function

    Public Async Function UpdateResourceModelListAsync(ResourceModels As List(Of ResourceModel)) As Task(Of ServerReplyContext)
        ' An empty list returns a new default reply without any server call. A Nothing list is not
        ' handled here and would throw on Count.
        If ResourceModels.Count > 0 Then
            ' Unchanged models are filtered out, and Or evaluates both checks for each model. If
            ' the list has items but none changed, an empty list is still sent.
            Dim changedModels As List(Of ResourceModel) = ResourceModels.Where(Function(r) r.IsAddedOrModified() Or r.IsDeleted()).ToList()
            Dim rc As ServerReplyContext = Await UpdateModelListAsync(Of ResourceModel)("Resource", changedModels).ConfigureAwait(False)
            ' Changes are accepted only on the models that were sent, and only after the whole
            ' batch succeeds.
            If rc.Success Then
                For Each changedModel In changedModels
                    changedModel.AcceptAllChanges()
                Next
            End If
            Return rc
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Combines an unescaped GUID with an escaped free-text ID in one query string.
    ''' </summary>
    Public Async Function SelectByRefIDAndTeacherIDAsync(TeacherID As Guid, ID As String) As Task(Of ServerModelListReplyContext(Of Resource_SelectByRefIDAndTeacherIDModel))
        Dim query As String = String.Format("TeacherID={0}&ID={1}", TeacherID, Uri.EscapeDataString(If(ID, "")))
        Return Await GetModelListAsync(Of Resource_SelectByRefIDAndTeacherIDModel)("Resource/SelectByRefIDAndTeacherID", query).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Passes the last sync time, paging window, customer, owner and split mode straight to the
    ''' base GetToSyncAsync under the Resource route, adding no logic of its own.
    ''' </summary>
    Public Async Function GetResourceToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ResourceModel))
        Return Await GetToSyncAsync(Of ResourceModel)("Resource", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps the model in a one-item list, so single and batch writes follow the same upsert and
    ''' timestamp rules.
    ''' </summary>
    Public Async Function UpdateResourceToSyncAsync(RecordInSync As Boolean, ResourceModel As ResourceModel) As Task(Of ServerReplyContext)
        Return Await UpdateResourceListToSyncAsync(RecordInSync, New List(Of ResourceModel) From {ResourceModel})
    End Function

    ''' <summary>
    ''' Writes server records into the local table as an upsert inside one transaction. For each
    ''' model, a select by ResourceID chooses between update and insert; the three commands are
    ''' built once, and their parameters are cleared for each row. RecordInSync True clears
    ''' ModifiedDateTime and stamps LastSyncDateTime with the local time now. False stamps
    ''' ModifiedDateTime now and keeps the model's own LastSyncDateTime. Every caught failure
    ''' returns before Commit, so disposing the transaction rolls back rows already written in the
    ''' same call.
    ''' </summary>
    Public Async Function UpdateResourceListToSyncAsync(RecordInSync As Boolean, ResourceModels As List(Of ResourceModel)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext

        Dim tableName As String = "tblResource"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If

        Using cn As New DatabaseConnection
            Using trans = cn.Connection.BeginTransaction(True)
                ' Values travel as @ parameters; only the table name is concatenated, and it is
                ' one of the two names chosen above.
                Dim cmdSelect As New SqliteCommand("Select [ResourceID] from " & tableName & " where ResourceID = @ResourceID", cn.Connection, trans)
                cmdSelect.CommandType = CommandType.Text
                ' Rewrites every data column plus both timestamps but leaves RecordDeleted alone,
                ' so a row soft-deleted locally stays marked deleted after a refresh.
                Dim cmdUpdate As New SqliteCommand("Update " & tableName & " Set [ResourceID] = @ResourceID,[ResourceDsc] = @ResourceDsc,[RefID] = @RefID,[Barcode] = @Barcode,[PurchaseDate] = @PurchaseDate,[Model] = @Model,[Make] = @Make,[CurrentValue] = @CurrentValue,[DisposedOfReason] = @DisposedOfReason,[DisposedOfDate] = @DisposedOfDate,[Notes] = @Notes,[ResourceStatus] = @ResourceStatus,[OriginalValue] = @OriginalValue,[Supplier] = @Supplier,[OrderNo] = @OrderNo,[SuppliersInvoiceNo] = @SuppliersInvoiceNo,[InsuranceValue] = @InsuranceValue,[InsuranceRef] = @InsuranceRef,[Owner] = @Owner,[Variation] = @Variation,[DateLastTested] = @DateLastTested,[DateLastStockTake] = @DateLastStockTake,[ResourceGroup] = @ResourceGroup,[ResourceType] = @ResourceType,[ResourceLocation] = @ResourceLocation,[LocationSection] = @LocationSection,[TeacherID] = @TeacherID,[SchoolID] = @SchoolID,[Quantity] = @Quantity,[QuantityOut] = @QuantityOut,[Accessories] = @Accessories,[ActivityRate] = @ActivityRate,[AvailableForHire] = @AvailableForHire,[AvailableForSale] = @AvailableForSale,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ResourceID]= @ResourceID", cn.Connection, trans)
                cmdUpdate.CommandType = CommandType.Text
                ' Inserts set RecordDeleted to the literal 0, so each new row is live.
                Dim cmdInsert As New SqliteCommand("Insert into " & tableName & "([ResourceID],[ResourceDsc],[RefID],[Barcode],[PurchaseDate],[Model],[Make],[CurrentValue],[DisposedOfReason],[DisposedOfDate],[Notes],[ResourceStatus],[OriginalValue],[Supplier],[OrderNo],[SuppliersInvoiceNo],[InsuranceValue],[InsuranceRef],[Owner],[Variation],[DateLastTested],[DateLastStockTake],[ResourceGroup],[ResourceType],[ResourceLocation],[LocationSection],[TeacherID],[SchoolID],[Quantity],[QuantityOut],[Accessories],[ActivityRate],[AvailableForHire],[AvailableForSale],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ResourceID,@ResourceDsc,@RefID,@Barcode,@PurchaseDate,@Model,@Make,@CurrentValue,@DisposedOfReason,@DisposedOfDate,@Notes,@ResourceStatus,@OriginalValue,@Supplier,@OrderNo,@SuppliersInvoiceNo,@InsuranceValue,@InsuranceRef,@Owner,@Variation,@DateLastTested,@DateLastStockTake,@ResourceGroup,@ResourceType,@ResourceLocation,@LocationSection,@TeacherID,@SchoolID,@Quantity,@QuantityOut,@Accessories,@ActivityRate,@AvailableForHire,@AvailableForSale,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", cn.Connection, trans)
                cmdInsert.CommandType = CommandType.Text

                Try
                    For Each syncModel In ResourceModels
                        Dim recordExists As Boolean = False
                        ' The same command object is reused for every model, so without this clear
                        ' the parameters of earlier rows would pile up on it.
                        cmdSelect.Parameters.Clear()
                        ' GUIDs are stored in their string form, which is what ReadLookup parses
                        ' back with Guid.Parse.
                        cmdSelect.Parameters.AddWithValue("@ResourceID", syncModel.ResourceID.ToString())
                        Try
                            ' Reading any row sets the flag. The reader is disposed before the
                            ' write, leaving the connection free for the update or insert.
                            Using sdr = Await cmdSelect.ExecuteReaderAsync()
                                While sdr.Read()
                                    recordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSelect)
                            Return rc
                        End Try

                        If recordExists Then
                            cmdUpdate.Parameters.Clear()
                            Try
                                cmdUpdate.Parameters.AddWithValue("@ResourceID", syncModel.ResourceID.ToString())
                                cmdUpdate.Parameters.AddWithValue("@ResourceDsc", syncModel.ResourceDsc)
                                cmdUpdate.Parameters.AddWithValue("@RefID", syncModel.RefID)
                                cmdUpdate.Parameters.AddWithValue("@Barcode", syncModel.Barcode)
                                ' Optional dates and GUIDs are converted by SetSQLiteNullable with
                                ' a type name, the counterpart of the ReadSQLiteNullable calls in
                                ' ReadLookup.
                                cmdUpdate.Parameters.AddWithValue("@PurchaseDate", CoreFunctions.SetSQLiteNullable(syncModel.PurchaseDate, "DateTime"))
                                cmdUpdate.Parameters.AddWithValue("@Model", syncModel.Model)
                                cmdUpdate.Parameters.AddWithValue("@Make", syncModel.Make)
                                cmdUpdate.Parameters.AddWithValue("@CurrentValue", syncModel.CurrentValue)
                                cmdUpdate.Parameters.AddWithValue("@DisposedOfReason", syncModel.DisposedOfReason)
                                cmdUpdate.Parameters.AddWithValue("@DisposedOfDate", CoreFunctions.SetSQLiteNullable(syncModel.DisposedOfDate, "DateTime"))
                                cmdUpdate.Parameters.AddWithValue("@Notes", syncModel.Notes)
                                cmdUpdate.Parameters.AddWithValue("@ResourceStatus", syncModel.ResourceStatus)
                                cmdUpdate.Parameters.AddWithValue("@OriginalValue", syncModel.OriginalValue)
                                cmdUpdate.Parameters.AddWithValue("@Supplier", syncModel.Supplier)
                                cmdUpdate.Parameters.AddWithValue("@OrderNo", syncModel.OrderNo)
                                cmdUpdate.Parameters.AddWithValue("@SuppliersInvoiceNo", syncModel.SuppliersInvoiceNo)
                                cmdUpdate.Parameters.AddWithValue("@InsuranceValue", syncModel.InsuranceValue)
                                cmdUpdate.Parameters.AddWithValue("@InsuranceRef", syncModel.InsuranceRef)
                                cmdUpdate.Parameters.AddWithValue("@Owner", syncModel.Owner)
                                cmdUpdate.Parameters.AddWithValue("@Variation", syncModel.Variation)
                                cmdUpdate.Parameters.AddWithValue("@DateLastTested", CoreFunctions.SetSQLiteNullable(syncModel.DateLastTested, "DateTime"))
                                cmdUpdate.Parameters.AddWithValue("@DateLastStockTake", CoreFunctions.SetSQLiteNullable(syncModel.DateLastStockTake, "DateTime"))
                                ' ResourceGroup is required and is written as plain GUID text,
                                ' which is why ReadLookup parses it without a null check.
                                cmdUpdate.Parameters.AddWithValue("@ResourceGroup", syncModel.ResourceGroup.ToString())
                                cmdUpdate.Parameters.AddWithValue("@ResourceType", CoreFunctions.SetSQLiteNullable(syncModel.ResourceType, "Guid"))
                                cmdUpdate.Parameters.AddWithValue("@ResourceLocation", CoreFunctions.SetSQLiteNullable(syncModel.ResourceLocation, "Guid"))
                                cmdUpdate.Parameters.AddWithValue("@LocationSection", syncModel.LocationSection)
                                cmdUpdate.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(syncModel.TeacherID, "Guid"))
                                cmdUpdate.Parameters.AddWithValue("@SchoolID", CoreFunctions.SetSQLiteNullable(syncModel.SchoolID, "Guid"))
                                cmdUpdate.Parameters.AddWithValue("@Quantity", syncModel.Quantity)
                                cmdUpdate.Parameters.AddWithValue("@QuantityOut", syncModel.QuantityOut)
                                cmdUpdate.Parameters.AddWithValue("@Accessories", syncModel.Accessories)
                                cmdUpdate.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(syncModel.ActivityRate, "Guid"))
                                cmdUpdate.Parameters.AddWithValue("@AvailableForHire", syncModel.AvailableForHire)
                                cmdUpdate.Parameters.AddWithValue("@AvailableForSale", syncModel.AvailableForSale)
                                cmdUpdate.Parameters.AddWithValue("@Archive", syncModel.Archive)
                                ' Both timestamps are written as text in yyyy-MM-dd HH:mm:ss.fff.
                                ' That format is fixed width with the largest unit first, so
                                ' string order matches time order in comparisons.
                                If RecordInSync Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", syncModel.LastSyncDateTime))
                                End If
                                Await cmdUpdate.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' The failing update's SQL and parameter values are attached,
                                ' which identifies the model that stopped the batch.
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                Return rc
                            End Try
                        Else
                            ' The insert binds the same values in the same way as the update. When
                            ' a column is added, both parameter lists, both SQL strings,
                            ' LookupSQL, ReadLookup, the create SQL and RequiredTBLversion have to
                            ' move together.
                            Try
                                cmdInsert.Parameters.Clear()
                                cmdInsert.Parameters.AddWithValue("@ResourceID", syncModel.ResourceID.ToString())
                                cmdInsert.Parameters.AddWithValue("@ResourceDsc", syncModel.ResourceDsc)
                                cmdInsert.Parameters.AddWithValue("@RefID", syncModel.RefID)
                                cmdInsert.Parameters.AddWithValue("@Barcode", syncModel.Barcode)
                                cmdInsert.Parameters.AddWithValue("@PurchaseDate", CoreFunctions.SetSQLiteNullable(syncModel.PurchaseDate, "DateTime"))
                                cmdInsert.Parameters.AddWithValue("@Model", syncModel.Model)
                                cmdInsert.Parameters.AddWithValue("@Make", syncModel.Make)
                                cmdInsert.Parameters.AddWithValue("@CurrentValue", syncModel.CurrentValue)
                                cmdInsert.Parameters.AddWithValue("@DisposedOfReason", syncModel.DisposedOfReason)
                                cmdInsert.Parameters.AddWithValue("@DisposedOfDate", CoreFunctions.SetSQLiteNullable(syncModel.DisposedOfDate, "DateTime"))
                                cmdInsert.Parameters.AddWithValue("@Notes", syncModel.Notes)
                                cmdInsert.Parameters.AddWithValue("@ResourceStatus", syncModel.ResourceStatus)
                                cmdInsert.Parameters.AddWithValue("@OriginalValue", syncModel.OriginalValue)
                                cmdInsert.Parameters.AddWithValue("@Supplier", syncModel.Supplier)
                                cmdInsert.Parameters.AddWithValue("@OrderNo", syncModel.OrderNo)
                                cmdInsert.Parameters.AddWithValue("@SuppliersInvoiceNo", syncModel.SuppliersInvoiceNo)
                                cmdInsert.Parameters.AddWithValue("@InsuranceValue", syncModel.InsuranceValue)
                                cmdInsert.Parameters.AddWithValue("@InsuranceRef", syncModel.InsuranceRef)
                                cmdInsert.Parameters.AddWithValue("@Owner", syncModel.Owner)
                                cmdInsert.Parameters.AddWithValue("@Variation", syncModel.Variation)
                                cmdInsert.Parameters.AddWithValue("@DateLastTested", CoreFunctions.SetSQLiteNullable(syncModel.DateLastTested, "DateTime"))
                                cmdInsert.Parameters.AddWithValue("@DateLastStockTake", CoreFunctions.SetSQLiteNullable(syncModel.DateLastStockTake, "DateTime"))
                                cmdInsert.Parameters.AddWithValue("@ResourceGroup", syncModel.ResourceGroup.ToString())
                                cmdInsert.Parameters.AddWithValue("@ResourceType", CoreFunctions.SetSQLiteNullable(syncModel.ResourceType, "Guid"))
                                cmdInsert.Parameters.AddWithValue("@ResourceLocation", CoreFunctions.SetSQLiteNullable(syncModel.ResourceLocation, "Guid"))
                                cmdInsert.Parameters.AddWithValue("@LocationSection", syncModel.LocationSection)
                                cmdInsert.Parameters.AddWithValue("@TeacherID", CoreFunctions.SetSQLiteNullable(syncModel.TeacherID, "Guid"))
                                cmdInsert.Parameters.AddWithValue("@SchoolID", CoreFunctions.SetSQLiteNullable(syncModel.SchoolID, "Guid"))
                                cmdInsert.Parameters.AddWithValue("@Quantity", syncModel.Quantity)
                                cmdInsert.Parameters.AddWithValue("@QuantityOut", syncModel.QuantityOut)
                                cmdInsert.Parameters.AddWithValue("@Accessories", syncModel.Accessories)
                                cmdInsert.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(syncModel.ActivityRate, "Guid"))
                                cmdInsert.Parameters.AddWithValue("@AvailableForHire", syncModel.AvailableForHire)
                                cmdInsert.Parameters.AddWithValue("@AvailableForSale", syncModel.AvailableForSale)
                                cmdInsert.Parameters.AddWithValue("@Archive", syncModel.Archive)
                                ' Same timestamp rule as the update branch, so a row's sync state
                                ' does not depend on whether it already existed.
                                If RecordInSync Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", syncModel.LastSyncDateTime))
                                End If
                                Await cmdInsert.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                Return rc
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    rc.ErrorContext.AdditionalInformation = "Connection String : " & cn.Connection.ConnectionString
                    Return rc
                End Try

                ' Reached only when every model was written. An empty list commits an empty
                ' transaction and returns the default reply.
                trans.Commit()
            End Using
        End Using

        Return rc
    End Function

    ''' <summary>
    ''' Removes one local resource. With RecordInSync True the row is deleted outright. With False
    ''' only RecordDeleted is set to 1, which keeps the row in the table but hides it from
    ''' ResourceLookupAsync and ResourceLookupExistingRefIDAsync.
    ''' </summary>
    Public Async Function DeleteResourceToSyncAsync(RecordInSync As Boolean, ResourceID As Guid) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext

        Dim tableName As String = "tblResource"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If

        Using cn As New DatabaseConnection
            Using trans = cn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmd As New SqliteCommand("Delete from " & tableName & " where [ResourceID] = @ResourceID", cn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            ' An ID that is not in the table affects no rows and does not raise an
                            ' error.
                            cmd.Parameters.AddWithValue("@ResourceID", ResourceID.ToString())
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    Using cmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ResourceID] = @ResourceID", cn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            cmd.Parameters.AddWithValue("@ResourceID", ResourceID.ToString())
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
        End Using

        Return rc
    End Function

    ''' <summary>
    ''' Batch form of DeleteResourceToSyncAsync. It builds one IN list from the IDs and runs a
    ''' single hard or soft delete for all of them in one transaction.
    ''' </summary>
    Public Async Function DeleteResourceListToSyncAsync(RecordInSync As Boolean, syncResourceIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext

        Dim tableName As String = "tblResource"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If

        ' Each GUID is quoted and comma-joined: IDs a and b give 'a','b'. A GUID's string form
        ' holds only hex digits and hyphens, so no quote doubling is needed.
        Dim idList As String = ""
        For Each resourceID In syncResourceIDGuids
            If idList <> "" Then
                idList &= ","
            End If
            idList = idList & "'" & resourceID.ToString() & "'"
        Next

        Using cn As New DatabaseConnection
            Using trans = cn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    ' Hard delete of every listed row in one statement, used when the server
                    ' already reflects the removal.
                    Using cmd As New SqliteCommand("Delete from " & tableName & " where [ResourceID] In (" & idList & ")", cn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                Else
                    ' Soft delete over the same list; the rows stay in the table with
                    ' RecordDeleted set to 1.
                    Using cmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ResourceID] In (" & idList & ")", cn.Connection, trans)
                        cmd.CommandType = CommandType.Text
                        Try
                            Await cmd.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                        End Try
                    End Using
                End If
                trans.Commit()
            End Using
        End Using

        Return rc
    End Function

    ''' <summary>
    ''' Reads lookup rows from the local table. The optional Predicate is a raw SQL condition that
    ''' callers build with table-qualified columns. It is wrapped in parentheses and ANDed with
    ''' RecordDeleted = 0, so a condition containing OR still cannot bring back soft-deleted rows.
    ''' The reply's list is empty, not Nothing, when no rows match.
    ''' </summary>
    Public Async Function ResourceLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKResourceModel))
        Dim rc As New ServerLKModelListReplyContext(Of LKResourceModel)
        Dim lookupList As New List(Of LKResourceModel)

        Dim tableName As String = "tblResource"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If

        Dim SQL As String = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        ' Fallback sort for an override that returns an empty string.
        If sortOrder = "" Then
            sortOrder = "order by " & tableName & ".ResourceDsc"
        End If

        SQL = LookupSQL()
        If Predicate = "" Then
            ' With no predicate, the statement ends: where tblResource.RecordDeleted = 0 order by
            ' tblResource.RefID.
            SQL = SQL & " where " & tableName & ".RecordDeleted = 0 " & sortOrder
        Else
            ' With the predicate tblResource.TeacherID = 'x', the tail becomes: where
            ' (tblResource.TeacherID = 'x') and tblResource.RecordDeleted = 0 order by
            ' tblResource.RefID.
            SQL = SQL & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sortOrder
        End If

        Using cn As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, cn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read()
                            ' Each row is mapped by column name, so this depends on the select
                            ' list in LookupSQL.
                            lookupList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    rc.ModelList = lookupList
                    Return rc
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rc
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Looks up one resource by ID through the list query. A missing ID still succeeds, with Model
    ''' left as Nothing, and a failed query copies the list reply's error into this reply.
    ''' </summary>
    Public Async Function ResourceLookupItemAsync(ResourceID As Guid) As Task(Of ServerLKModelReplyContext(Of LKResourceModel))
        Dim rc As New ServerLKModelReplyContext(Of LKResourceModel)
        Dim tableName As String = If(UseMasterDatabase, "tblResourceMaster", "tblResource")
        ' The GUID is quoted in its string form to match the text the sync methods store.
        Dim lookupRC = Await ResourceLookupAsync(String.Format(tableName & ".ResourceID = '{0}'", ResourceID))
        If lookupRC.Success Then
            rc.Model = lookupRC.ModelList.FirstOrDefault()
        Else
            rc.SetError(lookupRC.ErrorContext, "")
        End If
        Return rc
    End Function

    ''' <summary>
    ''' Each single-column lookup qualifies its column with the table chosen by the master flag, the
    ''' same name used in the RecordDeleted filter and sort order.
    ''' </summary>
    Public Async Function ResourceLookupByResourceLocationAsync(ResourceLocation As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceModel))
        Dim tableName As String = If(UseMasterDatabase, "tblResourceMaster", "tblResource")
        Return Await ResourceLookupAsync(String.Format("{0}.ResourceLocation = '{1}'", tableName, ResourceLocation))
    End Function

    Public Async Function ResourceLookupByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceModel))
        Dim tableName As String = If(UseMasterDatabase, "tblResourceMaster", "tblResource")
        Return Await ResourceLookupAsync(String.Format("{0}.ActivityRate = '{1}'", tableName, ActivityRate))
    End Function

    ''' <summary>
    ''' Server query that filters by teacher and group together and returns its own result model
    ''' rather than ResourceModel.
    ''' </summary>
    Public Async Function SelectByResourceGroupAndTeacherIDAsync(TeacherID As Guid, ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of Resource_SelectByResourceGroupAndTeacherIDModel))
        Dim query As String = String.Format("TeacherID={0}&ResourceGroup={1}", TeacherID, ResourceGroup)
        Return Await GetModelListAsync(Of Resource_SelectByResourceGroupAndTeacherIDModel)("Resource/SelectByResourceGroupAndTeacherID", query).ConfigureAwait(False)
    End Function

    Public Async Function ResourceLookupByResourceGroupAsync(ResourceGroup As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceModel))
        Dim tableName As String = If(UseMasterDatabase, "tblResourceMaster", "tblResource")
        Return Await ResourceLookupAsync(String.Format("{0}.ResourceGroup = '{1}'", tableName, ResourceGroup))
    End Function

    Public Async Function ResourceLookupByResourceTypeAsync(ResourceType As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceModel))
        Dim tableName As String = If(UseMasterDatabase, "tblResourceMaster", "tblResource")
        Return Await ResourceLookupAsync(String.Format("{0}.ResourceType = '{1}'", tableName, ResourceType))
    End Function

    Public Async Function ResourceLookupBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceModel))
        Dim tableName As String = If(UseMasterDatabase, "tblResourceMaster", "tblResource")
        Return Await ResourceLookupAsync(String.Format("{0}.SchoolID = '{1}'", tableName, SchoolID))
    End Function

    Public Async Function ResourceLookupByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceModel))
        Dim tableName As String = If(UseMasterDatabase, "tblResourceMaster", "tblResource")
        Return Await ResourceLookupAsync(String.Format("{0}.TeacherID = '{1}'", tableName, TeacherID))
    End Function

    ''' <summary>
    ''' Single quotes are doubled so the value stays one SQL string literal; for example, AB'1
    ''' becomes 'AB''1'.
    ''' </summary>
    Public Async Function ResourceLookupByRefIDAsync(RefID As String) As Task(Of ServerLKModelListReplyContext(Of LKResourceModel))
        Dim tableName As String = If(UseMasterDatabase, "tblResourceMaster", "tblResource")
        Return Await ResourceLookupAsync(String.Format(tableName & ".RefID = '{0}'", Replace(RefID, "'", "''")))
    End Function

    ''' <summary>
    ''' Same quoting as the RefID lookup. The match is exact and, under SQLite's default binary
    ''' collation, case-sensitive.
    ''' </summary>
    Public Async Function ResourceLookupByResourceDscAsync(ResourceDsc As String) As Task(Of ServerLKModelListReplyContext(Of LKResourceModel))
        Dim tableName As String = If(UseMasterDatabase, "tblResourceMaster", "tblResource")
        Return Await ResourceLookupAsync(String.Format(tableName & ".ResourceDsc = '{0}'", Replace(ResourceDsc, "'", "''")))
    End Function

    ''' <summary>
    ''' Checks whether a reference is already taken locally. COLLATE NOCASE makes ab01 match an
    ''' existing AB01 (SQLite folds only ASCII letters). Soft-deleted rows are ignored, so their
    ''' references count as free. The reply becomes a validation error on any match and a fatal
    ''' error if the query fails; otherwise it stays as created.
    ''' </summary>
    Public Async Function ResourceLookupExistingRefIDAsync(RefID As String) As Task(Of ServerReplyContext)
        Dim rc As New ServerReplyContext
        Dim SQL As String = "Select RefID from " & If(UseMasterDatabase, "tblResourceMaster", "tblResource") & " where RefID = @RefID COLLATE NOCASE and RecordDeleted=0"

        Using cn As New DatabaseConnection
            Using cmd As New SqliteCommand(SQL, cn.Connection)
                Try
                    cmd.CommandType = CommandType.Text
                    ' Nothing is sent as an empty string, which matches only rows whose RefID is
                    ' empty.
                    cmd.Parameters.AddWithValue("@RefID", If(RefID, ""))
                    Using sdr = Await cmd.ExecuteReaderAsync()
                        While sdr.Read()
                            ' Any matching row turns the reply into a validation error; further
                            ' rows set the same error again.
                            rc.SetError("Validate Resource", "The allocated Resource Ref already exists", "")
                        End While
                    End Using
                Catch ex As Exception
                    rc.SetFatalError("ResourceLookupExistingRefIDAsync", ex, "ResourceLookupExistingRefIDAsync", "")
                End Try
            End Using
        End Using

        Return rc
    End Function

    ''' <summary>
    ''' The school and teacher selects below each return their own result model from the server,
    ''' separate from both ResourceModel and the local lookup.
    ''' </summary>
    Public Async Function SelectBySchoolIDAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of Resource_SelectBySchoolIDModel))
        Dim query As String = String.Format("SchoolID={0}", SchoolID)
        Return Await GetModelListAsync(Of Resource_SelectBySchoolIDModel)("Resource/SelectBySchoolID", query).ConfigureAwait(False)
    End Function

    Public Async Function SelectByTeacherIDAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Resource_SelectByTeacherIDModel))
        Dim query As String = String.Format("TeacherID={0}", TeacherID)
        Return Await GetModelListAsync(Of Resource_SelectByTeacherIDModel)("Resource/SelectByTeacherID", query).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The defaults send IncludeArchive=False&amp;Offset=0&amp;Take=10000. Later pages are read by
    ''' advancing Offset by Take.
    ''' </summary>
    Public Async Function GetResourceModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ResourceModel))
        Dim query As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of ResourceModel)("Resource/GetResourceModelList", query).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches one model from the bare Resource route with the ID in the query. Unlike the list
    ''' methods, this route has no action suffix.
    ''' </summary>
    Public Async Function GetResourceModelAsync(ResourceID As Guid) As Task(Of ServerModelReplyContext(Of ResourceModel))
        Dim query As String = String.Format("ResourceID={0}", ResourceID)
        Return Await GetModelAsync(Of ResourceModel)("Resource", query).ConfigureAwait(False)
    End Function

End Class
