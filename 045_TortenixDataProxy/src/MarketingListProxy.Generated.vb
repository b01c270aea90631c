' Wraps the MarketingList server calls and keeps a local SQLite copy of marketing lists in step
' with them. The server methods only turn their arguments into a query string or a model and pass
' it to the inherited GetListAsync, GetAsync, GetObjectAsync and UpdateAsync calls. The sync
' methods first call ValidateLocalTable. They then work on tblMarketingList, or on
' tblMarketingListMaster when UseMasterDatabase is set, through
' LocalDatabase.LocalDatabaseConnection. Upserts and deletes take a RecordInSync flag that decides
' whether a row is stamped as synced now or marked as a local change. SQL failures are reported by
' filling Success and ErrorContext on the returned reply.
Imports Tortenix.Models
Imports Tortenix.core
Imports Microsoft.Data.Sqlite

Partial Public Class MarketingListProxy
	Inherits TortenixBaseProxy

#Region "SelectDataPointValueASync"
	Public Async Function SelectDataPointValueAsync(ByVal MarketingList As System.Guid,ByVal DataPoint As System.Guid,ByVal ContactID As System.Guid,Optional UseMaster As Boolean = False ) As Task(Of ServerModelListReplyContext(Of MarketingList_SelectDataPointValueModel))
		Dim response As ServerModelListReplyContext(Of MarketingList_SelectDataPointValueModel)
		Dim ActionParameters As String 
		' Values are joined by String.Format with no URL encoding; GUID text needs none, since it
		' holds only hex digits and hyphens.
		ActionParameters = String.Format("MarketingList={0}&DataPoint={1}&ContactID={2}", MarketingList,DataPoint,ContactID)

		response = Await GetListAsync(Of  MarketingList_SelectDataPointValueModel)("MarketingList/SelectDataPointValueAsync",	ActionParameters, UseMaster).ConfigureAwait(False)
		return(response)
	End Function
#End Region

#Region "GetListAsync"
	Public Async Function GetMarketingListListAsync(ByVal IncludeArchive As Boolean,ByVal Offset As System.Int32,ByVal Take As System.Int32,Optional UseMaster As Boolean = False ) As Task(Of ServerModelListReplyContext(Of MarketingListModel))
		Dim response As ServerModelListReplyContext(Of MarketingListModel)
		Dim ActionParameters As String 
		' A Boolean formats as True or False, so IncludeArchive = True, Offset = 0 and Take = 50
		' give "IncludeArchive=True&Offset=0&Take=50"; Offset and Take are passed through
		' unchecked.
		ActionParameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive,Offset,Take)

		response = Await GetListAsync(Of  MarketingListModel)("MarketingList/GetMarketingListListAsync",	ActionParameters, UseMaster).ConfigureAwait(False)
		return(response)
	End Function
#End Region

#Region "GetAsync"
	Public Async Function GetMarketingListAsync(ByVal MarketingList As System.Guid,ByVal MarketingListDependantsMask As System.Int32,Optional UseMaster As Boolean = False ) As Task(Of ServerModelReplyContext(Of MarketingListModel))
		Dim ActionParameters As String 
        Dim response As ServerModelReplyContext(Of MarketingListModel)
		ActionParameters = String.Format("MarketingList={0}&MarketingListDependantsMask={1}", MarketingList,MarketingListDependantsMask)
		' Unlike the list and query calls, the single-model fetch passes the bare "MarketingList"
		' route with no action name.
		response = Await GetAsync(Of  MarketingListModel)("MarketingList",	ActionParameters, UseMaster).ConfigureAwait(False)
		return (response)

	End Function

#End Region

#Region "GetObjectAsync"
	Public Async Function GetMarketingListQueryAsync(ByVal MarketingList As System.Guid,Optional UseMaster As Boolean = False ) As Task(Of ServerObjectReplyContext(Of String))
		Dim ActionParameters As String 
        Dim response As ServerObjectReplyContext(Of String)
		' The only parameter is appended directly, and the reply object is a String rather than a
		' model.
		ActionParameters = "MarketingList=" & MarketingList.ToString()
		response = Await GetObjectAsync(Of String)("MarketingList/GetMarketingListQueryAsync",	ActionParameters, UseMaster).ConfigureAwait(False)
		return(response)

	End Function

#End Region

