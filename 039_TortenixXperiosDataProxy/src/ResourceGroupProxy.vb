' Manages resource group records in two places: a local SQLite cache, and the remote service
' reached through the TortenixBaseProxy helpers. On the cache side it checks the local table
' against a fixed schema version and rebuilds it when needed. It also writes rows received during
' sync as an upsert inside one transaction, deletes rows or flags them as deleted, and answers
' lookup queries that join each group to its resource category. On the API side it sends changed
' models and fetches models or sync batches, accepting local change tracking only after the server
' reports success. The UseMasterDatabase flag, set by the constructors, selects the
' Master-suffixed table name for local statements.
Imports Microsoft.Data.Sqlite
Imports System.Data.Common
Imports System.Net.Http
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums

Public Class ResourceGroupProxy
  Inherits TortenixBaseProxy
  ''' <summary>
  ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever values the base
  ''' class gives them.
  ''' </summary>
  Public Sub New()
  End Sub
  ''' <summary>
  ''' Unlike the Boolean-only overload below, UseUnauthorisedAPIService defaults to True here, so
  ''' leaving it out gives opposite service selection between the two overloads.
  ''' </summary>
  Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
    Me.APIKey = APIKey
  End Sub
  ''' <summary>
  ''' Sets no APIKey, and UseUnauthorisedAPIService defaults to False.
  ''' </summary>
  Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
    Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
    Me.UseMasterDatabase = UseMaster
  End Sub

