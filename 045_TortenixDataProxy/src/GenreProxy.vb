Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Text
Imports System.Reflection
Imports Microsoft.Data.Sqlite

Public Class GenreProxy
	Inherits TortenixBaseProxy

#Region "Constructors"
	''' <summary>
	''' New genre object proxy instance
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' New genre object proxy instance using the specified API key
	''' </summary>
	''' <param name="APIKey">Current logged in user API key</param>
	Public Sub New(ByVal APIKey As String)
		Me.New()
		Me.APIKey = APIKey
	End Sub

#End Region

#Region "Public functions"

	''' <summary>
	''' Validate that the local database has genre table created in the database. If the table is not found this function 
	''' will create/modify the table.
	''' </summary>
	''' <returns>ServerObjectReplyContext(Of Boolean) object</returns>
	''' <remarks>
	''' The ReplyObject is FALSE when the table has been created or modified.
	''' </remarks>
	Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		Dim oReturn As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

		'validate if this table has been validated before
		Dim sTable As String = "tblGenre"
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
				oSQL.AppendLine("  [Genre] [text]  Not NULL Primary Key, ")
				oSQL.AppendLine("  [GenreDsc] [nvarchar]  Not NULL, ")
				oSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
				oSQL.AppendLine("  [Position] [smallint]  Not NULL, ")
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
					oCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & sTable & "'," & iCurrentVersionNo.ToString & ")")
					If oCreate.Success = False Then
						oReturn.Success = False
						oReturn.ErrorContext = oCreate.ErrorContext
						Return oReturn
					End If
				Else
					oCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & iCurrentVersionNo.ToString & " where TableName = '" & sTable & "'")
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
	''' Reads a Genre object from the sqlLiteDataReader
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKGenreModel
		Dim oModel As New LKGenreModel

		oModel.Genre = System.Guid.Parse(CType(sdr("Genre"), String))
		oModel.GenreDsc = CType(sdr("GenreDsc"), String)
		oModel.Archive = CType(sdr("Archive"), Boolean)
		oModel.Position = CType(sdr("Position"), Integer)

		Return oModel
	End Function
	Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
		Dim sTable As String = "tblGenre"
		If UseMasterDatabase = True Then sTable &= "Master"
		Return "Select * from " & sTable & ""
	End Function

#Region "Genre Proxy functions"
	
	''' <summary>
	''' Get the list of genre from the server application
	''' </summary>
	''' <param name="IncludeArchive">Boolean value if archive records to be included</param>
	''' <param name="Offset">The starting page offset</param>
	''' <param name="Take">The total number of genre to retrieve from the offset</param>
	''' <param name="UseMaster">Only used in VFP API BusinessSolution</param>
	''' <returns>ServerModelListReplyContext(Of GenreModel)</returns>
	''' <remarks>Calls the Server REST API</remarks>
	Public Async Function GetGenreListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of GenreModel))
		Return Await Me.GetListAsync(Of GenreModel)("Genre/GetGenreListAsync" _
			, String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take) _
			, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Get Genre by its ID from the remote server
	''' </summary>
	''' <param name="Genre">The ID of the Genre</param>
	''' <param name="UseMaster">Important for VFP Root API</param>
	''' <returns>ServerModelReplyContext(Of GenreModel)</returns>
	''' <remarks>Calls the Server REST API</remarks>
	Public Async Function GetGenreAsync(ByVal Genre As System.Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of GenreModel))
		Return Await Me.GetAsync(Of GenreModel)("Genre" _
			, String.Format("Genre={0}", Genre) _
			, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Update a genre object on the server, this function will connect to the API Update function
	''' </summary>
	''' <param name="GenreModel">the instance of GenreModel to be updated on the server</param>
	''' <param name="UseMaster">Only used in VFP API BusinessSolution</param>
	''' <returns>ServerReplyContext</returns>
	''' <remarks>Calls the Server REST API</remarks>
	Public Async Function UpdateGenreAsync(ByVal GenreModel As GenreModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		'returns control values we expect from the API
		Dim oReturnValue As ServerReplyContext = Await Me.UpdateAsync(Of GenreModel)("Genre" _
			, GenreModel _
			, UseMaster).ConfigureAwait(False)
		'API update was successful
		If oReturnValue.Success = True Then
			'reset the new record and modified flag in the business object
			GenreModel.AcceptAllChanges()
		End If
		Return oReturnValue
	End Function

#End Region

#Region "Genre proxy SYNC functions"

	''' <summary>
	''' Get all genre in the table for synching
	''' </summary>
	''' <param name="LastSyncDateTime">Date of the last sync </param>
	''' <param name="Offset">Server NOT local</param>
	''' <param name="Take">Number of item to take </param>
	''' <returns>ServerLKModelListReplyContext(Of syncGenreModel)</returns>
	Public Async Function GetGenreToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncGenreModel))
		'check if the table is available locally
		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		If oTable.Success = True Then
			'Direct API call
			Return Await Me.GetToSyncAsync(Of syncGenreModel)("Genre", oTable.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
		Else
			Dim oReturn As New ServerLKModelListReplyContext(Of syncGenreModel)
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
	''' <remarks>Wraps to the function UpdateGenreListToSyncAsync with List(Of syncGenreModel) as parameter</remarks>
	Public Async Function UpdateGenreToSyncAsync(ByVal RecordInSync As Boolean _
										  , ByVal syncGenreModel As syncGenreModel _
										  , Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		Return Await UpdateGenreListToSyncAsync(RecordInSync, New List(Of syncGenreModel) From {syncGenreModel}, UseMasterDatabase)
	End Function

	''' <summary>
	''' Update a list of records in table that support synching
	''' </summary>
	''' <param name="RecordInSync">Used if the record to be updated is in sync with cloud</param>
	''' <param name="UseMasterDatabase">N/a</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function UpdateGenreListToSyncAsync(ByVal RecordInSync As Boolean _
										  , ByVal syncGenreModels As List(Of syncGenreModel) _
										  , Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		If oTable.Success = True Then
			Dim sTable As String = "tblGenre"
			If UseMasterDatabase = True Then sTable &= "Master"
			'sqlite commands used for this function
			Dim oFindCmd As New SqliteCommand("Select [Genre] from " & sTable & " where Genre = @Genre", LocalDatabase.LocalDatabaseConnection)
			oFindCmd.CommandType = CommandType.Text
			Dim oEdit As New SqliteCommand("Update " & sTable &
										   " Set [Genre] = @Genre" &
											",[GenreDsc] = @GenreDsc" &
											",[Archive] = @Archive" &
											",[Position] = @Position" &
											",[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime" &
										   " Where  [Genre]= @Genre", LocalDatabase.LocalDatabaseConnection)
			oEdit.CommandType = CommandType.Text
			Dim oNew As New SqliteCommand("Insert into " & sTable & "([Genre],[GenreDsc],[Archive],[Position]" &
											",[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted])" &
										" values (@Genre,@GenreDsc,@Archive,@Position,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
			oNew.CommandType = CommandType.Text

			Dim oReturn As New ServerReplyContext
			'Load the table
			Try
				'loop through the list to update locally
				For Each oModel As syncGenreModel In syncGenreModels
					Dim bNewRecord As Boolean = False
					'always a new record in local db for a new database
					If LocalDatabase.IsNewDatabase = True Then
						bNewRecord = False
					Else
						oFindCmd.Parameters.Clear()
						oFindCmd.Parameters.AddWithValue("@Genre", oModel.Genre.ToString)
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
						oEdit.Parameters.AddWithValue("@Genre", oModel.Genre.ToString)
						oEdit.Parameters.AddWithValue("@GenreDsc", oModel.GenreDsc)
						oEdit.Parameters.AddWithValue("@Archive", oModel.Archive)
						oEdit.Parameters.AddWithValue("@Position", oModel.Position)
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
						oNew.Parameters.AddWithValue("@Genre", oModel.Genre.ToString)
						oNew.Parameters.AddWithValue("@GenreDsc", oModel.GenreDsc)
						oNew.Parameters.AddWithValue("@Archive", oModel.Archive)
						oNew.Parameters.AddWithValue("@Position", oModel.Position)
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
	''' Delete a genre record
	''' </summary>
	''' <param name="RecordInSync">Is this record in sync with the server</param>
	''' <param name="Genre">the ID field of the record</param>
	''' <param name="UseMasterDatabase">N/a for this table</param>
	''' <returns>ServerReplyContext</returns>
	Public Async Function DeleteGenreToSyncAsync(ByVal RecordInSync As Boolean, ByVal Genre As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

		If oTable.Success = True Then
			Dim sTable As String = "tblGenre"
			If UseMasterDatabase = True Then sTable &= "Master"

			Dim oReturn As New ServerReplyContext

			'Direct delete if recordInSync
			If RecordInSync = True Then
				Using oDelCmd = New SqliteCommand("Delete from " & sTable & " where [Genre] = @Genre", LocalDatabase.LocalDatabaseConnection)
					oDelCmd.CommandType = CommandType.Text
					Try
						oDelCmd.Parameters.AddWithValue("@Genre", Genre.ToString)
						Await oDelCmd.ExecuteNonQueryAsync
					Catch ex As Exception
						oReturn.Success = False
						oReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodInfo.GetCurrentMethod.ToString)
						oReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(oDelCmd)
					End Try
				End Using
			Else
				'do not delete the record, mark it as deleted
				Using oDelCmd = New SqliteCommand("Update " & sTable & " Set RecordDeleted = 1 where [Genre] = @Genre", LocalDatabase.LocalDatabaseConnection)
					oDelCmd.CommandType = CommandType.Text
					Try
						oDelCmd.Parameters.AddWithValue("@Genre", Genre.ToString)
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
	''' <param name="syncGenreGuids">List of Genre to delete</param>
	''' <param name="UseMasterDatabase">N/a for this table</param>
	''' <returns>ServerReplyContext</returns>
	''' <remarks>Records not in sync are marked as deleted instead of being removed</remarks>
	Public Async Function DeleteGenreListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncGenreGuids As List(Of System.Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

		If oTable.Success = True Then
			Dim sTable As String = "tblGenre"
			If UseMasterDatabase = True Then sTable &= "Master"

			Dim sGenreGuids As String = ""
			For Each oModel As System.Guid In syncGenreGuids
				If sGenreGuids <> "" Then sGenreGuids &= ","
				sGenreGuids &= "'" & oModel.ToString & "'"
			Next

			Dim oReturn As New ServerReplyContext

			'Direct delete if recordInSync
			If RecordInSync = True Then
				Using oDelCmd = New SqliteCommand("Delete from " & sTable & " where [Genre] In (" & sGenreGuids & ")", LocalDatabase.LocalDatabaseConnection)
					oDelCmd.CommandType = CommandType.Text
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
				Using oDelCmd = New SqliteCommand("Update " & sTable & " Set RecordDeleted = 1 where [Genre] In (" & sGenreGuids & ")", LocalDatabase.LocalDatabaseConnection)
					oDelCmd.CommandType = CommandType.Text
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
	''' Get list of basic Genre information
	''' </summary>
	''' <param name="Predicate">Filter for the SQL</param>
	''' <param name="UseMasterDatabase">N/a for this table</param>
	Public Async Function GenreLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKGenreModel))
		Dim oReturn As New ServerLKModelListReplyContext(Of LKGenreModel)

		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		Dim sTable As String = "tblGenre"
		If UseMasterDatabase = True Then sTable &= "Master"

		If oTable.Success = True Then
			Dim sSQL As String = ""
			Dim sSortOrder As String = Me.GetLookupListSortOrder
			If sSortOrder = "" Then sSortOrder = "order by " & sTable & ".GenreDsc"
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
	Public Async Function GenreLookupItemAsync(ByVal ID As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKGenreModel))
		Dim oTable As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

		If oTable.Success = True Then
			Dim sTable As String = "tblGenre"
			If UseMasterDatabase = True Then sTable &= "Master"
			Dim oReturn As New ServerLKModelReplyContext(Of LKGenreModel)
			Using oLookupCmd As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where Genre = '{0}' and " & sTable & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
				oLookupCmd.CommandType = CommandType.Text
				Try
					Using oSQLReader As SqliteDataReader = Await oLookupCmd.ExecuteReaderAsync
						While oSQLReader.Read
							oReturn.Model = GenreProxy.ReadLookup(oSQLReader)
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
			Return New ServerLKModelReplyContext(Of LKGenreModel) With {.Success = False, .ErrorContext = oTable.ErrorContext}
		End If
	End Function

#End Region

End Class