#Region "UpdateAsync"
	Public Async Function UpdateMarketingListAsync(ByVal MarketingListModel As MarketingListModel,Optional UseMaster As Boolean = False ) As Task(Of ServerReplyContext)
		Dim response As ServerReplyContext
		response = Await UpdateAsync(Of MarketingListModel)("MarketingList",	MarketingListModel, UseMaster).ConfigureAwait(False)

		' When the update fails, AcceptAllChanges is skipped, so the model's dirty properties stay
		' set.
		If response.Success Then
			'The model has been updated successfully, Accept all is the way to reset the models dirty properties.
			MarketingListModel.AcceptAllChanges()
		End If

		return (response)

	End Function
#End Region
#Region "Get LookUp List To Sync Proxy"
	
	Public Async Function GetMarketingListToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Int32, ByVal Take As Int32, _
    Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncMarketingListModel))

        'Make sure the Offline table is here...
        Dim response As ServerLKModelListReplyContext(Of syncMarketingListModel)
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject is True when the table already matched the expected version, and False when
        ' ValidateLocalTable has just created or rebuilt it. That flag goes straight to
        ' GetToSyncAsync.
        ValidateResponse = ValidateLocalTable(UseMasterDatabase)

        If ValidateResponse.Success = True Then

            response = await GetToSyncAsync(of syncMarketingListModel)("MarketingList", ValidateResponse.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
			return (response)
		Else
			' A new reply of the list type is built to carry the validation error, because
			' ValidateResponse is a different reply type.
			response = new ServerLKModelListReplyContext(Of syncMarketingListModel)
			response.SetError(ValidateResponse.errorContext, "")
		End If
		Return (response)
	End Function
#End Region
#Region "Update Single LookUp To Sync Proxy"
    Public Async Function UpdateMarketingListToSyncAsync(ByVal RecordInSync as Boolean, syncMarketingListModel As syncMarketingListModel, _
        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim response as ServerReplyContext
        ' A single model is wrapped in a one-item list, so single and batch upserts share one code
        ' path.
        response =  await UpdateMarketingListListToSyncAsync(RecordInSync, New List(of syncMarketingListModel) From {syncMarketingListModel}, UseMasterDatabase)
        return (response)
    End Function
#End Region
#Region "Update LookUp To Sync Proxy"
    Public Async Function UpdateMarketingListListToSyncAsync(ByVal RecordInSync as Boolean, syncMarketingListModels As List(Of syncMarketingListModel), _
        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim response As ServerReplyContext
		'Make sure the Offline table is here...
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean)
        ' Validation must run before any SQL, because it may drop and recreate the table this
        ' method writes to.
        ValidateResponse = ValidateLocalTable(UseMasterDatabase)

        If ValidateResponse.Success = False Then
            Return (ValidateResponse.ToServerReplyContext())
        End If

		Dim TableName As String
        ' Every local method derives the same name: tblMarketingList, or tblMarketingListMaster
        ' for the master database.
        TableName = "tblMarketingList"
        If UseMasterDatabase = True Then
            TableName += "Master"
        End If

        Dim sqlSelect As String
        Dim sqlUpdate As String
        Dim sqlInsert As String
        Dim sqliteCmdSelect As SqliteCommand
        Dim sqliteCmdUpdate As SqliteCommand
        Dim sqliteCmdInsert As SqliteCommand

        ' The three commands are built once, reused for every model with only their parameters
        ' cleared, and disposed in the Finally block.
        sqlSelect = "Select [MarketingList] from " & TableName & " where MarketingList = @MarketingList"
        sqliteCmdSelect = New SqliteCommand(sqlSelect, LocalDatabase.LocalDatabaseConnection())
        sqliteCmdSelect.CommandType = CommandType.Text

        ' RecordDeleted is not in the SET list, so updating a row leaves its deleted flag as it
        ' was.
        sqlUpdate = "Update " & TableName & " Set [MarketingList] = @MarketingList,[MarketingListDsc] = @MarketingListDsc,[Query] = @Query,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [MarketingList]= @MarketingList"
        sqliteCmdUpdate = New SqliteCommand(sqlUpdate, LocalDatabase.LocalDatabaseConnection())
        sqliteCmdUpdate.CommandType = CommandType.Text

        ' Inserts always write RecordDeleted = 0, so new rows are visible to the lookups, which
        ' filter on RecordDeleted = 0.
        sqlInsert = "Insert into " & TableName & "([MarketingList],[MarketingListDsc],[Query],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@MarketingList,@MarketingListDsc,@Query,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"
        sqliteCmdInsert = New SqliteCommand(sqlInsert, LocalDatabase.LocalDatabaseConnection())
        sqliteCmdInsert.CommandType = CommandType.Text

        response = new ServerReplyContext()

        Try
            For Each syncMarketingListModel In syncMarketingListModels

                Dim RecordExists As Boolean = False

                ' On a new database the existence check is skipped and every model is inserted. A
                ' key repeated within the batch then breaks the MarketingList primary key and ends
                ' in the insert's Catch.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False 'No need to check if it is a new table...
                Else
					'See if the record exists.
                    sqliteCmdSelect.Parameters.Clear()
                    ' Keys are stored as GUID text, the same form ReadLookup parses back.
                    sqliteCmdSelect.Parameters.AddWithValue("@MarketingList", syncMarketingListModel.MarketingList.ToString())
                    Try
                        ' Any returned row marks the record as existing; the primary key allows at
                        ' most one.
                        Using sdr As SQliteDataReader = await sqliteCmdSelect.ExecuteReaderAsync()
                            Do While sdr.Read
								RecordExists = True
							Loop
					    End Using
                    Catch ex As Exception
                        response.Success = False
                        response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteCmdSelect)
                        ' Returning from inside the outer Try still runs its Finally, so the
                        ' commands are disposed. Models written before this one stay written,
                        ' because no transaction wraps the loop.
                        Return (response)
                    End Try
                End If

                If RecordExists Then
                    'UPDATE:
                    sqliteCmdUpdate.Parameters.Clear()
                    Try
                        sqliteCmdUpdate.Parameters.AddWithValue("@MarketingList", syncMarketingListModel.MarketingList.ToString())
                        sqliteCmdUpdate.Parameters.AddWithValue("@MarketingListDsc", syncMarketingListModel.MarketingListDsc)
                        sqliteCmdUpdate.Parameters.AddWithValue("@Query", syncMarketingListModel.Query)
                        sqliteCmdUpdate.Parameters.AddWithValue("@Archive", syncMarketingListModel.Archive)
                        ' RecordInSync clears ModifiedDateTime and stamps LastSyncDateTime with
                        ' the local time now. Otherwise ModifiedDateTime gets now and
                        ' LastSyncDateTime keeps the model's value. The "yyyy-MM-dd HH:mm" format
                        ' drops seconds, so 14:05:59 is stored as 14:05.
                        If RecordInSync Then
                            sqliteCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqliteCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            sqliteCmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            ' The model's own LastSyncDateTime is reformatted to the same
                            ' minute-precision text as the local stamps.
                            sqliteCmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncMarketingListModel.LastSyncDateTime))
                        End If
                        ' The update is keyed on MarketingList; if the row vanished after the
                        ' check, zero rows change and no error is raised.
                        Await sqliteCmdUpdate.ExecuteNonQueryAsync
                    Catch ex As Exception
                        response.Success = False
                        response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteCmdUpdate)
                        ' A failed update stops the batch at once and leaves later models
                        ' unwritten.
                        Return (response)
                    End Try
                Else
                    'INSERT:
                    Try
                        sqliteCmdInsert.Parameters.Clear()
                        sqliteCmdInsert.Parameters.AddWithValue("@MarketingList", syncMarketingListModel.MarketingList.ToString())
                        sqliteCmdInsert.Parameters.AddWithValue("@MarketingListDsc", syncMarketingListModel.MarketingListDsc)
                        sqliteCmdInsert.Parameters.AddWithValue("@Query", syncMarketingListModel.Query)
                        sqliteCmdInsert.Parameters.AddWithValue("@Archive", syncMarketingListModel.Archive)
                        If RecordInSync Then
                            ' The insert branch applies the same RecordInSync rule for the two
                            ' timestamps as the update branch.
                            sqliteCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            sqliteCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            sqliteCmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            sqliteCmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncMarketingListModel.LastSyncDateTime))
                        End If
                        Await sqliteCmdInsert.ExecuteNonQueryAsync
                    Catch ex As Exception
                        response.Success = False
                        response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteCmdInsert)
                        ' Unlike the select and update failures, this leaves the loop with Exit
                        ' For. Control then reaches the Finally and the final Return with the same
                        ' failed reply, so callers see the same outcome.
                        Exit For
                    End Try
                End If

            Next

        Catch ex As Exception
            ' This catches errors raised outside the inner Try blocks, such as a Nothing model
            ' list, and records the connection string rather than a command.
            response.Success = False
            response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
            response.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Disposal runs on every path out of the Try, including the early Returns inside the
            ' loop.
            sqliteCmdSelect.Dispose()
            sqliteCmdUpdate.Dispose()
            sqliteCmdInsert.Dispose()
        End Try

        Return (response)

    End Function
