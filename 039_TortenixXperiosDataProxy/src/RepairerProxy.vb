' Keeps repairer records in step between a remote service and a local SQLite table. The remote
' methods build a query string and pass it, with a "Repairer" route, to the inherited model
' helpers. The local methods open a DatabaseConnection of their own for each call.
' ValidateLocalTable creates or rebuilds the table, the sync methods insert, update or delete its
' rows inside a transaction, and the lookup methods add a predicate to LookupSQL and map each row
' through ReadLookup. UseMasterDatabase is the shared switch that makes every local method use
' tblRepairerMaster instead of tblRepairer. The table has to exist, which ValidateLocalTable
' ensures, before the sync and lookup methods run against it.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Relies on the base class for the UseMasterDatabase, APIKey and UseUnauthorisedAPIService
''' settings and for the remote and lookup-SQL helpers used below.
''' </summary>
Public Class RepairerProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves every connection setting at the value the base class gives it.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the constructor without a key
    ''' defaults it to False, so both flags should be passed when the choice matters.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Sets no API key, so remote calls made through this instance carry whatever key the base
    ''' class holds by default.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Create Database"
''' <summary>
''' ReplyObject True means the table was already at the current version and was left alone. False
''' means it was just created or rebuilt, and Success False carries the error. For example, a stored
''' version of 1 with the table present leads to a drop, a recreate and a reply of False. A stored
''' version of 2 with the table present returns True without touching it.
''' </summary>
Public Function ValidateLocalTable() as ServerObjectReplyContext(of Boolean)
	Dim Reply as new ServerObjectReplyContext(of Boolean) with{.ReplyObject = true}
	Dim MasterTableName as String = "tblRepairer"
	if UseMasterDatabase = True then MasterTableName &= "Master"
	Using dbConn as new DatabaseConnection
		' Schema version expected by this code; any stored version that differs from it forces the
		' table to be dropped and rebuilt, which discards its rows.
		Dim TableVersionNo as Integer = 2
		Dim LDTableVersionNo as ServerObjectReplyContext(of Integer) = LocalDatabase.GetLocalObjectVersionNo(MasterTableName,dbConn.Connection)
		' A failed version read is turned into a Boolean reply with the same error and ReplyObject
		' False.
		if LDTableVersionNo.Success = False then return LDTableVersionNo.AsServerObjectReplyContext(of Boolean)(False)

		' Despite its name, this holds whether the table exists right now.
		Dim PreviouslyAttempedUpdated as ServerObjectReplyContext (of Boolean) = LocalDatabase.TableExists(MasterTableName,dbConn.Connection)
		if PreviouslyAttempedUpdated.Success = False then return PreviouslyAttempedUpdated

		' A rebuild is needed when the stored version differs or when the table is missing, even
		' if the version record matches.
		if LDTableVersionNo.ReplyObject <> TableVersionNo OrElse PreviouslyAttempedUpdated.ReplyObject = False Then
			' Drops only a table that exists, because a plain SQLite DROP TABLE fails with an
			' error on a missing table.
			if PreviouslyAttempedUpdated.ReplyObject = True Then
				Dim DropResult as ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & MasterTableName & "",dbConn.Connection)
				if DropResult.Success = False then
					Reply.Success = False
					Reply.ErrorContext = DropResult.ErrorContext
					return Reply
				End If
			End If
			' The create statements run one at a time with no transaction, so a failure partway
			' leaves the earlier statements applied and returns that statement's error.
			Dim CrSQL as List(Of String) = RepairerModel.GetCreateSQLite(UseMasterDatabase)
			For Each SQL In CrSQL
				Dim CreateResult as ServerReplyContext = LocalDatabase.ExecuteLocalSQL(SQL,dbConn.Connection)
				if CreateResult.Success = False then
					Reply.Success = False
					Reply.ErrorContext = CreateResult.ErrorContext
					return Reply
				End If
			Next
			' Reports that a rebuild took place, so callers can tell a fresh, empty table apart
			' from one that was already current.
			Reply.ReplyObject = False
		End If
	End Using

    Return Reply
