Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text
Imports System.Reflection
Imports Microsoft.Data.Sqlite

Public Class DisabilityProxy
	Inherits TortenixBaseProxy

#Region "Constructors"
	''' <summary>
	''' New disability object proxy instance
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' New disability object proxy instance using the specified API key
	''' </summary>
	''' <param name="APIKey">Current logged in user API key</param>
	Public Sub New(ByVal APIKey As String)
		Me.New()
		Me.APIKey = APIKey
	End Sub

#End Region

#Region "Public functions"

	''' <summary>
	''' Validate that the local database has disability table created in the database. If the table is not found this function 
	''' will create/modify the table.
	''' </summary>
	''' <returns>ServerObjectReplyContext(Of Boolean) object</returns>
	''' <remarks>
	''' The ReplyObject is FALSE when the table has been created or modified.
	''' </remarks>
	Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		Dim oReturn As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

		'validate if this table has been validated before
		Dim sTable As String = "tblDisability"
		If UseMasterDatabase = True Then sTable &= "Master"

		If LocalDatabase.ValidatedObjectList.Contains(sTable) = False Then
			Dim iCurrentVersionNo As Integer = 1
			'Does the table exists locally?
			Dim oTableExist As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(sTable)

			If oTableExist.Success = False Then
				oReturn = oTableExist.AsServerObjectReplyContext(Of Boolean)(False)
				Return oReturn
			End If

			Dim oTableCheck As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(sTable)

			If oTableCheck.Success = False Then Return oTableCheck

			If oTableExist.ReplyObject <> iCurrentVersionNo OrElse oTableCheck.ReplyObject = False Then
				'create or modify table
				Dim oSQL As StringBuilder
				'drop if the existing table is outdated
				If oTableCheck.ReplyObject = True Then
					Dim oDrop As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & sTable & "")
					If oDrop.Success = False Then
						oReturn.Success = False
						oReturn.ErrorContext = oDrop.ErrorContext
						Return oReturn
					End If
				End If
				'create table
				oSQL = New StringBuilder
				oSQL.AppendLine("CREATE TABLE " & sTable & "(")
				oSQL.AppendLine("  [Disability] [text]  Not NULL Primary Key, ")
				oSQL.AppendLine("  [DisabilityDsc] [nvarchar]  Not NULL, ")
				oSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
				oSQL.AppendLine("  [RequiresAdditionalNotes] [bit]  Not NULL, ")
				oSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
				oSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
				oSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
				Dim oCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(oSQL.ToString)
				If oCreate.Success = False Then
					oReturn.Success = False
					oReturn.ErrorContext = oCreate.ErrorContext
					Return oReturn
				End If
				'update table versioning - use the settings table
				If oTableExist.ReplyObject = -1 Then
					oCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values (@TableName,@VersionNo)", New SqliteParameter("@TableName", sTable), New SqliteParameter("@VersionNo", iCurrentVersionNo))
					If oCreate.Success = False Then
						oReturn.Success = False
						oReturn.ErrorContext = oCreate.ErrorContext
						Return oReturn
					End If
				Else
					oCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=@VersionNo where TableName = @TableName", New SqliteParameter("@TableName", sTable), New SqliteParameter("@VersionNo", iCurrentVersionNo))
					If oCreate.Success = False Then
						oReturn.Success = False
						oReturn.ErrorContext = oCreate.ErrorContext
						Return oReturn
					End If
				End If
				oReturn.ReplyObject = False
			End If
			'we only validate once
			LocalDatabase.ValidatedObjectList.Add(sTable & "")
		End If

		Return oReturn
	End Function

	''' <summary>
	''' Reads a Disability object from the sqlLiteDataReader
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKDisabilityModel
		Dim oModel As New LKDisabilityModel

		oModel.Disability = System.Guid.Parse(CType(sdr("Disability"), String))
		oModel.DisabilityDsc = CType(sdr("DisabilityDsc"), String)
		oModel.Archive = CType(sdr("Archive"), Boolean)
		oModel.RequiresAdditionalNotes = CType(sdr("RequiresAdditionalNotes"), Boolean)

		Return oModel
	End Function
	Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
		Dim sTable As String = "tblDisability"
		If UseMasterDatabase = True Then sTable &= "Master"
		Return "Select * from " & sTable & ""
	End Function