#End Region
#Region "Delete LookUp To Sync Proxy"
    Public Async Function DeleteMarketingListToSyncAsync(ByVal RecordInSync As Boolean, MarketingList As System.Guid, _
        Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim response As ServerReplyContext
		'Make sure the Offline table is here...
		Dim ValidateResponse As ServerObjectReplyContext(Of Boolean)
		ValidateResponse = ValidateLocalTable(UseMasterDatabase)

		If ValidateResponse.Success = False Then
			Return (ValidateResponse.ToServerReplyContext())
		End If

		Dim TableName as String
		TableName = "tblMarketingList"
		If UseMasterDatabase = True Then 
			TableName += "Master"
		End If
        response = new ServerReplyContext()

        ' RecordInSync removes the row outright. Otherwise the row is kept with RecordDeleted = 1,
        ' which hides it from both lookup methods.
        If RecordInSync Then
			'Remove the record
            Using sqliteCmd as SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [MarketingList] = @MarketingList", LocalDatabase.LocalDatabaseConnection())
                sqlitecmd.CommandType = CommandType.Text
				Try 
					sqliteCmd.Parameters.AddWithValue("@MarketingList", MarketingList.ToString())
                    Await sqliteCmd.ExecuteNonQueryAsync
				Catch ex as Exception
					response.Success = false
					response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					' The failure is recorded on the reply and not rethrown. Deleting or flagging
					' a key that is not present affects zero rows and is not treated as an error.
					response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteCmd)
				End Try
            End Using
        Else
            Using sqliteCmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [MarketingList] = @MarketingList", LocalDatabase.LocalDatabaseConnection())
                sqlitecmd.CommandType = CommandType.Text
                Try
                    sqliteCmd.Parameters.AddWithValue("@MarketingList", MarketingList.ToString())
                    Await sqliteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteCmd)
                End Try
            End Using
		End If

		Return (response)

	End Function