#Region "Cache Code"
  ''' <summary>
  ''' Returns True when the local table already exists at schema version 4 and needs nothing. If the
  ''' stored version differs or the table is missing, an existing table is dropped, the statements
  ''' from ResourceGroupModel.GetCreateSQLite run in order, and the reply carries False to signal a
  ''' rebuild. Example: stored version 3 with the table present gives drop, create, ReplyObject
  ''' False; version 4 with the table absent gives create only, also False. Any failing step returns
  ''' at once with Success False.
  ''' </summary>
  Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
    Dim sr As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
    Dim objectName As String = "tblResourceGroup"
    If UseMasterDatabase Then objectName += "Master"
    Using dbc As New DatabaseConnection()
      ' This is the schema version the code expects; raising it makes the table drop and recreate
      ' wherever the stored number differs.
      Dim objVersionNo As Integer = 4
      Dim objectVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(objectName, dbc.Connection)
      If Not objectVersionNo.Success Then
        ' Converts the failed integer reply to the Boolean reply type, with False as its value,
        ' before returning.
        sr = objectVersionNo.AsServerObjectReplyContext(False)
        Return sr
      End If
      Dim localTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(objectName, dbc.Connection)
      If Not localTableExists.Success Then Return localTableExists
      If objectVersionNo.ReplyObject <> objVersionNo OrElse Not localTableExists.ReplyObject Then
        ' Dropping only when the table is present avoids the error SQLite raises for DROP TABLE on
        ' a missing table.
        If localTableExists.ReplyObject Then
          Dim localExecuteSR As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & objectName & "", dbc.Connection)
          If Not localExecuteSR.Success Then
            sr.Success = False
            sr.ErrorContext = localExecuteSR.ErrorContext
            Return sr
          End If
        End If
        ' The creation statements run one by one on the same connection with no transaction around
        ' them, so a failure stops the loop and returns while earlier statements stay applied.
        Dim commands As List(Of String) = ResourceGroupModel.GetCreateSQLite(UseMasterDatabase)
        For Each cmd As String In commands
          Dim createSR As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(cmd, dbc.Connection)
          If Not createSR.Success Then
            sr.Success = False
            sr.ErrorContext = createSR.ErrorContext
            Return sr
          End If
        Next
        ' False here means rebuilt, not failed; Success stays True.
        sr.ReplyObject = False
      End If
    End Using
    Return sr
  End Function
  ''' <summary>
  ''' Maps one joined lookup row to a model. The four key columns go through Guid.Parse, so they
  ''' must hold GUID text; a NULL or malformed value throws, and ResourceGroupLookupAsync catches
  ''' that and reports a failed reply. ActivityRate and AdditionalInformationForm may be NULL and go
  ''' through ReadSQLiteNullable instead. The remaining columns are assigned from the reader's
  ''' Object values by implicit conversion.
  ''' </summary>
  Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKResourceGroupModel
    Return New LKResourceGroupModel With {
      .ResourceGroup = Guid.Parse(sdr("ResourceGroup")),
      .ResourceGroupDsc = sdr("ResourceGroupDsc"),
      .ResourceCategory = Guid.Parse(sdr("ResourceCategory")),
      .VATCode = Guid.Parse(sdr("VATCode")),
      .LedgerCode = Guid.Parse(sdr("LedgerCode")),
      .ActivityRate = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid"),
      .OfferForHire = sdr("OfferForHire"),
      .OfferForSale = sdr("OfferForSale"),
      .AdditionalInformationForm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid"),
      .Archive = sdr("Archive"),
      .ResourceCategoryDsc = sdr("ResourceCategoryDsc"),
      .ResourceCategoryType = sdr("ResourceCategoryType")
       }
  End Function
  ''' <summary>
  ''' Builds the base lookup query. The inner join drops any group whose ResourceCategory has no row
  ''' in tblResourceCategory, and the two category columns that ReadLookup reads come from that
  ''' join. No WHERE or ORDER BY is included, because ResourceGroupLookupAsync appends both. The
  ''' master flag is handed to TransformLookupSQL together with the text.
  ''' </summary>
  Public Function LookupSQL() As String
    Return TransformLookupSQL("Select 	tblResourceGroup.ResourceGroup,
			tblResourceGroup.ResourceGroupDsc,
			tblResourceGroup.ResourceCategory,
			tblResourceGroup.VATCode,
			tblResourceGroup.LedgerCode,
			tblResourceGroup.ActivityRate,
			tblResourceGroup.OfferForHire,
			tblResourceGroup.OfferForSale,
			tblResourceGroup.AdditionalInformationForm,
			tblResourceGroup.Archive,
			tblResourceCategory.ResourceCategoryDsc,
			tblResourceCategory.ResourceCategoryType
			from tblResourceGroup
			inner join tblResourceCategory on tblResourceCategory.ResourceCategory=tblResourceGroup.ResourceCategory
		", Me.UseMasterDatabase)
  End Function
#End Region


#Region "Calls to API"
  ''' <summary>
  ''' AcceptAllChanges runs only when the server reports success, so a failed update leaves the
  ''' model's change state in place for a later retry.
  ''' </summary>
  Public Async Function UpdateResourceGroupModelAsync(ResourceGroupModel As ResourceGroupModel) As Task(Of ServerReplyContext)
    Dim sr As ServerReplyContext = Await Me.UpdateModelAsync(Of ResourceGroupModel)("ResourceGroup", ResourceGroupModel).ConfigureAwait(False)
    If sr.Success Then ResourceGroupModel.AcceptAllChanges()
    Return sr
  End Function
  ''' <summary>
  ''' An empty input list returns a fresh ServerReplyContext without contacting the server.
  ''' Otherwise only models that are added, modified or deleted are sent, and only those have their
  ''' changes accepted after success. If none qualify, an empty list is still sent.
  ''' </summary>
  Public Async Function UpdateResourceGroupModelListAsync(ResourceGroupModels As List(Of ResourceGroupModel)) As Task(Of ServerReplyContext)
    If ResourceGroupModels.Count > 0 Then
      Dim updateModelList As List(Of ResourceGroupModel) = ResourceGroupModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
      Dim sr As ServerReplyContext = Await UpdateModelListAsync(Of ResourceGroupModel)("ResourceGroup", updateModelList).ConfigureAwait(False)
      If sr.Success Then
        For Each m As ResourceGroupModel In updateModelList : m.AcceptAllChanges() : Next
      End If
      Return sr
    End If
    Return New ServerReplyContext
  End Function