End Function
#End Region
#Region "Lookup Items"
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKRepairerModel
        ' RepairerID is stored as text and parsed back to a Guid. ZendevioContactID may be null in
        ' the table, so it is read through the nullable helper.
        Return New LKRepairerModel With {
            .RepairerID = Guid.Parse(CStr(sdr.Item("RepairerID"))),
            .ContactName = sdr.Item("ContactName"),
			.FirstName= sdr.Item("FirstName"),
			.LastName= sdr.Item("LastName"),
			.Individual= sdr.Item("Individual"),
			.Email= sdr.Item("Email"),
			.Mobile1= sdr.Item("Mobile1"),
			.ZendevioContactID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("ZendevioContactID"), "Guid"),
			.AddressLine1= sdr.Item("AddressLine1"),
			.AddressLine2= sdr.Item("AddressLine2"),
			.Town= sdr.Item("Town"),
			.County= sdr.Item("County"),
			.PostCode= sdr.Item("PostCode"),
			.BlockAllCommunication= sdr.Item("BlockAllCommunication"),
            .Archive = sdr.Item("Archive")}
    End Function

    ''' <summary>
    ''' Returns the base query without any WHERE or ORDER BY. RepairerLookupAsync appends both, so
    ''' this text must not end in a filter. The inner join matches tblContact.ContactID to
    ''' RepairerID, so a repairer row with no contact of the same ID never appears in a lookup.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim strSQL As String = "select  RepairerID,
			ContactName,
			FirstName,
			LastName,
			Individual,
			Email,
			Mobile1,
			ZendevioContactID,
			AddressLine1,
			AddressLine2,
			Town,
			County,
			PostCode,
			BlockAllCommunication,
			tblRepairer.Archive
			from
			tblRepairer
			inner join tblContact on tblContact.ContactID=RepairerID
		"
        ' The text names tblRepairer only, and it is passed with the master flag to the inherited
        ' TransformLookupSQL, whose result is what the lookups run.
        Return TransformLookupSQL(strSQL, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a single-quoted SQL literal, and turns
    ''' Nothing into an empty string. For example, O'Neil becomes O''Neil and is later wrapped as
    ''' 'O''Neil'.
    ''' </summary>
    Private Shared Function SQLText(Value As String) As String
        Return If(Value, "").Replace("'", "''")
    End Function

#End Region
#Region "Single Items"

''' <summary>
''' Pages through the remote list, with Offset rows skipped and at most Take rows returned. The
''' Booleans appear in the query string as True or False.
''' </summary>
Public Async Function GetRepairerModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) as Task(Of ServerModelListReplyContext(Of RepairerModel))
	Dim strParameters as String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

	Return Await GetModelListAsync(Of RepairerModel)($"Repairer/GetRepairerModelList", strParameters).ConfigureAwait(False)

End Function

''' <summary>
''' Fetches one model from the bare "Repairer" route. IncludeContact is passed through for the
''' server to decide how much related data to return.
''' </summary>
Public Async Function GetRepairerModelAsync(RepairerID As Guid, IncludeContact As Boolean) as Task(Of ServerModelReplyContext(Of RepairerModel))
	Dim strParameters as String = $"RepairerID={RepairerID}&IncludeContact={IncludeContact}"

	Return Await GetModelAsync(Of RepairerModel)($"Repairer", strParameters).ConfigureAwait(False)

End Function

''' <summary>
''' Guids are written in their default hyphenated form, which needs no URL escaping.
''' </summary>
Public Async Function GetRepairerModelListByRepairerIDAsync(RepairerID As Guid) as Task(Of ServerModelListReplyContext(Of RepairerModel))
	Dim strParameters as String = $"RepairerID={RepairerID}"

	Return Await GetModelListAsync(Of RepairerModel)($"Repairer/GetRepairerModelListByRepairerID", strParameters).ConfigureAwait(False)

End Function

''' <summary>
''' Text values go through Uri.EscapeDataString after Nothing is turned into an empty string. For
''' example, "Smith &amp; Co" is sent as Smith%20%26%20Co, so an ampersand cannot split the query
''' string.
''' </summary>
Public Async Function GetRepairerModelListByContactNameContactIDAsync(ContactName As String,ContactID As Guid) as Task(Of ServerModelListReplyContext(Of RepairerModel))
	Dim strParameters as String = $"ContactName={Uri.EscapeDataString(If(ContactName, ""))}&ContactID={ContactID}"

	Return Await GetModelListAsync(Of RepairerModel)($"Repairer/GetRepairerModelListByContactNameContactID", strParameters).ConfigureAwait(False)

End Function

Public Async Function GetRepairerModelListByLastNameContactIDAsync(LastName As String,ContactID As Guid) as Task(Of ServerModelListReplyContext(Of RepairerModel))
	Dim strParameters as String = $"LastName={Uri.EscapeDataString(If(LastName, ""))}&ContactID={ContactID}"

	Return Await GetModelListAsync(Of RepairerModel)($"Repairer/GetRepairerModelListByLastNameContactID", strParameters).ConfigureAwait(False)

End Function

''' <summary>
''' Same escaping rule as the other text filters: a Nothing post code is sent as an empty value
''' rather than being left out.
''' </summary>
Public Async Function GetRepairerModelListByPostCodeAsync(PostCode As String) as Task(Of ServerModelListReplyContext(Of RepairerModel))
	Dim strParameters as String = $"PostCode={Uri.EscapeDataString(If(PostCode, ""))}"

	Return Await GetModelListAsync(Of RepairerModel)($"Repairer/GetRepairerModelListByPostCode", strParameters).ConfigureAwait(False)

End Function

Public Async Function GetRepairerModelListByZendevioContactIDAsync(ZendevioContactID As Guid) as Task(Of ServerModelListReplyContext(Of RepairerModel))
	Dim strParameters as String = $"ZendevioContactID={ZendevioContactID}"

	Return Await GetModelListAsync(Of RepairerModel)($"Repairer/GetRepairerModelListByZendevioContactID", strParameters).ConfigureAwait(False)

End Function

Public Async Function GetRepairerModelListByTownAsync(Town As String) as Task(Of ServerModelListReplyContext(Of RepairerModel))
	Dim strParameters as String = $"Town={Uri.EscapeDataString(If(Town, ""))}"

	Return Await GetModelListAsync(Of RepairerModel)($"Repairer/GetRepairerModelListByTown", strParameters).ConfigureAwait(False)

End Function

	
Public Async Function GetRepairerModelListByEmailAsync(Email As String) as Task(Of ServerModelListReplyContext(Of RepairerModel))
	Dim strParameters as String = $"Email={Uri.EscapeDataString(If(Email, ""))}"

	Return Await GetModelListAsync(Of RepairerModel)($"Repairer/GetRepairerModelListByEmail", strParameters).ConfigureAwait(False)

End Function

	
Public Async Function GetRepairerModelListByWorkEmailAsync(WorkEmail As String) as Task(Of ServerModelListReplyContext(Of RepairerModel))
	Dim strParameters as String = $"WorkEmail={Uri.EscapeDataString(If(WorkEmail, ""))}"

	Return Await GetModelListAsync(Of RepairerModel)($"Repairer/GetRepairerModelListByWorkEmail", strParameters).ConfigureAwait(False)

End Function

	
''' <summary>
''' Sends all six filters every time. Each text argument is escaped on its own, and an argument left
''' as Nothing is still sent, as an empty value.
''' </summary>
Public Async Function GetRepairerModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(Individual As Boolean,ContactName As String,FirstName As String,LastName As String,Email As String,FinanceEmail As String) as Task(Of ServerModelListReplyContext(Of RepairerModel))
	Dim strParameters as String = $"Individual={Individual}&ContactName={Uri.EscapeDataString(If(ContactName, ""))}&FirstName={Uri.EscapeDataString(If(FirstName, ""))}&LastName={Uri.EscapeDataString(If(LastName, ""))}&Email={Uri.EscapeDataString(If(Email, ""))}&FinanceEmail={Uri.EscapeDataString(If(FinanceEmail, ""))}"

	Return Await GetModelListAsync(Of RepairerModel)($"Repairer/GetRepairerModelListByIndividualContactNameFirstNameLastNameEmailFinanceEmail", strParameters).ConfigureAwait(False)

End Function

	
''' <summary>
''' Change tracking is cleared only after the server accepts the update, so a failed call leaves the
''' model marked as changed and it can be sent again.
''' </summary>
Public Async Function UpdateRepairerModelAsync(RepairerModel As RepairerModel) as Task(Of ServerReplyContext)
	Dim retVal as ServerReplyContext = Await UpdateModelAsync(Of RepairerModel)($"Repairer", RepairerModel).ConfigureAwait(False)
	If retVal.Success = True Then
		RepairerModel.AcceptAllChanges()
    End If
    Return retVal
End Function


#End Region
#Region "Lists"
	
	
	''' <summary>
	''' An empty input list returns a default reply without calling the server. Otherwise only
	''' added, modified or deleted models are sent. A list with no changed items still makes the
	''' call, with an empty list.
	''' </summary>
	Public Async Function UpdateRepairerModelListAsync(RepairerModels as List(Of RepairerModel)) as Task(Of ServerReplyContext)
		if RepairerModels.Count > 0 then
			Dim UpdateList As List(Of RepairerModel) = (From m In RepairerModels Where m.IsAddedOrModified Or m.IsDeleted).ToList()
			Dim retVal as ServerReplyContext = Await UpdateModelListAsync(Of RepairerModel)($"Repairer",UpdateList).ConfigureAwait(False)
			' Only the models that were actually sent are marked unchanged, and only once the
			' whole batch has succeeded.
			if retVal.Success = True Then
				For Each m As RepairerModel In UpdateList
					m.AcceptAllChanges()
				Next
			End If
			Return retVal
		Else
			Return New ServerReplyContext
		End If
	End Function

#End Region
#Region "Get to Sync List"
	''' <summary>
	''' Passes the sync window, paging and split mode through to the inherited helper under the
	''' "Repairer" route.
	''' </summary>
	Public Async Function GetRepairerToSyncAsync(LastSyncDateTime as Date,Offset as Integer,Take as Integer,CustomerID as guid,Owner as Guid,SyncSplitMode as DataEnums.SyncSplitModeEnum) as Task(Of ServerLKModelListReplyContext(Of RepairerModel))
		Return Await GetToSyncAsync(Of RepairerModel)($"Repairer",LastSyncDateTime,Offset,Take,CustomerID,Owner,SyncSplitMode).ConfigureAwait(False)
	End Function

	
	''' <summary>
	''' Wraps the single model in a one-item list so both paths share the same upsert and
	''' transaction code.
	''' </summary>
	Public Async Function UpdateRepairerToSyncAsync(RecordInSync as Boolean,RepairerModel As RepairerModel) as Task(Of ServerReplyContext)
		Return Await UpdateRepairerListToSyncAsync(RecordInSync,New List(Of RepairerModel) From {RepairerModel})
	End Function

	''' <summary>
	''' RecordInSync True writes a null ModifiedDateTime and stamps LastSyncDateTime with the
	''' current local time, which marks the row as synced. False stamps ModifiedDateTime with the
	''' current time and keeps the model's own LastSyncDateTime, which marks the row as changed
	''' locally. Timestamps are stored as local-time text with millisecond precision.
	''' </summary>
	Public Async Function UpdateRepairerListToSyncAsync(RecordInSync As Boolean,RepairerModels As List(Of RepairerModel)) As Task(Of ServerReplyContext)
		Dim retVal as New ServerReplyContext
		Dim strTableName as String = "tblRepairer"
		if UseMasterDatabase = True then strTableName &= "Master"
		Using dbConn as New DatabaseConnection
			' Deferred transaction. Every row in the batch is checked and then updated or inserted
			' inside it. A failed check, update or insert returns before Commit, so disposing the
			' transaction discards the rows already written in this call.
			Using dtTrans as SqliteTransaction = dbConn.Connection.BeginTransaction(True)
				' The check, update and insert commands are built once per batch and reused for
				' every row, which is why each one clears its parameters before use.
				Dim CheckCMD as New SqliteCommand($"Select [RepairerID] from {strTableName} where RepairerID = @RepairerID", dbConn.Connection, dtTrans)
				CheckCMD.CommandType = CommandType.Text
				' Writes only the ID, Archive and the two timestamps, so any other columns of an
				' existing row keep their values.
				Dim UpdateCMD as New SqliteCommand($"Update {strTableName} Set [RepairerID] = @RepairerID,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where {" " & $"[RepairerID]= @RepairerID" & ""}", dbConn.Connection, dtTrans)
				UpdateCMD.CommandType = CommandType.Text
				' New rows start with RecordDeleted 0, because lookups return only rows where
				' RecordDeleted is 0.
				Dim InsertCMD as New SqliteCommand($"Insert into {strTableName}([RepairerID],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted])" & _
					" values (@RepairerID,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", dbConn.Connection, dtTrans)
				InsertCMD.CommandType = CommandType.Text
				Try
					For Each RepairerModel As RepairerModel In RepairerModels
						Dim blnExists as Boolean = False
						CheckCMD.Parameters.Clear() 
						' IDs are stored as the Guid's default text form, the same form ReadLookup
						' parses and the lookup predicates compare against.
						CheckCMD.Parameters.AddWithValue("@RepairerID",RepairerModel.RepairerID.ToString)
						Try
							' Any returned row counts as a match; the loop only drains the reader
							' so it is closed before the update or insert runs.
							Using sdr as SqliteDataReader = Await CheckCMD.ExecuteReaderAsync 
								Do while sdr.Read
									blnExists = True
								Loop
							end using
						Catch Ex as Exception
							retVal.Success = False
							' The error records the method name and, through
							' DocumentSQLiteCommand, the failing command, so the row that broke
							' can be traced.
							retVal.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
							retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCMD)
							return retVal
						End Try
						if blnExists = True then
							UpdateCMD.Parameters.Clear()
							Try
								UpdateCMD.Parameters.AddWithValue("@RepairerID",RepairerModel.RepairerID.ToString)
								UpdateCMD.Parameters.AddWithValue("@Archive",RepairerModel.Archive)
								if RecordInSync = True Then
									UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime",DBNull.Value)
									UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime",$"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									UpdateCMD.Parameters.AddWithValue("@ModifiedDateTime",$"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
									UpdateCMD.Parameters.AddWithValue("@LastSyncDateTime",$"{RepairerModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If
								Await UpdateCMD.ExecuteNonQueryAsync 
							Catch Ex as Exception
								retVal.Success = False
								retVal.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
								retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCMD)
								return retVal
							End Try
						else
							Try
								InsertCMD.Parameters.Clear()
								InsertCMD.Parameters.AddWithValue("@RepairerID",RepairerModel.RepairerID.ToString)
								InsertCMD.Parameters.AddWithValue("@Archive",RepairerModel.Archive)
								if RecordInSync = True Then
									InsertCMD.Parameters.AddWithValue("@ModifiedDateTime",DBNull.Value)
									InsertCMD.Parameters.AddWithValue("@LastSyncDateTime",$"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
								Else
									InsertCMD.Parameters.AddWithValue("@ModifiedDateTime",$"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
									InsertCMD.Parameters.AddWithValue("@LastSyncDateTime",$"{RepairerModel.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
								End If
								Await InsertCMD.ExecuteNonQueryAsync 
							Catch Ex as Exception
								retVal.Success = False
								retVal.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
								retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCMD)
								return retVal
							End Try
						end if
					Next
				Catch Ex as Exception
					' Catches failures outside the per-command handlers and records the connection
					' string, since no single command is to blame.
					retVal.Success = False
					retVal.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
					retVal.ErrorContext.AdditionalInformation = "Connection String : " & dbConn.Connection.ConnectionString
					return retVal
				End Try
				' Reached only when every row succeeded, so the batch is committed all together or
				' not at all.
				dtTrans.Commit
			End Using
		End Using
		return retVal
	End Function

	''' <summary>
	''' RecordInSync True removes the row outright. False keeps it and sets RecordDeleted to 1,
	''' which hides it from every lookup in this class.
	''' </summary>
	Public Async Function DeleteRepairerToSyncAsync(RecordInSync as Boolean,RepairerID As guid) as Task(Of ServerReplyContext)
		Dim retVal as New ServerReplyContext
		Dim strTableName as String = "tblRepairer"
		if UseMasterDatabase = True then strTableName &= "Master"
		Using dbConn as New DatabaseConnection
			Using dtTrans as SqliteTransaction = dbConn.Connection.BeginTransaction(True)
				if RecordInSync = True Then
					Using DeleteCMD as New SqliteCommand("Delete from " & strTableName & " where [RepairerID] = @RepairerID", dbConn.Connection, dtTrans)
						DeleteCMD.CommandType = CommandType.Text
						Try
							' The ID is matched as the same text form the sync upsert stores.
							DeleteCMD.Parameters.AddWithValue("@RepairerID",RepairerID.ToString)
							Await DeleteCMD.ExecuteNonQueryAsync 
						Catch Ex as Exception
							retVal.Success = False
							retVal.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
							retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCMD)
						End Try
					End Using
				else
					Using UpdateCMD as New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [RepairerID] = @RepairerID", dbConn.Connection, dtTrans)
						UpdateCMD.CommandType = CommandType.Text
						Try
							UpdateCMD.Parameters.AddWithValue("@RepairerID",RepairerID.ToString)
							Await UpdateCMD.ExecuteNonQueryAsync 
						Catch Ex as Exception
							retVal.Success = False
							retVal.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
							retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCMD)
						End Try
					End Using
				end if
				dtTrans.Commit
			End Using
		end using
		Return retVal
	End Function

	
	''' <summary>
	''' Builds a quoted, comma-separated list of Guid strings for an IN clause. For example, two IDs
	''' give 'id1','id2'. Guid text holds only hex digits and hyphens, so each value needs no
	''' further escaping inside its quotes.
	''' </summary>
	Public Async Function DeleteRepairerListToSyncAsync(RecordInSync as Boolean,syncRepairerIDGuids as List(Of Guid)) as Task(Of ServerReplyContext)
		Dim retVal as New ServerReplyContext
		Dim strTableName as String = "tblRepairer"
		if UseMasterDatabase = True then strTableName &= "Master"
		Dim InList as String = ""
		For each code in syncRepairerIDGuids
			if InList <> "" then InList &= ","
			InList &= "'" & code.ToString & "'"
		Next
		Using dbConn as New DatabaseConnection
			Using dtTrans as SqliteTransaction = dbConn.Connection.BeginTransaction(True)
				' As with the single-row version, True removes the rows and False soft-deletes
				' them with RecordDeleted set to 1.
				if RecordInSync = True Then
					Using DeleteCMD as New SqliteCommand("Delete from " & strTableName & " where [RepairerID] In (" & InList & ")", dbConn.Connection, dtTrans)
						DeleteCMD.CommandType = CommandType.Text
						Try
							Await DeleteCMD.ExecuteNonQueryAsync 
						Catch Ex as Exception
							retVal.Success = False
							retVal.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
							retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCMD)
						End Try
					End Using
				else
					Using UpdateCMD as New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [RepairerID] In (" & InList & ")", dbConn.Connection, dtTrans)
						UpdateCMD.CommandType = CommandType.Text
						Try
							Await UpdateCMD.ExecuteNonQueryAsync 
						Catch Ex as Exception
							retVal.Success = False
							retVal.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
							retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCMD)
						End Try
					End Using
				end if
				dtTrans.Commit
			End Using
		end using
		Return retVal
	End Function

#End Region
	
#Region "Lookup"
	
	''' <summary>
	''' Predicate is raw SQL and is put in parentheses before the deleted-row filter is added, so an
	''' OR inside it cannot bring back deleted rows. Rows are sorted by the inherited lookup order,
	''' or by Archive ascending when that order is empty.
	''' </summary>
	Public Async Function RepairerLookupAsync(Optional Predicate as String = "") as Task(Of ServerLKModelListReplyContext(Of LKRepairerModel))
		Dim retVal as new ServerLKModelListReplyContext(Of LKRepairerModel)
		Dim lst as New List(Of LKRepairerModel)
		Dim strTableName as String = "tblRepairer"
		if UseMasterDatabase = True then strTableName &= "Master"
		Dim strOrderBy as String = GetLookupListSortOrder()
		if strOrderBy = "" then strOrderBy = "order by " & strTableName & ".Archive"
		Dim SQL as String = LookupSQL()
		if Predicate = "" then
			' For example, with no predicate on the normal table, this appends: where
			' tblRepairer.RecordDeleted = 0 order by tblRepairer.Archive.
			SQL &= " where " & strTableName & ".RecordDeleted = 0 " & strOrderBy
		Else
			SQL &= " where (" & Predicate & ") and " & strTableName & ".RecordDeleted = 0 " & strOrderBy
		End If
		Using dbConn as new DatabaseConnection
			Using Cmd as New SqliteCommand(SQL, dbConn.Connection)
				Try
					Cmd.CommandType = Commandtype.Text
					' The reader runs without a transaction, so it sees whatever the sync methods
					' last committed.
					Using sdr as SqliteDataReader = Await Cmd.ExecuteReaderAsync 
						Do while sdr.Read
							' Each row is mapped by ReadLookup. A value that fails to convert,
							' such as an ID that is not valid Guid text, drops to the catch and no
							' list is returned.
							lst.Add(ReadLookup(sdr))
						Loop
					End Using
					' The list is assigned only after every row has been read, so a failed reply
					' never carries a partial list.
					retVal.ModelList = lst
				Catch Ex as Exception
					retVal.Success = False
					retVal.ErrorContext = ProxyHelper.GetErrorContext(Ex, System.Reflection.MethodInfo.GetCurrentMethod().ToString)
					retVal.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
				End Try
			End Using
		End Using
		Return retVal
	End Function

	
	''' <summary>
	''' Returns the first matching row, or Nothing in Model when no row has that ID, with Success
	''' still True.
	''' </summary>
	Public Async Function RepairerLookupItemAsync(RepairerID As Guid) As Task(Of ServerLKModelReplyContext(Of LKRepairerModel))
		Dim retVal as new ServerLKModelReplyContext(Of LKRepairerModel)
        Dim PrimaryTableName as String = If(UseMasterDatabase=True,"tblRepairerMaster","tblRepairer")
		' The Guid's default text form is compared with the stored text ID, qualified by table
		' name because the join also has an Archive column.
		Dim lkResult as ServerLKModelListReplyContext(Of LKRepairerModel) = Await RepairerLookupAsync($"{PrimaryTableName}.RepairerID = '{RepairerID}'")
		if lkResult.Success = True then
			retVal.Model = lkResult.ModelList.FirstOrDefault
		else
			' Copies the list call's error context so callers see the same failure details.
			retVal.SetError(lkResult.ErrorContext, "")
		end if

		Return retVal
	End Function
	Public Async Function RepairerLookupByRepairerIDAsync(RepairerID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRepairerModel))
        Dim PrimaryTableName as String = If(UseMasterDatabase=True,"tblRepairerMaster","tblRepairer")
		Return Await RepairerLookupAsync($"{PrimaryTableName}.RepairerID = '{RepairerID}'")
	End Function
	''' <summary>
	''' ContactID is not qualified, so it resolves to the joined contact table's column. The name is
	''' quote-escaped by SQLText before it is embedded.
	''' </summary>
	Public Async Function RepairerLookupByContactNameContactIDAsync(ByVal ContactName As String,ByVal ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRepairerModel))
        Dim PrimaryTableName as String = If(UseMasterDatabase=True,"tblRepairerMaster","tblRepairer")
		Return Await RepairerLookupAsync($"ContactName = '{SQLText(ContactName)}' And ContactID = '{ContactID}'")
	End Function

	''' <summary>
	''' Matches on exact equality, so the last name must match the stored text exactly, up to
	''' SQLite's default comparison rules.
	''' </summary>
	Public Async Function RepairerLookupByLastNameContactIDAsync(ByVal LastName As String,ByVal ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRepairerModel))
        Dim PrimaryTableName as String = If(UseMasterDatabase=True,"tblRepairerMaster","tblRepairer")
		Return Await RepairerLookupAsync($"LastName = '{SQLText(LastName)}' And ContactID = '{ContactID}'")
	End Function

	Public Async Function RepairerLookupByPostCodeAsync(ByVal PostCode As String) As Task(Of ServerLKModelListReplyContext(Of LKRepairerModel))
        Dim PrimaryTableName as String = If(UseMasterDatabase=True,"tblRepairerMaster","tblRepairer")
		Return Await RepairerLookupAsync($"PostCode = '{SQLText(PostCode)}'")
	End Function

	''' <summary>
	''' Guid text needs no escaping, so the ID is embedded directly between quotes.
	''' </summary>
	Public Async Function RepairerLookupByZendevioContactIDAsync(ByVal ZendevioContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKRepairerModel))
        Dim PrimaryTableName as String = If(UseMasterDatabase=True,"tblRepairerMaster","tblRepairer")
		Return Await RepairerLookupAsync($"ZendevioContactID = '{ZendevioContactID}'")
	End Function

	''' <summary>
	''' The town is quote-escaped through SQLText. A Nothing argument becomes an empty string and so
	''' matches only rows with an empty town.
	''' </summary>
	Public Async Function RepairerLookupByTownAsync(ByVal Town As String) As Task(Of ServerLKModelListReplyContext(Of LKRepairerModel))
        Dim PrimaryTableName as String = If(UseMasterDatabase=True,"tblRepairerMaster","tblRepairer")
		Return Await RepairerLookupAsync($"Town = '{SQLText(Town)}'")
	End Function


	
	''' <summary>
	''' Exact match on the email text after quote escaping; no wildcard matching is applied.
	''' </summary>
	Public Async Function RepairerLookupByEmailAsync(ByVal Email As String) As Task(Of ServerLKModelListReplyContext(Of LKRepairerModel))
        Dim PrimaryTableName as String = If(UseMasterDatabase=True,"tblRepairerMaster","tblRepairer")
		Return Await RepairerLookupAsync($"Email = '{SQLText(Email)}'")
	End Function

	
	Public Async Function RepairerLookupByWorkEmailAsync(ByVal WorkEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKRepairerModel))
        Dim PrimaryTableName as String = If(UseMasterDatabase=True,"tblRepairerMaster","tblRepairer")
		Return Await RepairerLookupAsync($"WorkEmail = '{SQLText(WorkEmail)}'")
	End Function

	
	''' <summary>
	''' All six conditions are joined with And, so a row matches only when every field equals the
	''' value given. Text arguments that are Nothing are compared as empty strings.
	''' </summary>
	Public Async Function RepairerLookupByIndividualContactNameFirstNameLastNameEmailFinanceEmailAsync(ByVal Individual As Boolean,ByVal ContactName As String,ByVal FirstName As String,ByVal LastName As String,ByVal Email As String,ByVal FinanceEmail As String) As Task(Of ServerLKModelListReplyContext(Of LKRepairerModel))
        Dim PrimaryTableName as String = If(UseMasterDatabase=True,"tblRepairerMaster","tblRepairer")
		' Individual is stored as 0 or 1, so it is compared as a number.
		Return Await RepairerLookupAsync($"Individual = {If(Individual, 1, 0)} And ContactName = '{SQLText(ContactName)}' And FirstName = '{SQLText(FirstName)}' And LastName = '{SQLText(LastName)}' And Email = '{SQLText(Email)}' And FinanceEmail = '{SQLText(FinanceEmail)}'")
	End Function

#End Region
End Class