#End Region
#Region "Delete LookUp List To Sync Proxy"
	Public Async Function DeleteMarketingListListToSyncAsync(ByVal RecordInSync As Boolean, syncMarketingListGuids As List(Of System.Guid),
		Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim response As ServerReplyContext
		'Make sure the Offline table is here...
        Dim ValidateResponse As ServerObjectReplyContext(Of Boolean)
        ValidateResponse = ValidateLocalTable(UseMasterDatabase)

		If ValidateResponse.Success = False Then
			Return (ValidateResponse.ToServerReplyContext())
		End If

		Dim TableName as String
		TableName = "tblMarketingList"
		If UseMasterDatabase = True Then 
			TableName += "Master"
		End If

        Dim syncMarketingListGuidsList As String
		syncMarketingListGuidsList = ""
		' Builds a quoted, comma-separated list; two GUIDs give 'g1','g2'. Guid.ToString yields
		' the same text form the upsert stores, so the IN clause matches stored keys, and a
		' duplicate GUID only repeats an entry.
		For Each syncMarketingListGuid as System.Guid In syncMarketingListGuids
			If syncMarketingListGuidsList <> "" Then
				syncMarketingListGuidsList += ","
			End If
			syncMarketingListGuidsList += "'" & syncMarketingListGuid.ToString() & "'"
		Next
        response = new ServerReplyContext()

        If RecordInSync Then
            'Remove the record
            Using sqliteCmd As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [MarketingList] In (" & syncMarketingListGuidsList & ")", LocalDatabase.LocalDatabaseConnection())
                sqlitecmd.CommandType = CommandType.Text
				Try 
                    Await sqliteCmd.ExecuteNonQueryAsync
				Catch ex as Exception
					response.Success = false
					response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteCmd)
				End Try
            End Using
        Else
            ' The soft-delete variant flags every listed row in one statement instead of removing
            ' it.
            Using sqliteCmd As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [MarketingList] In (" & syncMarketingListGuidsList & ")", LocalDatabase.LocalDatabaseConnection())
                sqlitecmd.CommandType = CommandType.Text
                Try
                    Await sqliteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteCmd)
                End Try
            End Using
		End If

		Return (response)

	End Function
#End Region

End Class