#End Region
#Region "Server Side Processing Calls"
  ''' <summary>
  ''' Fetches one page of server records for syncing from LastSyncDateTime. Offset and Take page
  ''' through the batch, and the remaining arguments pass unchanged to GetToSyncAsync.
  ''' </summary>
  Public Async Function GetResourceGroupToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ResourceGroupModel))
    Return Await Me.GetToSyncAsync(Of ResourceGroupModel)("ResourceGroup", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
  End Function
  Public Async Function UpdateResourceGroupToSyncAsync(RecordInSync As Boolean, ResourceGroupModel As ResourceGroupModel) As Task(Of ServerReplyContext)
    ' Wraps the single model in a one-item list so it goes through the same upsert and transaction
    ' path as a batch.
    Return Await UpdateResourceGroupListToSyncAsync(RecordInSync, New List(Of ResourceGroupModel) From {ResourceGroupModel})
  End Function
  ''' <summary>
  ''' Writes server models into the local table inside one transaction. For each model, a lookup by
  ''' ResourceGroup decides between UPDATE and INSERT, so the list acts as an upsert. The three
  ''' commands are built once and reused, which is why their parameters are cleared for each model.
  ''' Any failure returns before Commit, so disposing the transaction rolls back every row written
  ''' earlier in the same call. An empty list commits an empty transaction and returns success.
  ''' </summary>
  Public Async Function UpdateResourceGroupListToSyncAsync(RecordInSync As Boolean, ResourceGroupModels As List(Of ResourceGroupModel)) As Task(Of ServerReplyContext)
    Dim sr As New ServerReplyContext
    Dim tableName As String = "tblResourceGroup"
    If UseMasterDatabase Then tableName += "Master"
    Using dbc As New DatabaseConnection
      ' BeginTransaction(True) requests a deferred transaction, so SQLite takes its locks at the
      ' first read or write rather than at once.
      Using svTrans As SqliteTransaction = dbc.Connection.BeginTransaction(True)
        Using sqlLookupCMD As New SqliteCommand("Select [ResourceGroup] from " & tableName & " where ResourceGroup = @ResourceGroup", dbc.Connection, svTrans)
          sqlLookupCMD.CommandType = CommandType.Text
          Using adCMD As New SqliteCommand("Update " & tableName & " Set [ResourceGroup] = @ResourceGroup,[ResourceGroupDsc] = @ResourceGroupDsc,[ResourceCategory] = @ResourceCategory,[VATCode] = @VATCode,[LedgerCode] = @LedgerCode,[ActivityRate] = @ActivityRate,[OfferForHire] = @OfferForHire,[OfferForSale] = @OfferForSale,[AdditionalInformationForm] = @AdditionalInformationForm,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ResourceGroup]= @ResourceGroup", dbc.Connection, svTrans)
            adCMD.CommandType = CommandType.Text
            Using inCMD As New SqliteCommand("Insert into " & tableName & "([ResourceGroup],[ResourceGroupDsc],[ResourceCategory],[VATCode],[LedgerCode],[ActivityRate],[OfferForHire],[OfferForSale],[AdditionalInformationForm],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ResourceGroup,@ResourceGroupDsc,@ResourceCategory,@VATCode,@LedgerCode,@ActivityRate,@OfferForHire,@OfferForSale,@AdditionalInformationForm,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbc.Connection, svTrans)
              inCMD.CommandType = CommandType.Text
              Try
                For Each m As ResourceGroupModel In ResourceGroupModels
                  Dim recordExists As Boolean = False
                  'Check to see if the record already exists
                  sqlLookupCMD.Parameters.Clear()
                  sqlLookupCMD.Parameters.AddWithValue("@ResourceGroup", m.ResourceGroup.ToString)
                  Try
                    Using sdr = Await sqlLookupCMD.ExecuteReaderAsync
                      ' Any returned row marks the record as present; the loop only drains the
                      ' reader.
                      Do While sdr.Read : recordExists = True : Loop
                    End Using
                  Catch ex As Exception
                    sr.Success = False
                    ' Each failure point attaches ProxyHelper's description of the failing command
                    ' to the error before returning.
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlLookupCMD)
                    Return sr
                  End Try
                  If recordExists Then
                    'Update 
                    adCMD.Parameters.Clear()
                    Try
                      ' The update also reassigns the key column to its own value. RecordDeleted
                      ' is not in the SET list, so a row already flagged as deleted stays flagged.
                      adCMD.Parameters.AddWithValue("@ResourceGroup", m.ResourceGroup.ToString)
                      adCMD.Parameters.AddWithValue("@ResourceGroupDsc", m.ResourceGroupDsc)
                      adCMD.Parameters.AddWithValue("@ResourceCategory", m.ResourceCategory.ToString)
                      adCMD.Parameters.AddWithValue("@VATCode", m.VATCode.ToString)
                      adCMD.Parameters.AddWithValue("@LedgerCode", m.LedgerCode.ToString)
                      adCMD.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(m.ActivityRate, "Guid"))
                      adCMD.Parameters.AddWithValue("@OfferForHire", m.OfferForHire)
                      adCMD.Parameters.AddWithValue("@OfferForSale", m.OfferForSale)
                      adCMD.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(m.AdditionalInformationForm, "Guid"))
                      adCMD.Parameters.AddWithValue("@Archive", m.Archive)
                      ' RecordInSync True means the row now matches the server, so
                      ' ModifiedDateTime is cleared and LastSyncDateTime is stamped with local
                      ' now. False marks a pending local change, so ModifiedDateTime gets now and
                      ' the model's own LastSyncDateTime is kept. Both are stored as text in
                      ' yyyy-MM-dd HH:mm:ss.fff form, to the millisecond.
                      If RecordInSync Then
                        adCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        adCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                      Else
                        adCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                        adCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                      End If
                      Await adCMD.ExecuteNonQueryAsync()
                    Catch ex As Exception
                      sr.Success = False
                      sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                      sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(adCMD)
                      Return sr
                    End Try
                  Else
                    'Insert
                    Try
                      ' Unlike the update, the insert writes RecordDeleted as a literal 0, so new
                      ' rows are visible to lookups that filter on RecordDeleted = 0.
                      inCMD.Parameters.Clear()
                      inCMD.Parameters.AddWithValue("@ResourceGroup", m.ResourceGroup.ToString)
                      inCMD.Parameters.AddWithValue("@ResourceGroupDsc", m.ResourceGroupDsc)
                      inCMD.Parameters.AddWithValue("@ResourceCategory", m.ResourceCategory.ToString)
                      inCMD.Parameters.AddWithValue("@VATCode", m.VATCode.ToString)
                      inCMD.Parameters.AddWithValue("@LedgerCode", m.LedgerCode.ToString)
                      inCMD.Parameters.AddWithValue("@ActivityRate", CoreFunctions.SetSQLiteNullable(m.ActivityRate, "Guid"))
                      inCMD.Parameters.AddWithValue("@OfferForHire", m.OfferForHire)
                      inCMD.Parameters.AddWithValue("@OfferForSale", m.OfferForSale)
                      inCMD.Parameters.AddWithValue("@AdditionalInformationForm", CoreFunctions.SetSQLiteNullable(m.AdditionalInformationForm, "Guid"))
                      inCMD.Parameters.AddWithValue("@Archive", m.Archive)
                      ' Follows the same timestamp rule as the update branch.
                      If RecordInSync Then
                        inCMD.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        inCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                      Else
                        inCMD.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                        inCMD.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                      End If
                      Await inCMD.ExecuteNonQueryAsync
                    Catch ex As Exception
                      sr.Success = False
                      sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                      sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(inCMD)
                      Return sr
                    End Try
                  End If
                Next
              Catch ex As Exception
                ' Reached only by exceptions outside the three inner handlers; it records the
                ' connection string instead of a command.
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                sr.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                Return sr
              End Try
              ' Commit runs only when every model succeeded, because each failure path returns
              ' first.
              svTrans.Commit()
            End Using
          End Using
        End Using
      End Using
    End Using
    Return sr
  End Function

  ''' <summary>
  ''' With RecordInSync True the row is removed outright. Otherwise it is kept with RecordDeleted =
  ''' 1, which hides it from ResourceGroupLookupAsync while the row stays in the table. An id with
  ''' no row affects nothing and still reports success. Errors are stored in sr rather than
  ''' returned, so control reaches Commit at the end in both branches.
  ''' </summary>
  Public Async Function DeleteResourceGroupToSyncAsync(RecordInSync As Boolean, ResourceGroup As Guid) As Task(Of ServerReplyContext)
    Dim sr As New ServerReplyContext
    Dim tableName As String = "tblResourceGroup"
    If UseMasterDatabase Then tableName += "Master"
    Using dbc As New DatabaseConnection
      Using svTrans As SqliteTransaction = dbc.Connection.BeginTransaction(True)
        If RecordInSync Then
          Using ad As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [ResourceGroup] = @ResourceGroup", dbc.Connection, svTrans)
            ad.CommandType = CommandType.Text
            Try
              ad.Parameters.AddWithValue("@ResourceGroup", ResourceGroup.ToString)
              Await ad.ExecuteNonQueryAsync
            Catch ex As Exception
              sr.Success = False
              sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ad)
            End Try
          End Using
        Else
          Using ad As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ResourceGroup] = @ResourceGroup", dbc.Connection, svTrans)
            ad.CommandType = CommandType.Text
            Try
              ad.Parameters.AddWithValue("@ResourceGroup", ResourceGroup.ToString)
              Await ad.ExecuteNonQueryAsync
            Catch ex As Exception
              sr.Success = False
              sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ad)
            End Try
          End Using
        End If
        svTrans.Commit()
      End Using
    End Using
    Return sr
  End Function
  ''' <summary>
  ''' List form of the delete. The GUIDs are written into the SQL text instead of being passed as
  ''' parameters; Guid.ToString gives the hyphenated hex form, so each entry is plain quoted text.
  ''' Example: two ids give 'id1','id2' inside the In (...) clause. An empty list yields In (),
  ''' which SQLite accepts and which matches no rows.
  ''' </summary>
  Public Async Function DeleteResourceGroupListToSyncAsync(RecordInSync As Boolean, syncResourceGroupGuids As List(Of Guid)) As Task(Of ServerReplyContext)
    Dim sr As New ServerReplyContext
    Dim tableName As String = "tblResourceGroup"
    If UseMasterDatabase Then tableName += "Master"
    Dim guidList As String = ""
    For Each g As Guid In syncResourceGroupGuids
      ' A comma goes before every entry except the first.
      If guidList <> "" Then guidList += ","
      guidList += "'" & g.ToString & "'"
    Next
    Using dbc As New DatabaseConnection
      Using svTrans As SqliteTransaction = dbc.Connection.BeginTransaction(True)
        ' Same branch rule as the single delete: hard delete when in sync, RecordDeleted flag
        ' otherwise, with errors kept in sr so Commit still runs.
        If RecordInSync Then
          Using ad As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [ResourceGroup] In (" & guidList & ")", dbc.Connection, svTrans)
            ad.CommandType = CommandType.Text
            Try
              Await ad.ExecuteNonQueryAsync
            Catch ex As Exception
              sr.Success = False
              sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ad)
            End Try
          End Using
        Else
          Using ad As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ResourceGroup] In (" & guidList & ")", dbc.Connection, svTrans)
            ad.CommandType = CommandType.Text
            Try
              Await ad.ExecuteNonQueryAsync
            Catch ex As Exception
              sr.Success = False
              sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
              sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(ad)
            End Try
          End Using
        End If
        svTrans.Commit()
      End Using
    End Using
    Return sr
  End Function
#End Region
#Region "Lookup Calls to API"
  ''' <summary>
  ''' Runs the joined lookup against the local cache. Sort order comes from GetLookupListSortOrder
  ''' and falls back to ordering by description. The caller's Predicate is raw SQL and is wrapped in
  ''' parentheses so that an OR inside it cannot bypass the RecordDeleted filter; for example, 'a OR
  ''' b' becomes 'where (a OR b) and ...RecordDeleted = 0'. On failure ModelList is left unset, and
  ''' any rows read so far are discarded.
  ''' </summary>
  Public Async Function ResourceGroupLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKResourceGroupModel))
    Dim sr = New ServerLKModelListReplyContext(Of LKResourceGroupModel)
    Dim ResourceGroupList As List(Of LKResourceGroupModel) = New List(Of LKResourceGroupModel)
    Dim objectName As String = "tblResourceGroup"
    If UseMasterDatabase Then objectName += "Master"
    Dim sql As String = ""
    Dim sortOrder As String = GetLookupListSortOrder()
    If sortOrder = "" Then sortOrder = "order by " & objectName & ".ResourceGroupDsc"
    sql = LookupSQL()
    If Predicate = "" Then
      sql = sql & " where " & objectName & ".RecordDeleted = 0 " & sortOrder
    Else
      sql = sql & " where (" & Predicate & ") and " & objectName & ".RecordDeleted = 0 " & sortOrder
    End If
    Using dbc As New DatabaseConnection
      Using sqlLookupCMD As New SqliteCommand(sql, dbc.Connection)
        Try
          sqlLookupCMD.CommandType = CommandType.Text
          Using sdr = Await sqlLookupCMD.ExecuteReaderAsync
            Do While sdr.Read
              ' ReadLookup throws on an unparsable key, which aborts the whole read and sends
              ' control to the catch below.
              ResourceGroupList.Add(ResourceGroupProxy.ReadLookup(sdr))
            Loop
          End Using
          sr.ModelList = ResourceGroupList
        Catch ex As Exception
          sr.Success = False
          sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
          sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlLookupCMD)
          Return sr
        End Try
      End Using
    End Using
    Return sr
  End Function
  ''' <summary>
  ''' Reuses the list lookup with an equality predicate on the key. A missing row still reports
  ''' success, with Model set to Nothing; a failed lookup copies its error into the single-item
  ''' reply.
  ''' </summary>
  Public Async Function ResourceGroupLookupItemAsync(ResourceGroup As Guid) As Task(Of ServerLKModelReplyContext(Of LKResourceGroupModel))
    Dim sr As New ServerLKModelReplyContext(Of LKResourceGroupModel)
    Dim tname As String = If(Me.UseMasterDatabase = True, "tblResourceGroupMaster", "tblResourceGroup")
    Dim srl As ServerLKModelListReplyContext(Of LKResourceGroupModel) =
      Await ResourceGroupLookupAsync(String.Format(tname & ".ResourceGroup = '{0}'", ResourceGroup))
    If srl.Success Then sr.Model = srl.ModelList.FirstOrDefault Else sr.SetError(srl.ErrorContext, "")
    Return sr
  End Function

  ''' <summary>
  ''' Returns non-deleted groups that use the given activity rate; rows whose ActivityRate is NULL
  ''' never match the equality predicate.
  ''' </summary>
  Public Async Function ResourceGroupLookupByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceGroupModel))
    Dim tname As String = If(Me.UseMasterDatabase = True, "tblResourceGroupMaster", "tblResourceGroup")
    Dim sr As ServerLKModelListReplyContext(Of LKResourceGroupModel) =
      Await ResourceGroupLookupAsync(String.Format("{0}.ActivityRate = '{1}'", tname, ActivityRate))
    Return sr
  End Function

  ''' <summary>
  ''' Same pattern as the activity-rate lookup, filtering on ResourceCategory.
  ''' </summary>
  Public Async Function ResourceGroupLookupByResourceCategoryAsync(ResourceCategory As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceGroupModel))
    Dim tname As String = If(Me.UseMasterDatabase = True, "tblResourceGroupMaster", "tblResourceGroup")
    Dim sr As ServerLKModelListReplyContext(Of LKResourceGroupModel) =
      Await ResourceGroupLookupAsync(String.Format("{0}.ResourceCategory = '{1}'", tname, ResourceCategory))
    Return sr
  End Function

  ''' <summary>
  ''' Same pattern, filtering on LedgerCode.
  ''' </summary>
  Public Async Function ResourceGroupLookupByLedgerCodeAsync(LedgerCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceGroupModel))
    Dim tname As String = If(Me.UseMasterDatabase = True, "tblResourceGroupMaster", "tblResourceGroup")
    Dim sr As ServerLKModelListReplyContext(Of LKResourceGroupModel) =
      Await ResourceGroupLookupAsync(String.Format("{0}.LedgerCode = '{1}'", tname, LedgerCode))
    Return sr
  End Function

  ''' <summary>
  ''' Same pattern, filtering on AdditionalInformationForm; rows where it is NULL are never
  ''' returned.
  ''' </summary>
  Public Async Function ResourceGroupLookupByAdditionalInformationFormAsync(AdditionalInformationForm As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceGroupModel))
    Dim tname As String = If(Me.UseMasterDatabase = True, "tblResourceGroupMaster", "tblResourceGroup")
    Dim sr As ServerLKModelListReplyContext(Of LKResourceGroupModel) =
      Await ResourceGroupLookupAsync(String.Format("{0}.AdditionalInformationForm = '{1}'", tname, AdditionalInformationForm))
    Return sr
  End Function

  ''' <summary>
  ''' Same pattern, filtering on VATCode.
  ''' </summary>
  Public Async Function ResourceGroupLookupByVATCodeAsync(VATCode As Guid) As Task(Of ServerLKModelListReplyContext(Of LKResourceGroupModel))
    Dim tname As String = If(Me.UseMasterDatabase = True, "tblResourceGroupMaster", "tblResourceGroup")
    Dim sr As ServerLKModelListReplyContext(Of LKResourceGroupModel) =
      Await ResourceGroupLookupAsync(String.Format("{0}.VATCode = '{1}'", tname, VATCode))
    Return sr
  End Function

