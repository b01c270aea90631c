Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json

''' <summary>
''' Proxy for pay scale points: it keeps the local SQLite table tblPayScalePoint
''' (tblPayScalePointMaster when UseMasterDatabase is True) and calls the PayScalePoint server
''' endpoints. Every method derives the table name from UseMasterDatabase, so change it before
''' calling any of them.
''' </summary>
Public Class PayScalePointProxy

	Inherits TortenixBaseProxy

#Region "Constructors"
	''' <summary>
	''' Initialises an instance of this proxy class.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Initialises an instance of this proxy class with optional defaults configuration.
	''' </summary>
	''' <param name="APIKey">The API Key used to validate API calls.</param>
	''' <param name="UseMaster">Defines if the Master dataset is to be utilised. OPTIONAL DEFAULT = FALSE.</param>
	''' <param name="UseUnauthorisedAPIService">Defines if the Unauthorised CallAPI Service is to be utilised. OPTIONAL DEFAULT = TRUE.</param>
	Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		' In this overload UseUnauthorisedAPIService defaults to True, but in the UseMaster-only
		' overload it defaults to False. Callers that switch overloads change the service used.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Initialises an instance of this proxy class with optional defaults configuration.
	''' </summary>
	''' <param name="UseMaster">Defines if the Master dataset is to be utilised. OPTIONAL DEFAULT = FALSE.</param>
	''' <param name="UseUnauthorisedAPIService">Defines if the Unauthorised CallAPI Service is to be utilised. OPTIONAL DEFAULT = FALSE.</param>
	Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
	End Sub
#End Region

	''' <summary>
	''' Validates the Table structure for Table PayScalePoint.
	''' </summary>
	''' <returns>Returns a ServerObjectReplyContext where the Reply Object is False if the table structure was created or True if the table structure already existed.</returns>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		'If the result is successful, then the System Object will contain True if the table structure already existed or will contain False if the table structure has to be created.
		Dim Result As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim TableName As String = "tblPayScalePoint"
		If UseMasterDatabase = True Then TableName &= "Master"
		Using dbconn As New DatabaseConnection
			' Schema version of the local table. If it differs from the stored version, or the
			' table is missing, the table is dropped and recreated, and every cached row is lost
			' until the next sync. Raise this number whenever GetCreateSQLite changes.
			Dim VersionNo As Integer = 1
			'Check Table LocalObjectsVersions for PayScalePoint.
			Dim LocalVersionNoResult As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, dbconn.Connection)
			If LocalVersionNoResult.Success = False Then
				' If the version lookup fails, the method returns that error with ReplyObject
				' False and leaves the table untouched.
				Result = LocalVersionNoResult.AsServerObjectReplyContext(Of Boolean)(False)
				Return Result
			End If
			'Check the actual table for PayScalePoint.
			Dim TableExistsResult As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, dbconn.Connection)
			If TableExistsResult.Success = False Then
				Return TableExistsResult
			End If
			'Now check the version number, if required drop and recreate the table
			If LocalVersionNoResult.ReplyObject <> VersionNo OrElse TableExistsResult.ReplyObject = False Then
				'Drop if exists
				If TableExistsResult.ReplyObject = True Then
					' Dropping before creating avoids a clash with the old table, since the create
					' statements would otherwise run against an existing table.
					Dim dropResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", dbconn.Connection)
					If dropResult.Success = False Then
						Result.Success = False
						Result.ErrorContext = dropResult.ErrorContext
						Return Result
					End If
				End If
				'Create the table
				Dim strCreate As List(Of String) = PayScalePointModel.GetCreateSQLite(UseMasterDatabase)
				For Each strSql As String In strCreate
					Dim createResult As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(strSql, dbconn.Connection)
					If createResult.Success = False Then
						Result.Success = False
						Result.ErrorContext = createResult.ErrorContext
						Return Result
					End If
				Next
				' False here means the table was dropped or created in this call. True at the end
				' means the stored version matched and the table already existed.
				Result.ReplyObject = False
			End If
		End Using
		Return Result
	End Function

	''' <summary>
	''' Fills an LKPayScalePointModel with the current datarow of a SqliteDataReader.
	''' </summary>
	''' <param name="sdr">The SqliteDataReader with the data to be used.</param>
	''' <returns>Returns a Populated LKPayScalePointModel.</returns>
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKPayScalePointModel
		Dim m As New LKPayScalePointModel
		' Guid columns are stored as text, written with Guid.ToString in the sync methods.
		' Guid.Parse throws on a null or malformed value, and the lookup catches that as a
		' failure.
		m.PayScalePoint = Guid.Parse(sdr("PayScalePoint"))
		m.PayScale = Guid.Parse(sdr("PayScale"))
		m.EffectiveDate = sdr("EffectiveDate")
		m.PayScale01Amt = sdr("PayScale01Amt")
		m.PayScale02Amt = sdr("PayScale02Amt")
		m.PayScale03Amt = sdr("PayScale03Amt")
		m.PayScale04Amt = sdr("PayScale04Amt")
		m.PayScale05Amt = sdr("PayScale05Amt")
		m.PayScale06Amt = sdr("PayScale06Amt")
		m.PayScale07Amt = sdr("PayScale07Amt")
		m.PayScale08Amt = sdr("PayScale08Amt")
		m.PayScale09Amt = sdr("PayScale09Amt")
		m.PayScale10Amt = sdr("PayScale10Amt")
		m.PayScale11Amt = sdr("PayScale11Amt")
		m.PayScale12Amt = sdr("PayScale12Amt")
		m.TravelAllowance = sdr("TravelAllowance")
		Return m
	End Function

	''' <summary>
	''' Gets the SQL to lookup a model list from the Local SQLite Database.
	''' </summary>
	''' <returns>Returns a SQL String used to lookup from a Local SQLite Database.</returns>
	Public Function LookupSQL() As String
		Dim TableName As String = "tblPayScalePoint"
		If UseMasterDatabase = True Then TableName &= "Master"
		' No where clause here, because PayScalePointLookupAsync appends " where ..." and the
		' order by. Select * must return every column that ReadLookup reads by name.
		Return "Select * from " & TableName & ""
	End Function

	''' <summary>
	''' Writes the Xperios Server update to the Local SQLite Database for the specified PayScalePointModel.
	''' </summary>
	''' <param name="RecordInSync">Defines if the record is being update as in sync with the Xperios Server. If true the record will also be marked as synced.</param>
	''' <param name="PayScalePointModel">The PayScalePointModel to be updated.</param>
	''' <returns>Returns a ServerReplyContext with the Success status of the operation.</returns>
	Public Async Function UpdatePayScalePointToSyncAsync(RecordInSync As Boolean, PayScalePointModel As PayScalePointModel) As Task(Of ServerReplyContext)
		' A single model goes through the list path, so it gets the same transaction and the same
		' update-or-insert rule.
		Return Await UpdatePayScalePointListToSyncAsync(RecordInSync, New List(Of PayScalePointModel) From {PayScalePointModel})
	End Function

	''' <summary>
	''' Writes the Xperios Server update to the Local SQLite Database for the specified PayScalePointModel list.
	''' </summary>
	''' <param name="RecordInSync">Defines if the record is being update as in sync with the Xperios Server. If true the record will also be marked as synced.</param>
	''' <param name="PayScalePointModels">The PayScalePointModel list to be updated.</param>
	''' <returns>Returns a ServerReplyContext with the Success status of the operation.</returns>
	Public Async Function UpdatePayScalePointListToSyncAsync(RecordInSync As Boolean, PayScalePointModels As List(Of PayScalePointModel)) As Task(Of ServerReplyContext)

		Dim Result As New ServerReplyContext
		Dim TableName As String = "tblPayScalePoint"
		If UseMasterDatabase = True Then TableName &= "Master"

		Using dbconn As New DatabaseConnection
			' True asks Microsoft.Data.Sqlite for a deferred transaction: the database lock is
			' taken at the first read or write rather than at begin.
			Using SQLTrans As SqliteTransaction = dbconn.Connection.BeginTransaction(True)
				'Define the commands
				Dim sdrCheckExists As New SqliteCommand("Select [PayScalePoint] from " & TableName & " where PayScalePoint = @PayScalePoint", dbconn.Connection, SQLTrans)
				sdrCheckExists.CommandType = CommandType.Text
				Dim cmdUpdate As New SqliteCommand("Update " & TableName & " Set [PayScalePoint] = @PayScalePoint,[PayScale] = @PayScale,[EffectiveDate] = @EffectiveDate,[PayScale01Amt] = @PayScale01Amt,[PayScale02Amt] = @PayScale02Amt,[PayScale03Amt] = @PayScale03Amt,[PayScale04Amt] = @PayScale04Amt,[PayScale05Amt] = @PayScale05Amt,[PayScale06Amt] = @PayScale06Amt,[PayScale07Amt] = @PayScale07Amt,[PayScale08Amt] = @PayScale08Amt,[PayScale09Amt] = @PayScale09Amt,[PayScale10Amt] = @PayScale10Amt,[PayScale11Amt] = @PayScale11Amt,[PayScale12Amt] = @PayScale12Amt,[TravelAllowance] = @TravelAllowance,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [PayScalePoint]= @PayScalePoint", dbconn.Connection, SQLTrans)
				cmdUpdate.CommandType = CommandType.Text
				Dim cmdInsert As New SqliteCommand("Insert into " & TableName & "([PayScalePoint],[PayScale],[EffectiveDate],[PayScale01Amt],[PayScale02Amt],[PayScale03Amt],[PayScale04Amt],[PayScale05Amt],[PayScale06Amt],[PayScale07Amt],[PayScale08Amt],[PayScale09Amt],[PayScale10Amt],[PayScale11Amt],[PayScale12Amt],[TravelAllowance],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@PayScalePoint,@PayScale,@EffectiveDate,@PayScale01Amt,@PayScale02Amt,@PayScale03Amt,@PayScale04Amt,@PayScale05Amt,@PayScale06Amt,@PayScale07Amt,@PayScale08Amt,@PayScale09Amt,@PayScale10Amt,@PayScale11Amt,@PayScale12Amt,@TravelAllowance,@ModifiedDateTime,@LastSyncDateTime,0)", dbconn.Connection, SQLTrans)
				cmdInsert.CommandType = CommandType.Text

				Try
					' Update-or-insert keyed on PayScalePoint. A duplicate key later in the same
					' list finds the row inserted earlier and updates it, so the last occurrence
					' wins.
					For Each payScalePointModel As PayScalePointModel In PayScalePointModels
						Dim Exists As Boolean = False
						'Check if this PayScalePointModel exists
						sdrCheckExists.Parameters.Clear()
						sdrCheckExists.Parameters.AddWithValue("@PayScalePoint", payScalePointModel.PayScalePoint.ToString())
						Try
							Using sdr As SqliteDataReader = Await sdrCheckExists.ExecuteReaderAsync
								While sdr.Read
									Exists = True
								End While
							End Using
						Catch ex As Exception
							Result.Success = False
							Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sdrCheckExists)
							' Returning here leaves the Using blocks without reaching Commit.
							' Disposing the transaction then rolls back every row already written
							' in this call. The update failure below behaves the same way.
							Return Result
						End Try

						If Exists = True Then

							'Update existing PayScalePointModel
							cmdUpdate.Parameters.Clear()
							Try
								cmdUpdate.Parameters.AddWithValue("@PayScalePoint", payScalePointModel.PayScalePoint.ToString())
								cmdUpdate.Parameters.AddWithValue("@PayScale", payScalePointModel.PayScale.ToString())
								' Dates are stored as fixed-width local-time text, yyyy-MM-dd
								' HH:mm:ss.fff. Because the width is fixed, text order matches
								' time order, so any comparison against these columns must use the
								' same format.
								cmdUpdate.Parameters.AddWithValue("@EffectiveDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", payScalePointModel.EffectiveDate.ToLocalTime))
								cmdUpdate.Parameters.AddWithValue("@PayScale01Amt", payScalePointModel.PayScale01Amt)
								cmdUpdate.Parameters.AddWithValue("@PayScale02Amt", payScalePointModel.PayScale02Amt)
								cmdUpdate.Parameters.AddWithValue("@PayScale03Amt", payScalePointModel.PayScale03Amt)
								cmdUpdate.Parameters.AddWithValue("@PayScale04Amt", payScalePointModel.PayScale04Amt)
								cmdUpdate.Parameters.AddWithValue("@PayScale05Amt", payScalePointModel.PayScale05Amt)
								cmdUpdate.Parameters.AddWithValue("@PayScale06Amt", payScalePointModel.PayScale06Amt)
								cmdUpdate.Parameters.AddWithValue("@PayScale07Amt", payScalePointModel.PayScale07Amt)
								cmdUpdate.Parameters.AddWithValue("@PayScale08Amt", payScalePointModel.PayScale08Amt)
								cmdUpdate.Parameters.AddWithValue("@PayScale09Amt", payScalePointModel.PayScale09Amt)
								cmdUpdate.Parameters.AddWithValue("@PayScale10Amt", payScalePointModel.PayScale10Amt)
								cmdUpdate.Parameters.AddWithValue("@PayScale11Amt", payScalePointModel.PayScale11Amt)
								cmdUpdate.Parameters.AddWithValue("@PayScale12Amt", payScalePointModel.PayScale12Amt)
								cmdUpdate.Parameters.AddWithValue("@TravelAllowance", payScalePointModel.TravelAllowance)
								' When in sync, ModifiedDateTime is cleared to null and
								' LastSyncDateTime is stamped now. Otherwise ModifiedDateTime is
								' stamped now and the model's own LastSyncDateTime is kept, which
								' leaves the row marked as changed locally.
								If RecordInSync = True Then
									cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								Else
									cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", payScalePointModel.LastSyncDateTime))
								End If
								Await cmdUpdate.ExecuteNonQueryAsync
							Catch ex As Exception
								Result.Success = False
								Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
								Return Result
							End Try
						Else
							'Insert new PayScalePointModel
							Try
								cmdInsert.Parameters.Clear()
								cmdInsert.Parameters.AddWithValue("@PayScalePoint", payScalePointModel.PayScalePoint.ToString())
								cmdInsert.Parameters.AddWithValue("@PayScale", payScalePointModel.PayScale.ToString())
								cmdInsert.Parameters.AddWithValue("@EffectiveDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", payScalePointModel.EffectiveDate.ToLocalTime))
								cmdInsert.Parameters.AddWithValue("@PayScale01Amt", payScalePointModel.PayScale01Amt)
								cmdInsert.Parameters.AddWithValue("@PayScale02Amt", payScalePointModel.PayScale02Amt)
								cmdInsert.Parameters.AddWithValue("@PayScale03Amt", payScalePointModel.PayScale03Amt)
								cmdInsert.Parameters.AddWithValue("@PayScale04Amt", payScalePointModel.PayScale04Amt)
								cmdInsert.Parameters.AddWithValue("@PayScale05Amt", payScalePointModel.PayScale05Amt)
								cmdInsert.Parameters.AddWithValue("@PayScale06Amt", payScalePointModel.PayScale06Amt)
								cmdInsert.Parameters.AddWithValue("@PayScale07Amt", payScalePointModel.PayScale07Amt)
								cmdInsert.Parameters.AddWithValue("@PayScale08Amt", payScalePointModel.PayScale08Amt)
								cmdInsert.Parameters.AddWithValue("@PayScale09Amt", payScalePointModel.PayScale09Amt)
								cmdInsert.Parameters.AddWithValue("@PayScale10Amt", payScalePointModel.PayScale10Amt)
								cmdInsert.Parameters.AddWithValue("@PayScale11Amt", payScalePointModel.PayScale11Amt)
								cmdInsert.Parameters.AddWithValue("@PayScale12Amt", payScalePointModel.PayScale12Amt)
								cmdInsert.Parameters.AddWithValue("@TravelAllowance", payScalePointModel.TravelAllowance)
								If RecordInSync = True Then
									cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								Else
									cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", payScalePointModel.LastSyncDateTime))
								End If

								Await cmdInsert.ExecuteNonQueryAsync
							Catch ex As Exception
								Result.Success = False
								Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
								Return Result
							End Try
						End If
					Next
				Catch ex As Exception
					Result.Success = False
					Result.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					Result.ErrorContext.AdditionalInformation = "Connection String : " & dbconn.Connection.ConnectionString
					Return Result
				End Try

				SQLTrans.Commit()
			End Using
		End Using
		Return Result
	End Function

	''' <summary>
	''' Writes the Xperios Server delete to the Local SQLite Database for the specified PayScalePointModel.
	''' </summary>
	''' <param name="RecordInSync">Defines if the record is being update as in sync with the Xperios Server. If true the record will also be marked as synced.</param>
	''' <param name="PayScalePoint">The PayScalePoint to be deleted.</param>
	''' <returns>Returns a ServerReplyContext with the Success status of the operation.</returns>
	Public Async Function DeletePayScalePointToSyncAsync(RecordInSync As Boolean, PayScalePoint As Guid) As Task(Of ServerReplyContext)

		Dim Result As New ServerReplyContext
		Dim TableName As String = "tblPayScalePoint"
		If UseMasterDatabase = True Then TableName &= "Master"

		Using dbconn As New DatabaseConnection
			Using SQLTrans As SqliteTransaction = dbconn.Connection.BeginTransaction(True)
				' When in sync, the row is removed outright. Otherwise it is kept with
				' RecordDeleted = 1, and the lookup methods skip such rows because they filter on
				' RecordDeleted = 0.
				If RecordInSync = True Then
					Using cmdDelete As New SqliteCommand("Delete from " & TableName & " where [PayScalePoint] = @PayScalePoint", dbconn.Connection, SQLTrans)
						cmdDelete.CommandType = CommandType.Text

						Try
							'Execute the delete
							cmdDelete.Parameters.AddWithValue("@PayScalePoint", PayScalePoint.ToString)
							Await cmdDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							Result.Success = False
							Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
						End Try
					End Using
				Else
					Using cmdUpdate As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [PayScalePoint] = @PayScalePoint", dbconn.Connection, SQLTrans)
						cmdUpdate.CommandType = CommandType.Text

						Try
							'Execute the delete
							cmdUpdate.Parameters.AddWithValue("@PayScalePoint", PayScalePoint.ToString)
							Await cmdUpdate.ExecuteNonQueryAsync
						Catch ex As Exception
							Result.Success = False
							Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
						End Try
					End Using
				End If
				' Commit runs even when the command failed; in that case nothing was changed, so
				' the commit has no effect.
				SQLTrans.Commit()
			End Using
		End Using
		Return Result

	End Function

	''' <summary>
	''' Writes the Xperios Server delete to the Local SQLite Database for the specified PayScalePointModel list.
	''' </summary>
	''' <param name="RecordInSync">Defines if the record is being update as in sync with the Xperios Server. If true the record will also be marked as synced.</param>
	''' <param name="syncPayScalePointGuids">The PayScalePoint list to be deleted.</param>
	''' <returns>Returns a ServerReplyContext with the Success status of the operation.</returns>
	Public Async Function DeletePayScalePointListToSyncAsync(RecordInSync As Boolean, syncPayScalePointGuids As List(Of Guid)) As Task(Of ServerReplyContext)

		Dim Result As New ServerReplyContext
		Dim TableName As String = "tblPayScalePoint"
		If UseMasterDatabase = True Then TableName &= "Master"

		' Builds a quoted list for the In clause, e.g. two Guids give 'a','b' in Guid.ToString
		' form, which must match the text written by the sync methods. An empty list yields In (),
		' which SQLite accepts and which matches no rows.
		Dim DeleteString As String = ""
		For Each PayScalePoint As Guid In syncPayScalePointGuids
			If DeleteString <> "" Then DeleteString &= ","
			DeleteString &= "'" & PayScalePoint.ToString & "'"
		Next


		Using dbconn As New DatabaseConnection
			Using SQLTrans As SqliteTransaction = dbconn.Connection.BeginTransaction(True)
				If RecordInSync = True Then
					Using cmdDelete As New SqliteCommand("Delete from " & TableName & " where [PayScalePoint] In (" & DeleteString & ")", dbconn.Connection, SQLTrans)
						cmdDelete.CommandType = CommandType.Text

						Try
							'Execute the delete
							Await cmdDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							Result.Success = False
							Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
						End Try
					End Using
				Else
					Using cmdUpdate As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [PayScalePoint] In (" & DeleteString & ")", dbconn.Connection, SQLTrans)
						cmdUpdate.CommandType = CommandType.Text

						Try
							'Execute the delete
							Await cmdUpdate.ExecuteNonQueryAsync
						Catch ex As Exception
							Result.Success = False
							Result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
						End Try
					End Using
				End If
				SQLTrans.Commit()
			End Using
		End Using
		Return Result
	End Function

	''' <summary>
	''' Loads a LKPayScalePointModelList from the Local Database for the specified Predicate.
	''' </summary>
	''' <param name="Predicate">The Predicate to be used when querying the table. Do not supply the "Where".</param>
	''' <returns>Returns a ServerLKModelListReplyContext with a LKPayScalePointModel List.</returns>
	Public Async Function PayScalePointLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKPayScalePointModel))
		Dim Result As New ServerLKModelListReplyContext(Of LKPayScalePointModel)
		Dim LookupModelList As New List(Of LKPayScalePointModel)
		Dim TableName As String = "tblPayScalePoint"
		If UseMasterDatabase = True Then TableName &= "Master"
		Dim sql As String = ""
		' Any sort order supplied by the base class must include the "order by" keywords itself.
		' It replaces the default ordering by PayScale.
		Dim OrderBy As String = GetLookupListSortOrder()
		If OrderBy = "" Then OrderBy = "order by " & TableName & ".PayScale"
		sql = LookupSQL()
		' The predicate is wrapped in parentheses so that an Or inside it cannot escape the
		' RecordDeleted = 0 test.
		If Predicate = "" Then
			sql &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
		Else
			sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
		End If

		Using dbconn As New DatabaseConnection
			Using sdrLookup As SqliteCommand = New SqliteCommand(sql, dbconn.Connection)
				Try
					sdrLookup.CommandType = CommandType.Text
					Using sdr As SqliteDataReader = Await sdrLookup.ExecuteReaderAsync
						While sdr.Read
							LookupModelList.Add(ReadLookup(sdr))
						End While
					End Using
					' ModelList is assigned only after every row has been read. A failure partway
					' through leaves it unset rather than partly filled.
					Result.ModelList = LookupModelList
				Catch ex As Exception
					Result.Success = False
					Result.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					Result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sdrLookup)
				End Try
			End Using
		End Using
		Return Result
	End Function

	''' <summary>
	''' Loads a LKPayScalePointModel for the specified Predicate.
	''' </summary>
	''' <param name="PayScalePoint">The PayScalePoint to be lookup up.</param>
	''' <returns>Returns a LKPayScalePointModel.</returns>
	Public Async Function PayScalePointLookupItemAsync(PayScalePoint As Guid) As Task(Of ServerLKModelReplyContext(Of LKPayScalePointModel))
		Dim Result As New ServerLKModelReplyContext(Of LKPayScalePointModel)
		Dim TableName As String = If(UseMasterDatabase = True, "tblPayScalePointMaster", "tblPayScalePoint")
		' The column is qualified with the table name to match the form used by the lookup's own
		' filter. FirstOrDefault returns Nothing when the row is missing or soft-deleted, and
		' Success stays as the lookup set it.
		Dim lookupResult = Await PayScalePointLookupAsync(String.Format(TableName & ".PayScalePoint = '{0}'", PayScalePoint))
		If lookupResult.Success = True Then
			Result.Model = lookupResult.ModelList.FirstOrDefault()
		Else
			Result.SetError(lookupResult.ErrorContext, "")
		End If
		Return Result
	End Function

	''' <summary>
	''' Loads a LKPayScalePointModel for the specified PayScale.
	''' </summary>
	''' <param name="PayScale">The PayScale to be lookup up.</param>
	''' <returns>Returns a LKPayScalePointModel.</returns>
	Public Async Function PayScalePointLookupByPayScaleAsync(PayScale As Guid) As Task(Of ServerLKModelListReplyContext(Of LKPayScalePointModel))
		Dim TableName As String = If(UseMasterDatabase = True, "tblPayScalePointMaster", "tblPayScalePoint")
		' Same filter pattern as PayScalePointLookupItemAsync, but every matching row is returned,
		' ordered as in PayScalePointLookupAsync.
		Return Await PayScalePointLookupAsync($"{TableName}.PayScale = '{PayScale}'")
	End Function

	''' <summary>
	''' Loads a list of PayScalePointModels.
	''' </summary>
	''' <param name="IncludeArchive">Defines if Archived PayScalePointModels should be included in the load. Optional: Default value is False.</param>
	''' <param name="Offset">The offset to start the next load set from. Optional: Default value is 0.</param>
	''' <param name="Take">The Take declares how many records should be returned (if they can be).</param>
	''' <returns>A PayScalePointModel list.</returns>
	Public Async Function GetPayScalePointModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of PayScalePointModel))
		' Sent as a query string. The default Take of 10000 caps one call, so larger sets need
		' repeated calls with Offset advanced by Take.
		Dim Predicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
		Return Await GetModelListAsync(Of PayScalePointModel)("PayScalePoint/GetPayScalePointModelList", Predicate).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Loads a specified PayScalePointModel.
	''' </summary>
	''' <param name="PayScalePoint">The PayScalePoint to load.</param>
	''' <returns>Returns the requested PayScalePointModel.</returns>
	Public Async Function GetPayScalePointModelAsync(PayScalePoint As Guid) As Task(Of ServerModelReplyContext(Of PayScalePointModel))
		Dim Predicate As String = $"PayScalePoint={PayScalePoint}"
		Return Await GetModelAsync(Of PayScalePointModel)("PayScalePoint", Predicate).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Loads a list of PayScalePointModels.
	''' </summary>
	''' <param name="PayScale">The PayScale to load.</param>
	''' <returns>Returns the requested PayScalePointModel list.</returns>
	Public Async Function GetPayScalePointModelListByPayScaleAsync(PayScale As Guid) As Task(Of ServerModelListReplyContext(Of PayScalePointModel))
		Dim Predicate As String = $"PayScale={PayScale}"
		Return Await GetModelListAsync(Of PayScalePointModel)("PayScalePoint/GetPayScalePointModelListByPayScale", Predicate).ConfigureAwait(False)
	End Function

	''' <summary>
	''' UPDATES the passed PayScalePointModel.
	''' </summary>
	''' <param name="PayScalePointModel">The PayScalePointModel to be UPDATED. <para>The Model must comply to the State Validation rules.</para> <para>The Model State must be [NEW] or [MODIFIED] to be inserted or updated or the call will fail.</para></param>
	''' <returns>Returns a populated ServerObjectReplyContext.</returns>
	''' <remarks>This call will automatically set the LastSyncDatetime value. This value cannot be set via the PayScalePointModel. <para>This call will also accept any changes to the PayScalePointModel. This means the State will be configured to READY.</para></remarks>
	Public Async Function UpdatePayScalePointModelAsync(PayScalePointModel As PayScalePointModel) As Task(Of ServerReplyContext)
		' AcceptAllChanges runs only on success, so a failed save leaves the model's state as it
		' was and the model can be sent again.
		Dim Result As ServerReplyContext = Await UpdateModelAsync(Of PayScalePointModel)("PayScalePoint", PayScalePointModel).ConfigureAwait(False)
		If Result.Success = True Then
			PayScalePointModel.AcceptAllChanges()
		End If
		Return Result
	End Function

	''' <summary>
	''' UPDATES the provided List of PayScalePointModels.
	''' </summary>
	''' <param name="PayScalePointModels">A List of PayScalePointModels to be UPDATED. <para>Each Model in the list must comply to the State Validation rules.</para> <para>The Model State must be [NEW] or [MODIFIED] to be inserted or updated or the call will fail.</para></param>
	''' <returns>Returns a populated ServerObjectReplyContext.</returns>
	''' <remarks>This call will automatically set the LastSyncDatetime value. This value cannot be set via the PayScalePointModel. <para>This call will also accept any changes to the PayScalePointModel. This means the State will be configured to READY.</para></remarks>
	Public Async Function UpdatePayScalePointModelListAsync(PayScalePointModels As List(Of PayScalePointModel)) As Task(Of ServerReplyContext)
		' An empty list returns a new ServerReplyContext without calling the server.
		If PayScalePointModels.Count > 0 Then
			' Only added, modified or deleted models are sent, and only those have their changes
			' accepted. A non-empty list with no changed models still makes a server call with an
			' empty list.
			Dim SyncPayScalePointModels As List(Of PayScalePointModel) = (From m In PayScalePointModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim Result As ServerReplyContext = Await UpdateModelListAsync(Of PayScalePointModel)("PayScalePoint", SyncPayScalePointModels).ConfigureAwait(False)
			If Result.Success = True Then
				For Each PayScalePointModel As PayScalePointModel In SyncPayScalePointModels
					PayScalePointModel.AcceptAllChanges()
				Next
			End If
			Return Result
		End If
		Return New ServerReplyContext
	End Function

	''' <summary>
	''' Loads a PayScalePointModelListModel to Sync to the Local SQLite Database.
	''' </summary>
	''' <param name="LastSyncDateTime">The LastSyncDateTime that declares the time to retrieve updates from.</param>
	''' <param name="Offset">The offset to start the next load set from.</param>
	''' <param name="Take">The Take declares how many records should be returned (if they can be).</param>
	''' <param name="CustomerID">The CustomerID used to limit the data returned. Optional value - Default = EmptyGuid.</param>
	''' <param name="Owner">The Owner used to limit the data returned. Optional value - Default = EmptyGuid.</param>
	''' <returns>Returns a PayScalePointModelListModel populated with list of PayScalePointModels.</returns>
	Public Async Function GetPayScalePointToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of PayScalePointModel))
		Return Await GetToSyncAsync(Of PayScalePointModel)("PayScalePoint", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

End Class