#Region "Disability Proxy functions"
	
	''' <summary>
	''' Get the list of disability from the server application
	''' </summary>
	''' <param name="IncludeArchive">Boolean value if archive records to be included</param>
	''' <param name="Offset">The starting page offset</param>
	''' <param name="Take">The total number of disability to retrieve from the offset</param>
	''' <param name="UseMaster">Only used in VFP API BusinessSolution</param>
	''' <returns>ServerModelListReplyContext(Of DisabilityModel)</returns>
	''' <remarks>Calls the Server REST API</remarks>
	Public Async Function GetDisabilityListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of DisabilityModel))
		Return Await Me.GetListAsync(Of DisabilityModel)("Disability/GetDisabilityListAsync" _
			, String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take) _
			, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Get Disability by its ID from the remote server
	''' </summary>
	''' <param name="Disability">The ID of the Disability</param>
	''' <param name="UseMaster">Important for VFP Root API</param>
	''' <returns>ServerModelReplyContext(Of DisabilityModel)</returns>
	''' <remarks>Calls the Server REST API</remarks>
	Public Async Function GetDisabilityAsync(ByVal Disability As System.Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of DisabilityModel))
		Return Await Me.GetAsync(Of DisabilityModel)("Disability" _
			, String.Format("Disability={0}", Disability) _
			, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Update a disability object on the server, this function will connect to the API Update function
	''' </summary>
	''' <param name="DisabilityModel">the instance of DisabilityModel to be updated on the server</param>
	''' <param name="UseMaster">Only used in VFP API BusinessSolution</param>
	''' <returns>ServerReplyContext</returns>
	''' <remarks>Calls the Server REST API</remarks>
	Public Async Function UpdateDisabilityAsync(ByVal DisabilityModel As DisabilityModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		'returns control values we expect from the API
		Dim oReturnValue As ServerReplyContext = Await Me.UpdateAsync(Of DisabilityModel)("Disability" _
			, DisabilityModel _
			, UseMaster).ConfigureAwait(False)
		'API update was successful
		If oReturnValue.Success = True Then
			'reset the new record and modified flag in the business object
			DisabilityModel.AcceptAllChanges()
		End If
		Return oReturnValue
	End Function

#End Region

#Region "Disability proxy SYNC functions"

	''' <summary>
	''' Get all disability in the table for synching
	''' </summary>
	''' <param name="LastSyncDateTime">Date of the last sync </param>
	''' <param name="Offset">Server NOT local</param>
	''' <param name="Take">Number of item to take </param>
	''' <returns>ServerLKModelListReplyContext(Of syncDisabilityModel)</returns>
	Public Async Function GetDisabilityToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncDisabilityModel))
		'check if the table is available locally
		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		If oTable.Success = True Then
			'Direct API call
			Return Await Me.GetToSyncAsync(Of syncDisabilityModel)("Disability", oTable.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
		Else
			Dim oReturn As New ServerLKModelListReplyContext(Of syncDisabilityModel)
			oReturn.SetError(oTable.ErrorContext, "")
			Return oReturn
		End If

	End Function

	''' <summary>
	''' Update a record in table that support synching
	''' </summary>
	''' <param name="RecordInSync">Used if the record to be updated is in sync with cloud</param>
	''' <param name="UseMasterDatabase">N/a</param>
	''' <returns>ServerReplyContext</returns>
	''' <remarks>Wraps to the function UpdateDisabilityListToSyncAsync with List(Of syncDisabilityModel) as parameter</remarks>
	Public Async Function UpdateDisabilityToSyncAsync(ByVal RecordInSync As Boolean _
										  , ByVal syncDisabilityModel As syncDisabilityModel _
										  , Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		Return Await UpdateDisabilityListToSyncAsync(RecordInSync, New List(Of syncDisabilityModel) From {syncDisabilityModel}, UseMasterDatabase)
	End Function

	''' <summary>
	''' Update a list of records in table that support synching
	''' </summary>
	''' <param name="RecordInSync">Used if the record to be updated is in sync with cloud</param>
	''' <param name="UseMasterDatabase">N/a</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function UpdateDisabilityListToSyncAsync(ByVal RecordInSync As Boolean _
										  , ByVal syncDisabilityModels As List(Of syncDisabilityModel) _
										  , Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		If oTable.Success = True Then
			Dim sTable As String = "tblDisability"
			If UseMasterDatabase = True Then sTable &= "Master"
			'sqlite commands used for this function
			Dim oFindCmd As New SqliteCommand("Select [Disability] from " & sTable & " where Disability = @Disability", LocalDatabase.LocalDatabaseConnection)
			oFindCmd.CommandType = CommandType.Text
			Dim oEdit As New SqliteCommand("Update " & sTable &
										   " Set [Disability] = @Disability" &
											",[DisabilityDsc] = @DisabilityDsc" &
											",[Archive] = @Archive" &
											",[RequiresAdditionalNotes] = @RequiresAdditionalNotes" &
											",[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" &
										   " Where  [Disability]= @Disability", LocalDatabase.LocalDatabaseConnection)
			oEdit.CommandType = CommandType.Text
			Dim oNew As New SqliteCommand("Insert into " & sTable & "([Disability],[DisabilityDsc],[Archive],[RequiresAdditionalNotes]" &
											",[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted])" &
										" values (@Disability,@DisabilityDsc,@Archive,@RequiresAdditionalNotes,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
			oNew.CommandType = CommandType.Text

			Dim oReturn As New ServerReplyContext
			'Load the table
			Try
				'loop through the list to update locally
				For Each oModel As syncDisabilityModel In syncDisabilityModels
					Dim bNewRecord As Boolean = False
					'always a new record in local db for a new database
					If LocalDatabase.IsNewDatabase = True Then
						bNewRecord = False
					Else
						oFindCmd.Parameters.Clear()
						oFindCmd.Parameters.AddWithValue("@Disability", oModel.Disability.ToString)
						'check if the record is existing locally
						Using oFindSDR As SqliteDataReader = Await oFindCmd.ExecuteReaderAsync
							While oFindSDR.Read
								bNewRecord = True
							End While
						End Using
					End If
					'update record
					If bNewRecord = True Then
						oEdit.Parameters.Clear()
						oEdit.Parameters.AddWithValue("@Disability", oModel.Disability.ToString)
						oEdit.Parameters.AddWithValue("@DisabilityDsc", oModel.DisabilityDsc)
						oEdit.Parameters.AddWithValue("@Archive", oModel.Archive)
						oEdit.Parameters.AddWithValue("@RequiresAdditionalNotes", oModel.RequiresAdditionalNotes)
						'record is in sync
						If RecordInSync = True Then
							oEdit.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							oEdit.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
						Else
							oEdit.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
							oEdit.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", oModel.LastSyncDateTime))
						End If
						'execute update async
						Await oEdit.ExecuteNonQueryAsync()
					Else
						'insert new record
						oNew.Parameters.Clear()
						'record is in sync, so the parameters for ModifiedDateTime and LastSyncDateTime will be reversed
						oNew.Parameters.AddWithValue("@Disability", oModel.Disability.ToString)
						oNew.Parameters.AddWithValue("@DisabilityDsc", oModel.DisabilityDsc)
						oNew.Parameters.AddWithValue("@Archive", oModel.Archive)
						oNew.Parameters.AddWithValue("@RequiresAdditionalNotes", oModel.RequiresAdditionalNotes)
						If RecordInSync = True Then
							oNew.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							oNew.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
						Else
							oNew.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
							oNew.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", oModel.LastSyncDateTime))
						End If
						'execute content update async
						Await oNew.ExecuteNonQueryAsync()
					End If
				Next
			Catch ex As Exception
				oReturn.Success = False
				oReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
				oReturn.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
			Finally
				oFindCmd.Dispose()
				oEdit.Dispose()
				oNew.Dispose()
			End Try
			Return oReturn
		Else
			Return oTable.ToServerReplyContext
		End If
	End Function

	''' <summary>
	''' Delete a disability record
	''' </summary>
	''' <param name="RecordInSync">Is this record in sync with the server</param>
	''' <param name="Disability">the ID field of the record</param>
	''' <param name="UseMasterDatabase">N/a for this table</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function DeleteDisabilityToSyncAsync(ByVal RecordInSync As Boolean, ByVal Disability As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

		If oTable.Success = True Then
			Dim sTable As String = "tblDisability"
			If UseMasterDatabase = True Then sTable &= "Master"

			Dim oReturn As New ServerReplyContext

			'Direct delete if recordInSync
			If RecordInSync = True Then
				Using oDelCmd = New SqliteCommand("Delete from " & sTable & " where [Disability] = @Disability", LocalDatabase.LocalDatabaseConnection)
					oDelCmd.CommandType = CommandType.Text
					Try
						oDelCmd.Parameters.AddWithValue("@Disability", Disability.ToString)
						Await oDelCmd.ExecuteNonQueryAsync
					Catch ex As Exception
						oReturn.Success = False
						oReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
						oReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oDelCmd)
					End Try
				End Using
			Else
				'do not delete the record, mark it as deleted
				Using oDelCmd = New SqliteCommand("Update " & sTable & " Set RecordDeleted = 1 where [Disability] = @Disability", LocalDatabase.LocalDatabaseConnection)
					oDelCmd.CommandType = CommandType.Text
					Try
						oDelCmd.Parameters.AddWithValue("@Disability", Disability.ToString)
						Await oDelCmd.ExecuteNonQueryAsync
					Catch ex As Exception
						oReturn.Success = False
						oReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
						oReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oDelCmd)
					End Try
				End Using
			End If

			Return oReturn
		Else
			Return oTable.ToServerReplyContext
		End If

	End Function
	''' <summary>
	''' Delete multiple records from the database
	''' </summary>
	''' <param name="RecordInSync">Referenced during the act when the record is not in sync with the server</param>
	''' <param name="syncDisabilityGuids">List of Disability to delete</param>
	''' <param name="UseMasterDatabase">N/a for this table</param>
	''' <returns>ServerReplyContext</returns>
	''' <remarks>Records not in sync are marked as deleted instead of being removed</remarks>
	Public Async Function DeleteDisabilityListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncDisabilityGuids As List(Of System.Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

		If oTable.Success = True Then
			Dim sTable As String = "tblDisability"
			If UseMasterDatabase = True Then sTable &= "Master"

			' One parameter per Guid for the IN clause, e.g. @Disability0,@Disability1.
			Dim oParameters As New List(Of SqliteParameter)
			For Each oModel As System.Guid In syncDisabilityGuids
				oParameters.Add(New SqliteParameter("@Disability" & oParameters.Count, oModel.ToString))
			Next
			Dim sDisabilityParameters As String = String.Join(",", oParameters.Select(Function(oParameter) oParameter.ParameterName))

			Dim oReturn As New ServerReplyContext

			'Direct delete if recordInSync
			If RecordInSync = True Then
				Using oDelCmd = New SqliteCommand("Delete from " & sTable & " where [Disability] In (" & sDisabilityParameters & ")", LocalDatabase.LocalDatabaseConnection)
					oDelCmd.CommandType = CommandType.Text
					oDelCmd.Parameters.AddRange(oParameters)
					Try
						Await oDelCmd.ExecuteNonQueryAsync
					Catch ex As Exception
						oReturn.Success = False
						oReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
						oReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oDelCmd)
					End Try
				End Using
			Else
				'do not delete the record, mark it as deleted
				Using oDelCmd = New SqliteCommand("Update " & sTable & " Set RecordDeleted = 1 where [Disability] In (" & sDisabilityParameters & ")", LocalDatabase.LocalDatabaseConnection)
					oDelCmd.CommandType = CommandType.Text
					oDelCmd.Parameters.AddRange(oParameters)
					Try
						Await oDelCmd.ExecuteNonQueryAsync
					Catch ex As Exception
						oReturn.Success = False
						oReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
						oReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oDelCmd)
					End Try
				End Using
			End If

			Return oReturn
		Else
			Return oTable.ToServerReplyContext
		End If
	End Function
#End Region

	''' <summary>
	''' Get list of basic Disability information
	''' </summary>
	''' <param name="Predicate">Filter for the SQL</param>
	''' <param name="UseMasterDatabase">N/a for this table</param>
	Public Async Function DisabilityLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKDisabilityModel))
		Dim oReturn As New ServerLKModelListReplyContext(Of LKDisabilityModel)

		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		Dim sTable As String = "tblDisability"
		If UseMasterDatabase = True Then sTable &= "Master"

		If oTable.Success = True Then
			Dim sSQL As String = ""
			Dim sSortOrder As String = Me.GetLookupListSortOrder
			If sSortOrder = "" Then sSortOrder = "order by " & sTable & ".DisabilityDsc"
			sSQL = Me.LookupSQL(UseMasterDatabase)
			If Predicate = "" Then
				sSQL &= " where " & sTable & ".RecordDeleted = 0 " & sSortOrder
			Else
				sSQL &= " where (" & Predicate & ") and " & sTable & ".RecordDeleted = 0 " & sSortOrder
			End If

			Using oLookupCmd As New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
				oLookupCmd.CommandType = CommandType.Text

				Try
					Using oSQLReader As SqliteDataReader = Await oLookupCmd.ExecuteReaderAsync
						While oSQLReader.Read
							oReturn.ModelList.Add(ReadLookup(oSQLReader))
						End While
					End Using
				Catch ex As Exception
					oReturn.Success = False
					oReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
					oReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oLookupCmd)
				End Try
			End Using
		Else
			oReturn.Success = False
			oReturn.ErrorContext = oTable.ErrorContext
		End If
		Return oReturn
	End Function
	Public Async Function DisabilityLookupItemAsync(ByVal ID As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKDisabilityModel))
		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

		If oTable.Success = True Then
			Dim sTable As String = "tblDisability"
			If UseMasterDatabase = True Then sTable &= "Master"
			Dim oReturn As New ServerLKModelReplyContext(Of LKDisabilityModel)
			Using oLookupCmd As New SqliteCommand(Me.LookupSQL(UseMasterDatabase) & " where Disability = @Disability and " & sTable & ".RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
				oLookupCmd.CommandType = CommandType.Text
				oLookupCmd.Parameters.AddWithValue("@Disability", ID.ToString)
				Try
					Using oSQLReader As SqliteDataReader = Await oLookupCmd.ExecuteReaderAsync
						While oSQLReader.Read
							oReturn.Model = DisabilityProxy.ReadLookup(oSQLReader)
						End While
					End Using
				Catch ex As Exception
					oReturn.Success = False
					oReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
					oReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oLookupCmd)
				End Try
			End Using
			Return oReturn
		Else
			Return New ServerLKModelReplyContext(Of LKDisabilityModel) With {.Success = False, .ErrorContext = oTable.ErrorContext}
		End If
	End Function

#End Region

End Class