#End Region
#Region "Model Getters"

  ''' <summary>
  ''' Lists from the server rather than the local cache. The predicate is a query-string fragment in
  ''' which Boolean interpolation gives True or False, and Take defaults to 10000 records per call.
  ''' </summary>
  Public Async Function GetResourceGroupModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ResourceGroupModel))
    Dim predicateBuilder As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
    Return Await Me.GetModelListAsync(Of ResourceGroupModel)("ResourceGroup/GetResourceGroupModelList", predicateBuilder).ConfigureAwait(False)
  End Function
  ''' <summary>
  ''' Fetches a single model by key; ResourceGroupDependantsMask passes to the server unchanged as
  ''' an integer.
  ''' </summary>
  Public Async Function GetResourceGroupModelAsync(ResourceGroup As Guid, ResourceGroupDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of ResourceGroupModel))
    Dim predicateBuilder As String = $"ResourceGroup={ResourceGroup}&ResourceGroupDependantsMask={ResourceGroupDependantsMask}"
    Return Await Me.GetModelAsync(Of ResourceGroupModel)("ResourceGroup", predicateBuilder).ConfigureAwait(False)
  End Function
  ''' <summary>
  ''' The ByX getters share one shape: the foreign key and mask go into the predicate, and each
  ''' targets its own ResourceGroup endpoint name.
  ''' </summary>
  Public Async Function GetResourceGroupModelListByActivityRateAsync(ActivityRate As Guid, ResourceGroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ResourceGroupModel))
    Dim predicateBuilder As String = $"ActivityRate={ActivityRate}&ResourceGroupDependantsMask={ResourceGroupDependantsMask}"
    Return Await Me.GetModelListAsync(Of ResourceGroupModel)("ResourceGroup/GetResourceGroupModelListByActivityRate", predicateBuilder).ConfigureAwait(False)
  End Function

  Public Async Function GetResourceGroupModelListByResourceCategoryAsync(ResourceCategory As Guid, ResourceGroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ResourceGroupModel))
    Dim predicateBuilder As String = $"ResourceCategory={ResourceCategory}&ResourceGroupDependantsMask={ResourceGroupDependantsMask}"
    Return Await Me.GetModelListAsync(Of ResourceGroupModel)("ResourceGroup/GetResourceGroupModelListByResourceCategory", predicateBuilder).ConfigureAwait(False)
  End Function

  Public Async Function GetResourceGroupModelListByLedgerCodeAsync(LedgerCode As Guid, ResourceGroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ResourceGroupModel))
    Dim predicateBuilder As String = $"LedgerCode={LedgerCode}&ResourceGroupDependantsMask={ResourceGroupDependantsMask}"
    Return Await Me.GetModelListAsync(Of ResourceGroupModel)("ResourceGroup/GetResourceGroupModelListByLedgerCode", predicateBuilder).ConfigureAwait(False)
  End Function

  Public Async Function GetResourceGroupModelListByAdditionalInformationFormAsync(AdditionalInformationForm As Guid, ResourceGroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ResourceGroupModel))
    Dim predicateBuilder As String = $"AdditionalInformationForm={AdditionalInformationForm}&ResourceGroupDependantsMask={ResourceGroupDependantsMask}"
    Return Await Me.GetModelListAsync(Of ResourceGroupModel)("ResourceGroup/GetResourceGroupModelListByAdditionalInformationForm", predicateBuilder).ConfigureAwait(False)
  End Function

  ''' <summary>
  ''' Last of the ByX getters, filtering on VATCode through its own endpoint.
  ''' </summary>
  Public Async Function GetResourceGroupModelListByVATCodeAsync(VATCode As Guid, ResourceGroupDependantsMask As Integer) As Task(Of ServerModelListReplyContext(Of ResourceGroupModel))
    Dim predicateBuilder As String = $"VATCode={VATCode}&ResourceGroupDependantsMask={ResourceGroupDependantsMask}"
    Return Await Me.GetModelListAsync(Of ResourceGroupModel)("ResourceGroup/GetResourceGroupModelListByVATCode", predicateBuilder).ConfigureAwait(False)
  End Function

#End Region

End Class
