' Keeps a local SQLite copy of campaign records and sends campaign reads and writes to a remote
' service through helpers inherited from the base proxy. Each local method picks tblCampaign or
' tblCampaignMaster from the master-database flag, so that flag must be set, through a
' constructor, before any call. ValidateLocalTable checks the table's stored version and whether
' it exists, rebuilding it when needed; the sync methods then write server records into it inside
' a transaction, and the lookup methods read rows not marked deleted into lookup models. The
' remote methods build a route and query string for the base class, and after a successful update
' they accept the changes on the models.
Imports Microsoft.Data.Sqlite
Imports System.Data
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class CampaignProxy
       Inherits TortenixBaseProxy
       Public Sub New()
       End Sub
	''' <summary>
	''' With only an API key, this overload defaults UseUnauthorisedAPIService to True, while the
	''' Boolean-only overload below defaults it to False, so choosing an overload changes that
	''' setting.
	''' </summary>
	Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
           MyBase.New()
           Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
           ' VB names are case-insensitive, so this sets the same UseMasterDatabase property that
           ' every table-name choice below reads.
           Usemasterdatabase = UseMaster
           Me.APIKey = APIKey
       End Sub
       Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
           MyBase.New()
           Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
           Usemasterdatabase = UseMaster
       End Sub
       ''' <summary>
       ''' The reply's ReplyObject is True when the table already exists at the expected version,
       ''' False when it was just dropped and created again, and Success is False when any step
       ''' failed.
       ''' </summary>
       Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
           Dim MobjReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
           ' The schema version this code expects; a stored version that differs from it forces a
           ' rebuild.
           Dim Version As Integer = 1
           Dim strTableName As String = "tblCampaign"
           If UseMasterDatabase Then
               strTableName &= "Master"
           End If
           Using Db As New DatabaseConnection
               ' The stored version is read per table name, so the normal and master tables are
               ' versioned separately.
               With LocalDatabase.GetLocalObjectVersionNo(strTableName, Db.Connection)
                   If Not .Success Then
                       ' A failed version read turns into a failed reply whose ReplyObject is
                       ' False, and no table check is made.
                       MobjReply = .AsServerObjectReplyContext(Of Boolean)(False)
                       Return MobjReply
                   End If
                   Dim LocalVersion As Integer = .ReplyObject
                   Dim TableReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(strTableName, Db.Connection)
                   With TableReply
                       If Not .Success Then
                           Return TableReply
                       End If
                       ' Either condition causes a rebuild: for example, a stored version of 0
                       ' with an existing table gives drop then create, and a missing table at any
                       ' version skips the drop and only creates.
                       If LocalVersion <> Version OrElse Not .ReplyObject Then
                           ' Incompatible, drop and re-create
                           'Drop Table
                           If .ReplyObject Then
                               ' The drop runs only when the table exists, since dropping a table
                               ' that is not there would make SQLite fail.
                               With LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "", Db.Connection)
                                   If Not .Success Then
                                       MobjReply.Success = False
                                       MobjReply.ErrorContext = .ErrorContext
                                       Return MobjReply
                                   End If
                               End With
                           End If
                           'create table
                           Dim lstStatements As List(Of String) = Tortenix.Xperios.Models.CampaignModel.GetCreateSQLite(UseMasterDatabase)
                           For Each strSQL In lstStatements
                               With LocalDatabase.ExecuteLocalSQL(strSQL, Db.Connection)
                                   If Not .Success Then
                                       MobjReply.Success = False
                                       MobjReply.ErrorContext = .ErrorContext
                                       Return MobjReply
                                   End If
                               End With
                           Next
                           ' False tells the caller the table was newly created rather than found
                           ' ready.
                           MobjReply.ReplyObject = False
                       End If
                   End With
               End With
           End Using
           Return MobjReply
       End Function
       ''' <summary>
       ''' Maps one row to a lookup model by column name; the Campaign column must hold GUID text,
       ''' because Guid.Parse throws on anything else.
       ''' </summary>
       Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKCampaignModel
           Return New LKCampaignModel With {
               .Campaign = Guid.Parse(CType(sdr("Campaign"), String)),
               .CampaignDsc = CType(sdr("CampaignDsc"), String),
               .Archive = CType(sdr("Archive"), Boolean)
               }
       End Function
	''' <summary>
	''' Returns a statement with no WHERE or ORDER BY, because CampaignLookupAsync appends both
	''' directly to it.
	''' </summary>
	Public Function LookupSQL() As String
           Dim strObjectTableName As String = "tblCampaign"
           If UseMasterDatabase Then
               strObjectTableName &= "Master"
           End If
           Return "Select * from " & strObjectTableName & ""
	End Function
	''' <summary>
	''' Updates/Inserts the given records in the local database without marking them as modified.
	''' </summary>
	Public Async Function UpdateCampaignListToSyncAsync(RecordInSync As Boolean, CampaignModels As List(Of CampaignModel)) As Task(Of ServerReplyContext)
		' For each model, looks up the key, updates the row if it exists and inserts it otherwise,
		' all in one transaction; an empty list runs no commands and commits with Success left at
		' its default.
		Dim MobjReply As New ServerReplyContext()
           Dim strObjectTableName As String = "tblCampaign"
           If UseMasterDatabase Then
               strObjectTableName &= "Master"
           End If
           Using Db As New DatabaseConnection
			' Passing True asks Microsoft.Data.Sqlite for a deferred transaction, so SQLite takes
			' its locks at the first read or write rather than at the start.
			Using tx As SqliteTransaction = Db.Connection.BeginTransaction(True)
				Try
					' This command only checks whether a row with the key exists; its result
					' decides between the update and insert commands below.
					Using insertCmd As New SqliteCommand("Select [Campaign] from " + strObjectTableName + " where Campaign = @Campaign" + "", Db.Connection, tx)
					insertCmd.CommandType = CommandType.Text
					' The key is also set in the SET list, to the same value it is matched on, so
					' the row's key does not change.
					Using updateCmd As New SqliteCommand("Update " + strObjectTableName + " Set [Campaign] = @Campaign,[CampaignDsc] = @CampaignDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Campaign]= @Campaign", Db.Connection, tx)
					updateCmd.CommandType = CommandType.Text
					' New rows always start with RecordDeleted 0, so a record synced in is visible
					' to lookups.
					Using insertUpdateCmd As New SqliteCommand("Insert into " + strObjectTableName + "([Campaign],[CampaignDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime]," +
	"[RecordDeleted]) values (@Campaign,@CampaignDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", Db.Connection, tx)
					insertUpdateCmd.CommandType = CommandType.Text
					For Each CampaignModel As CampaignModel In CampaignModels
						Dim updated = False
						' The three commands are reused for every model, so the parameters must be
						' cleared first or the same name would be added twice.
						insertCmd.Parameters.Clear()
						insertCmd.Parameters.AddWithValue("@Campaign", CampaignModel.Campaign.ToString())
						Try
							Using sdr As SqliteDataReader = Await insertCmd.ExecuteReaderAsync
								While sdr.Read()
									' Any row returned means the key already exists locally, so
									' the update branch is taken.
									updated = True
								End While
							End Using
						Catch ex As Exception
							MobjReply.Success = False
							MobjReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							MobjReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertCmd)
							' Returning from here leaves the transaction without a commit;
							' disposing it rolls back, so rows written earlier in this batch are
							' not kept either.
							Return MobjReply
						End Try
						If updated Then
							updateCmd.Parameters.Clear()
							Try
								With updateCmd
									.Parameters.AddWithValue("@Campaign", CampaignModel.Campaign.ToString())
									.Parameters.AddWithValue("@CampaignDsc", CampaignModel.CampaignDsc)
									.Parameters.AddWithValue("@Archive", CampaignModel.Archive)
									' An in-sync record has no pending local change, so
									' ModifiedDateTime is NULL and LastSyncDateTime is now;
									' otherwise the row is stamped as modified now and keeps the
									' model's own last sync time.
									If RecordInSync Then
										.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
										' Local time in the "yyyy-MM-dd HH:mm:ss.fff" text form,
										' so 2:05:07.042 PM is stored with the time part
										' "14:05:07.042".
										.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									Else
										.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
										.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", CampaignModel.LastSyncDateTime))
									End If
								End With
								Await updateCmd.ExecuteNonQueryAsync
							Catch ex As Exception
								MobjReply.Success = False
								MobjReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								MobjReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCmd)
								Return MobjReply
							End Try
						Else
							Try
								insertUpdateCmd.Parameters.Clear()
								With insertUpdateCmd
									.Parameters.AddWithValue("@Campaign", CampaignModel.Campaign.ToString())
									.Parameters.AddWithValue("@CampaignDsc", CampaignModel.CampaignDsc)
									.Parameters.AddWithValue("@Archive", CampaignModel.Archive)
									If RecordInSync Then
										.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
										.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									Else
										.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
										.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", CampaignModel.LastSyncDateTime))
									End If
								End With
								Await insertUpdateCmd.ExecuteNonQueryAsync
							Catch ex As Exception
								MobjReply.Success = False
								MobjReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								MobjReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertUpdateCmd)
								Return MobjReply
							End Try
						End If
					Next
					End Using
					End Using
					End Using
				Catch ex As Exception
					MobjReply.Success = False
					MobjReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					MobjReply.ErrorContext.AdditionalInformation = "Connection String : " & Db.Connection.ConnectionString
					Return MobjReply
				End Try
				' Reached only when every model was written, so the batch is committed as one
				' unit.
				tx.Commit()
			End Using
           End Using
		Return MobjReply
       End Function
	''' <summary>
	''' Deletes the given record in the local database without marking it as modified.
	''' </summary>
       Public Async Function DeleteCampaignToSyncAsync(RecordInSync As Boolean, Campaign As Guid) As Task(Of ServerReplyContext)
           ' When RecordInSync is True the row is removed outright; otherwise RecordDeleted is set
           ' to 1, which keeps the row and hides it from CampaignLookupAsync.
           Dim MobjReply As New ServerReplyContext()
           Dim strObjectTableName As String = "tblCampaign"
           If UseMasterDatabase Then
               strObjectTableName &= "Master"
           End If
           Using Db As New DatabaseConnection
               Using tx As SqliteTransaction = Db.Connection.BeginTransaction(True)
                   If RecordInSync Then
                       ' The key is bound as GUID text, matching how UpdateCampaignListToSyncAsync
                       ' stores it.
                       Using countCmd As New SqliteCommand("Delete from " & strObjectTableName & " where [Campaign] = @Campaign", Db.Connection, tx)
                           With countCmd
                               .CommandType = CommandType.Text
                               Try
                                   .Parameters.AddWithValue("@Campaign", Campaign.ToString)
                                   Await countCmd.ExecuteNonQueryAsync
                               Catch ex As Exception
                                   MobjReply.Success = False
                                   MobjReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                   MobjReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(countCmd)
                               End Try
                           End With
                       End Using
                   Else
                       Using cmd As New SqliteCommand("Update " & strObjectTableName & " Set RecordDeleted = 1 where [Campaign] = @Campaign", Db.Connection, tx)
                           With cmd
                               .CommandType = CommandType.Text
                               Try
                                   .Parameters.AddWithValue("@Campaign", Campaign.ToString)
                                   Await cmd.ExecuteNonQueryAsync
                               Catch ex As Exception
                                   MobjReply.Success = False
                                   MobjReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                   MobjReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                               End Try
                           End With
                       End Using
                   End If
                   tx.Commit()
               End Using
           End Using
           Return MobjReply
       End Function
       ''' <summary>
       ''' Deletes the given records in the local database without marking them as modified.
       ''' </summary>
       Public Async Function DeleteCampaignListToSyncAsync(RecordInSync As Boolean, syncCampaignGuids As List(Of System.Guid)) As Task(Of ServerReplyContext)
           ' Same delete or soft-delete choice as DeleteCampaignToSyncAsync, applied to a whole
           ' list in one statement.
           Dim MobjReply As New ServerReplyContext()
           Dim strObjectTableName As String = "tblCampaign"
           If UseMasterDatabase Then
               strObjectTableName &= "Master"
           End If
           ' Builds a quoted, comma-separated list, so two GUIDs become 'first','second' for the
           ' IN clause below.
           Dim strCampaignGuidList As String = ""
           For Each CampaignGuid As System.Guid In syncCampaignGuids
               If strCampaignGuidList <> "" Then
                   strCampaignGuidList &= ","
               End If
               ' Guid.ToString gives only hex digits and hyphens, so the quotes placed around each
               ' value stay balanced.
               strCampaignGuidList &= "'" & CampaignGuid.ToString & "'"
           Next
           Using Db As New DatabaseConnection
               Using tx As SqliteTransaction = Db.Connection.BeginTransaction(True)
                   If RecordInSync Then
                       Using countCmd As New SqliteCommand("Delete from " & strObjectTableName & " where [Campaign] In (" & strCampaignGuidList & ")", Db.Connection, tx)
                           With countCmd
                               .CommandType = CommandType.Text
                               Try
                                   Await countCmd.ExecuteNonQueryAsync
                               Catch ex As Exception
                                   MobjReply.Success = False
                                   MobjReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                   MobjReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(countCmd)
                               End Try
                           End With
                       End Using
                   Else
                       Using cmd As New SqliteCommand("Update " & strObjectTableName & " Set RecordDeleted = 1 where [Campaign] In (" & strCampaignGuidList & ")", Db.Connection, tx)
                           With cmd
                               .CommandType = CommandType.Text
                               Try
                                   Await cmd.ExecuteNonQueryAsync
                               Catch ex As Exception
                                   MobjReply.Success = False
                                   MobjReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                   MobjReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                               End Try
                           End With
                       End Using
                   End If
                   tx.Commit()
               End Using
           End Using
           Return MobjReply
       End Function

       Public Async Function CampaignLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKCampaignModel))
           ' Reads rows with RecordDeleted = 0, sorted, and filtered further by an optional raw
           ' SQL predicate that is inserted as it stands.
           Dim MobjReply As New ServerLKModelListReplyContext(Of LKCampaignModel)
           Dim UnsortedCampaignList As New List(Of LKCampaignModel)
           Dim strSQL As String

           Dim strObjectTableName As String = "tblCampaign"
           If UseMasterDatabase Then
               strObjectTableName &= "Master"
           End If
           strSQL = ""
           ' An empty sort order from the base class falls back to sorting by description.
           Dim strOrder As String = GetLookupListSortOrder()
           If strOrder = "" Then
               strOrder = "order by " & strObjectTableName & ".CampaignDsc"
           End If
           strSQL = LookupSQL()
           If Predicate = "" Then
               ' With no predicate the statement becomes, for example, "Select * from tblCampaign
               ' where tblCampaign.RecordDeleted = 0 order by tblCampaign.CampaignDsc".
               strSQL &= " where " & strObjectTableName & ".RecordDeleted = 0 " & strOrder
           Else
               ' The predicate is wrapped in parentheses so an OR inside it cannot escape the
               ' deleted filter; "A or B" without them would apply RecordDeleted = 0 only to B.
               strSQL &= " where (" & Predicate & ") and " & strObjectTableName & ".RecordDeleted = 0 " & strOrder
           End If
           Using Db As New DatabaseConnection
               Using cmd As New SqliteCommand(strSQL, Db.Connection)
                   With cmd
                       Try
                           .CommandType = CommandType.Text
                           Using rdr As SqliteDataReader = Await .ExecuteReaderAsync
                               While rdr.Read()
                                   UnsortedCampaignList.Add(ReadLookup(rdr))
                               End While
                           End Using
                           ' The list is assigned only after every row has been read, so a read
                           ' error does not leave a partial list in the reply.
                           MobjReply.ModelList = UnsortedCampaignList
                       Catch ex As Exception
                           MobjReply.Success = False
                           MobjReply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                           MobjReply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
                       End Try
                   End With
               End Using
           End Using
           Return MobjReply
       End Function
       Public Async Function CampaignLookupItemAsync(Campaign As System.Guid) As Task(Of ServerLKModelReplyContext(Of LKCampaignModel))
           ' Reuses CampaignLookupAsync with a predicate on the table-qualified key, so the same
           ' deleted filter and sort apply to a single item.
           Dim MobjReply As New ServerLKModelReplyContext(Of LKCampaignModel)
		Dim strObjectTableName As String = If(UseMasterDatabase, "tblCampaignMaster", "tblCampaign")
		' The column is qualified with the same table name that CampaignLookupAsync uses, and the
		' GUID is quoted as text to match how keys are stored.
		Dim lstLookups = Await (CampaignLookupAsync(String.Format(strObjectTableName & ".Campaign = '{0}'", Campaign)))
           If lstLookups.Success Then
               ' FirstOrDefault gives Nothing when no row matches, including when the row is
               ' marked deleted, so a successful reply may carry no model.
               MobjReply.Model = lstLookups.ModelList.FirstOrDefault
           Else
               ' The lookup's error is copied into the single-item reply, so failures reach the
               ' caller the same way.
               MobjReply.SetError(lstLookups.ErrorContext, "")
           End If
           Return MobjReply
       End Function
       Public Async Function GetCampaignModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of CampaignModel))
           ' With the default arguments the query string is
           ' "IncludeArchive=False&Offset=0&Take=10000", which pages the server list by Offset and
           ' Take.
           Dim QString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
           Return Await GetModelListAsync(Of CampaignModel)("Campaign/GetCampaignModelList", QString).ConfigureAwait(False)
       End Function
       Public Async Function GetCampaignModelAsync(Campaign As System.Guid, CampaignDependantsMask As Integer) As Task(Of ServerModelReplyContext(Of CampaignModel))
           ' The GUID is written in its default hyphenated form, and the dependants mask is passed
           ' through as a plain integer.
           Dim QString As String = $"Campaign={Campaign}&CampaignDependantsMask={CampaignDependantsMask}"
           Return Await GetModelAsync(Of CampaignModel)("Campaign", QString).ConfigureAwait(False)
       End Function
       Public Async Function UpdateCampaignModelAsync(CampaignModel As CampaignModel) As Task(Of ServerReplyContext)
           ' ConfigureAwait(False) lets the rest of the method resume without returning to the
           ' caller's context.
           Dim objReply = Await UpdateModelAsync(Of CampaignModel)("Campaign", CampaignModel).ConfigureAwait(False)
           If objReply.Success Then
               ' Changes are accepted only after a successful update, so a failed update leaves
               ' the model's change state in place for another attempt.
               CampaignModel.AcceptAllChanges()
           End If
           Return objReply
       End Function
       Public Async Function UpdateCampaignModelListAsync(CampaignModels As List(Of CampaignModel)) As Task(Of ServerReplyContext)
           ' An empty list returns a fresh reply without a server call.
           If CampaignModels.Count > 0 Then
               ' Only added, modified or deleted models are sent; if none qualify, an empty list
               ' is still passed to UpdateModelListAsync.
               Dim Addedormodified = CampaignModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted()).ToList
               Dim objReply = Await UpdateModelListAsync(Of CampaignModel)("Campaign", Addedormodified).ConfigureAwait(False)
               If objReply.Success Then
                   ' Only the models that were sent have their changes accepted; unchanged models
                   ' are left as they are.
                   For Each model As CampaignModel In Addedormodified
                       model.AcceptAllChanges()
                   Next
               End If
               Return objReply
           Else
               Return New ServerReplyContext
           End If
       End Function
       Public Async Function GetCampaignToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of CampaignModel))
           ' All paging, customer, owner and split-mode arguments are passed through to the base
           ' class unchanged, with "Campaign" as the route.
           Return Await GetToSyncAsync(Of CampaignModel)("Campaign", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
       End Function
       ''' <summary>
       ''' Updates/Inserts the given record in the local database without marking it as modified.
       ''' </summary>
       Public Async Function UpdateCampaignToSyncAsync(RecordInSync As Boolean, CampaignModel As CampaignModel) As Task(Of ServerReplyContext)
           ' A single record goes through the list method, so it gets the same exists check,
           ' update-or-insert choice, timestamps and transaction.
           Return Await UpdateCampaignListToSyncAsync(RecordInSync, New List(Of CampaignModel) From {CampaignModel})
       End Function
   End Class
