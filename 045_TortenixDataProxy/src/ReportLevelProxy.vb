' Keeps report level records in two places: on the server, through the inherited list, get, update
' and sync helpers, and in a local SQLite table named tblReportLevel, or tblReportLevelMaster when
' the master flag is set. Each method that touches the local table, apart from the shared
' ReadLookup and LookupSQL helpers, calls ValidateLocalTable first; it creates or rebuilds the
' table when the version recorded in tblSyncTables differs from the one expected here. It then
' caches the name in LocalDatabase.ValidatedObjectList so later calls skip the check. Sync methods
' write rows that came from the server and either hard-delete or flag deleted rows, and lookups
' read only rows with RecordDeleted = 0, mapping them through ReadLookup.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models
Imports Tortenix.Core
Imports System.Text

Public Class ReportLevelProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Leaves APIKey unset.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Stores the key in APIKey when the proxy is built.
	''' </summary>
	Sub New(APIKey As String)
		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' ReplyObject True means the table was already valid, or was validated earlier and is still in
	''' ValidatedObjectList; False means it was just created or recreated and so is empty. On
	''' failure Success is False and ErrorContext holds the cause.
	''' </summary>
	Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)

		Dim retval As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		' Schema version this code expects. The tblSyncTables insert and update below write a
		' literal 1, so changing this number means changing those statements too, or every later
		' check will see a mismatch.
		Dim localversionno As Integer = 1
		Dim sql As StringBuilder
		Dim TableName As String
		Dim ExistsRet As ServerObjectReplyContext(Of Boolean)

		TableName = "tblReportLevel"
		' The master flag selects a separate table, so both copies are validated and cached
		' independently under their own names.
		If UseMasterDatabase Then TableName += "Master"
		' Once a name is in the list, every later call skips straight to returning the default
		' True reply.
		If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then

			Dim localversionnumber As ServerObjectReplyContext(Of Integer)
			' A reply of -1 is treated further down as "no row in tblSyncTables yet".
			localversionnumber = LocalDatabase.GetLocalObjectVersionNo(TableName)
			If Not localversionnumber.Success Then
				retval = localversionnumber.asServerObjectReplyContext(Of Boolean)(False)
				Return retval
			End If
			ExistsRet = LocalDatabase.TableExists(TableName)
			' A failed existence check is returned as it is, with its own error context.
			If Not ExistsRet.Success Then Return ExistsRet
			'Check the versions to see if we need to update

			If localversionnumber.ReplyObject <> localversionno OrElse ExistsRet.ReplyObject = False Then

				'We need to clean up any changes that may have been made
				'by a prior release  ei i have changed the version and now need
				'to drop the table
				If ExistsRet.ReplyObject = True Then
					Dim dropret As ServerReplyContext
					' Identifiers cannot be bound as SQL parameters, so the table name is
					' concatenated; it comes only from the fixed string above.
					dropret = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
					If Not dropret.Success Then
						retval.Success = False
						retval.ErrorContext = dropret.ErrorContext
						Return retval
					End If
				End If

				sql = New StringBuilder
				' ReportLevel holds the Guid as text and is the primary key, so each id appears at
				' most once. SQLite uses type affinity, which lets it accept the bracketed SQL
				' Server style type names.
				sql.AppendLine("CREATE TABLE " & TableName & "(")
				sql.AppendLine("  [ReportLevel] [text]  Not NULL Primary Key, ")
				sql.AppendLine("  [LevelDsc] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [Position] [smallint]  Not NULL, ")
				sql.AppendLine("  [Archive] [bit]  Not NULL, ")
				sql.AppendLine("  [NumericValue] [int]  Not NULL, ")
				sql.AppendLine("  [Colour] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
				sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
				sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

				Dim createret = LocalDatabase.ExecuteLocalSQL(sql.ToString)
				If Not createret.Success Then
					retval.Success = False
					retval.ErrorContext = createret.ErrorContext
					Return retval
				End If

				' With no tracking row the version is inserted; otherwise the existing row is
				' updated to 1.
				If localversionnumber.ReplyObject = -1 Then
					createret = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
					If Not createret.Success Then
						retval.Success = False
						retval.ErrorContext = createret.ErrorContext
						Return retval
					End If
				Else
					createret = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
					If Not createret.Success Then
						retval.Success = False
						retval.ErrorContext = createret.ErrorContext
						Return retval
					End If
				End If
				' Signals that the table is new; GetReportLevelToSyncAsync passes this flag on to
				' GetToSyncAsync.
				retval.ReplyObject = False
			End If
			' Reached only after every step above has succeeded. Each early return leaves the name
			' out of the list, so the next call runs the full check again.
			LocalDatabase.ValidatedObjectList.Add(If(TableName, ""))
		End If
		Return retval

	End Function
	''' <summary>
	''' Maps the reader's current row into a lookup model. Guid.Parse throws if the stored text is
	''' not a valid Guid, and every caller runs this inside a Try. RecordDeleted and both timestamp
	''' columns are not copied, and the Object values are assigned through implicit conversion.
	''' </summary>
	Shared Function ReadLookup(sdr As SqliteDataReader) As LKReportLevelModel

		Dim model As New LKReportLevelModel

		model.ReportLevel = Guid.Parse(sdr.Item("ReportLevel"))
		model.LevelDsc = sdr.Item("LevelDsc")
		model.Position = sdr.Item("Position")
		model.Archive = sdr.Item("Archive")
		model.NumericValue = sdr.Item("NumericValue")
		model.Colour = sdr.Item("Colour")
		Return model

	End Function
	''' <summary>
	''' Returns an unfiltered select; callers append their own where and order by clauses after it.
	''' </summary>
	Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String

		Dim TableName As String = "tblReportLevel"
		If UseMasterDatabase Then TableName += "Master"
		Return "Select * from " & TableName & ""

	End Function

	''' <summary>
	''' Builds the query string for the server list call. For example, IncludeArchive True, Offset
	''' 20 and Take 10 give "IncludeArchive=True&amp;Offset=20&amp;Take=10".
	''' </summary>
	Public Async Function GetReportLevelListAsync(ByVal IncludeArchive As Boolean,
										 ByVal Offset As Integer,
										 ByVal Take As Integer,
										 Optional ByVal UseMaster As Boolean = False) _
										 As Task(Of ServerModelListReplyContext(Of ReportLevelModel))

		Dim obj As ServerModelListReplyContext(Of ReportLevelModel)
		Dim qstring As String
		qstring = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",
								IncludeArchive,
								Offset,
								Take)
		' ConfigureAwait(False) lets the continuation run without returning to the caller's
		' synchronization context.
		obj = Await GetListAsync(Of ReportLevelModel)(
					"ReportLevel/GetReportLevelListAsync",
					qstring,
					UseMaster) _
				.ConfigureAwait(False)
		Return obj

	End Function

	Public Async Function GetReportLevelAsync(ByVal ReportLevel As Guid,
									 Optional ByVal UseMaster As Boolean = False) _
									 As Task(Of ServerModelReplyContext(Of ReportLevelModel))

		Dim obj As ServerModelReplyContext(Of ReportLevelModel)
		Dim qstring As String
		' Guid.ToString uses its default hyphenated form.
		qstring = String.Format("ReportLevel={0}",
								ReportLevel)
		obj = Await GetAsync(Of ReportLevelModel)(
					"ReportLevel",
					qstring,
					UseMaster) _
				.ConfigureAwait(False)
		Return obj

	End Function
	Public Async Function UpdateReportLevelAsync(ByVal ReportLevelModel As ReportLevelModel,
									 Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

		Dim retval As ServerReplyContext

		retval = Await UpdateAsync(Of ReportLevelModel)("ReportLevel",
								 ReportLevelModel,
								 UseMaster) _
								 .ConfigureAwait(False)
		' The model's changes are accepted only when the server reports success, so a failed call
		' leaves the model as it was.
		If retval.Success Then ReportLevelModel.AcceptAllChanges()
		Return retval

	End Function
	Public Async Function GetReportLevelToSyncAsync(ByVal LastSyncDateTime As Date,
									 ByVal Offset As Integer,
									 ByVal Take As Integer,
									 Optional ByVal UseMasterDatabase As Boolean = False) _
									 As Task(Of ServerLKModelListReplyContext(Of syncReportLevelModel))
		Dim valret As ServerObjectReplyContext(Of Boolean)
		' The local table must be validated before fetching. Its ReplyObject, False for a freshly
		' created table, is passed to GetToSyncAsync as the second argument.
		valret = ValidateLocalTable(UseMasterDatabase)
		If valret.Success Then

			Return Await GetToSyncAsync(Of syncReportLevelModel)("ReportLevel",
								valret.ReplyObject,
								LastSyncDateTime,
								Offset,
								Take,
								UseMasterDatabase) _
								.ConfigureAwait(False)
		Else
			Dim retval As New ServerLKModelListReplyContext(Of syncReportLevelModel)
			' Validation failed, so an empty list reply carrying the validation error is returned.
			retval.SetError(valret.ErrorContext)
			Return retval

		End If
	End Function

	Public Async Function UpdateReportLevelToSyncAsync(ByVal RecordInSync As Boolean,
														syncReportLevelModel As syncReportLevelModel,
									 Optional ByVal UseMasterDatabase As Boolean = False) _
									 As Task(Of ServerReplyContext)

		' Wraps the single model in a one-element list so both entry points share the same upsert
		' and error handling.
		Return Await UpdateReportLevelListToSyncAsync(RecordInSync, New List(Of syncReportLevelModel) From {syncReportLevelModel}, UseMasterDatabase)

	End Function
	''' <summary>
	''' Upserts each model into the local table, using a select on the primary key to choose between
	''' update and insert. RecordInSync decides how ModifiedDateTime and LastSyncDateTime are set.
	''' </summary>
	Public Async Function UpdateReportLevelListToSyncAsync(ByVal RecordInSync As Boolean,
									 syncReportLevelModels As List(Of syncReportLevelModel),
									 Optional ByVal UseMasterDatabase As Boolean = False) _
									 As Task(Of ServerReplyContext)


		Dim retval As New ServerReplyContext
		Dim valret As ServerObjectReplyContext(Of Boolean)
		Dim TableName As String
		Dim LocaldatabaseSelectCommand As SqliteCommand
		Dim LocaldatabaseUpdateCommand As SqliteCommand
		Dim LocaldatabaseInsertCommand As SqliteCommand
		Dim ExistsInDatabase As Boolean
		Dim rdr As SqliteDataReader
		Dim ex As Exception

		valret = ValidateLocalTable(UseMasterDatabase)
		If valret.Success Then

			TableName = "tblReportLevel"
			If UseMasterDatabase Then TableName += "Master"

			' The three commands are built once and reused for every item; each use clears and
			' re-adds its parameters.
			LocaldatabaseSelectCommand = New SqliteCommand("Select [ReportLevel] from " & TableName & " where ReportLevel = @ReportLevel", LocalDatabase.LocalDatabaseConnection)
			LocaldatabaseSelectCommand.CommandType = CommandType.Text
			LocaldatabaseUpdateCommand = New SqliteCommand("Update " & TableName & " Set " &
														   "[ReportLevel] = @ReportLevel," &
														   "[LevelDsc] = @LevelDsc," &
														   "[Position] = @Position," &
														   "[Archive] = @Archive," &
														   "[NumericValue] = @NumericValue," &
														   "[Colour] = @Colour," &
														   "[ModifiedDateTime] = @ModifiedDateTime, " &
														   "[LastSyncDateTime] = @LastSyncDateTime " &
														   "Where " & " " &
														   "[ReportLevel]= @ReportLevel", LocalDatabase.LocalDatabaseConnection)
			LocaldatabaseUpdateCommand.CommandType = CommandType.Text
			' The insert sets RecordDeleted to 0, but the update above never touches that column,
			' so a row already flagged deleted stays flagged when it is updated.
			LocaldatabaseInsertCommand = New SqliteCommand("Insert into " & TableName & "(" &
														   "[ReportLevel]," &
														   "[LevelDsc]," &
														   "[Position]," &
														   "[Archive]," &
														   "[NumericValue]," &
														   "[Colour]," &
														   "[ModifiedDateTime]," &
														   "[LastSyncDateTime]," &
														   "[RecordDeleted]" &
														   ") values (" &
														   "@ReportLevel," &
														   "@LevelDsc," &
														   "@Position," &
														   "@Archive," &
														   "@NumericValue," &
														   "@Colour," &
														   "@ModifiedDateTime," &
														   "@LastSyncDateTime," &
														   "0" &
									   ")", LocalDatabase.LocalDatabaseConnection)
			LocaldatabaseInsertCommand.CommandType = CommandType.Text

			Try

				For Each reportLevelItem As syncReportLevelModel In syncReportLevelModels


					ExistsInDatabase = False
					' For a new database the lookup is skipped and every item goes down the insert
					' branch.
					If Not LocalDatabase.IsNewDatabase Then
						ExistsInDatabase = False
						LocaldatabaseSelectCommand.Parameters.Clear()
						' The id is bound as text, in the same form ReadLookup parses back with
						' Guid.Parse.
						LocaldatabaseSelectCommand.Parameters.AddWithValue("@ReportLevel", reportLevelItem.ReportLevel.ToString)
						Try
							rdr = Await LocaldatabaseSelectCommand.ExecuteReaderAsync
							Using (rdr)
								' Any returned row marks the item as present; the primary key
								' allows at most one.
								While rdr.Read
									ExistsInDatabase = True
								End While
							End Using
						Catch ex
							retval.Success = False
							retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocaldatabaseSelectCommand)
							Return retval
						End Try
					End If
					If ExistsInDatabase Then
						LocaldatabaseUpdateCommand.Parameters.Clear()
						Try
							LocaldatabaseUpdateCommand.Parameters.AddWithValue("@ReportLevel", reportLevelItem.ReportLevel.ToString)
							LocaldatabaseUpdateCommand.Parameters.AddWithValue("@LevelDsc", reportLevelItem.LevelDsc)
							LocaldatabaseUpdateCommand.Parameters.AddWithValue("@Position", reportLevelItem.Position)
							LocaldatabaseUpdateCommand.Parameters.AddWithValue("@Archive", reportLevelItem.Archive)
							LocaldatabaseUpdateCommand.Parameters.AddWithValue("@NumericValue", reportLevelItem.NumericValue)
							LocaldatabaseUpdateCommand.Parameters.AddWithValue("@Colour", reportLevelItem.Colour)
							' An in-sync record gets a null ModifiedDateTime and the current time
							' as LastSyncDateTime. Otherwise ModifiedDateTime is now and the
							' model's own LastSyncDateTime is kept. The "yyyy-MM-dd HH:mm" format
							' drops seconds.
							If RecordInSync Then
								LocaldatabaseUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
								LocaldatabaseUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
							Else
								LocaldatabaseUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
								LocaldatabaseUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", reportLevelItem.LastSyncDateTime))
							End If
							Await LocaldatabaseUpdateCommand.ExecuteNonQueryAsync
						Catch ex
							retval.Success = False
							retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocaldatabaseUpdateCommand)
							' A failed select or update returns at once. Items already written
							' stay written, because the loop runs without a transaction.
							Return retval
						End Try

					Else

						Try
							LocaldatabaseInsertCommand.Parameters.Clear()
							LocaldatabaseInsertCommand.Parameters.AddWithValue("@ReportLevel", reportLevelItem.ReportLevel.ToString)
							LocaldatabaseInsertCommand.Parameters.AddWithValue("@LevelDsc", reportLevelItem.LevelDsc)
							LocaldatabaseInsertCommand.Parameters.AddWithValue("@Position", reportLevelItem.Position)
							LocaldatabaseInsertCommand.Parameters.AddWithValue("@Archive", reportLevelItem.Archive)
							LocaldatabaseInsertCommand.Parameters.AddWithValue("@NumericValue", reportLevelItem.NumericValue)
							LocaldatabaseInsertCommand.Parameters.AddWithValue("@Colour", reportLevelItem.Colour)
							If RecordInSync Then
								LocaldatabaseInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
								LocaldatabaseInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
							Else
								LocaldatabaseInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
								LocaldatabaseInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", reportLevelItem.LastSyncDateTime))
							End If
							Await LocaldatabaseInsertCommand.ExecuteNonQueryAsync
						Catch ex
							retval.Success = False
							retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocaldatabaseInsertCommand)
							' A failed insert leaves the loop rather than returning, but it ends
							' the same way: Finally disposes the commands and retval is returned
							' with the error. Items after the failing one are not written.
							Exit For
						End Try
					End If
				Next

			Catch ex
				retval.Success = False
				retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				retval.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
			Finally
				' Finally runs on every exit, including the Return statements inside the inner
				' Catch blocks, so all three commands are always disposed.
				LocaldatabaseSelectCommand.Dispose()
				LocaldatabaseUpdateCommand.Dispose()
				LocaldatabaseInsertCommand.Dispose()
			End Try
			Return retval

		Else
			' Validation failed, so its error is converted to a plain reply.
			Return valret.ToServerReplyContext()
		End If



	End Function

	''' <summary>
	''' When RecordInSync is True the row is physically deleted. Otherwise RecordDeleted is set to
	''' 1, which keeps the row but hides it from both lookup methods, because they filter on
	''' RecordDeleted = 0.
	''' </summary>
	Public Async Function DeleteReportLevelToSyncAsync(ByVal RecordInSync As Boolean,
									 ByVal ReportLevel As Guid,
									 Optional ByVal UseMasterDatabase As Boolean = False) _
									 As Task(Of ServerReplyContext)

		Dim valret As ServerObjectReplyContext(Of Boolean)
		Dim TableName As String
		Dim retval As ServerReplyContext
		Dim LocaldatabaseDeleteCommand As SqliteCommand
		Dim LocaldatabaseUpdateCommand As SqliteCommand
		Dim ex As Exception

		valret = ValidateLocalTable(UseMasterDatabase)
		If valret.Success Then

			TableName = "tblReportLevel"
			If UseMasterDatabase Then TableName += "Master"

			retval = New ServerReplyContext

			If RecordInSync Then
				LocaldatabaseDeleteCommand = New SqliteCommand("Delete from " & TableName & " where [ReportLevel] = @ReportLevel", LocalDatabase.LocalDatabaseConnection)
				Using (LocaldatabaseDeleteCommand)
					LocaldatabaseDeleteCommand.CommandType = CommandType.Text
					Try
						LocaldatabaseDeleteCommand.Parameters.AddWithValue("@ReportLevel", ReportLevel.ToString)
						Await LocaldatabaseDeleteCommand.ExecuteNonQueryAsync
					Catch ex
						retval.Success = False
						retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocaldatabaseDeleteCommand)
					End Try
				End Using
			Else
				LocaldatabaseUpdateCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 " &
															 "where [ReportLevel] = @ReportLevel", LocalDatabase.LocalDatabaseConnection)

				Using (LocaldatabaseUpdateCommand)
					LocaldatabaseUpdateCommand.CommandType = CommandType.Text
					Try
						LocaldatabaseUpdateCommand.Parameters.AddWithValue("@ReportLevel", ReportLevel.ToString)
						Await LocaldatabaseUpdateCommand.ExecuteNonQueryAsync
					Catch ex
						retval.Success = False
						retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocaldatabaseUpdateCommand)
					End Try
				End Using
			End If
			' Success stays at the new context's value when no exception occurs, even if no row
			' matched the id.
			Return retval
		Else
			Return valret.ToServerReplyContext()
		End If
	End Function
	''' <summary>
	''' Batch form of the delete above. It matches rows with an IN list built from the ids rather
	''' than binding one parameter per id.
	''' </summary>
	Public Async Function DeleteReportLevelListToSyncAsync(ByVal RecordInSync As Boolean,
							 syncReportLevelGuids As List(Of Guid),
							 Optional ByVal UseMasterDatabase As Boolean = False) _
							 As Task(Of ServerReplyContext)

		Dim valret As ServerObjectReplyContext(Of Boolean)
		Dim TableName As String
		Dim retval As ServerReplyContext
		Dim GuidList As String
		Dim LocaldatabaseDeleteCommand As SqliteCommand
		Dim LocaldatabaseUpdateCommand As SqliteCommand
		Dim ex As Exception

		valret = ValidateLocalTable(UseMasterDatabase)
		If valret.Success Then

			TableName = "tblReportLevel"
			If UseMasterDatabase Then TableName += "Master"
			GuidList = ""
			' Each id is quoted and comma-separated, so ids x and y give "'x','y'". An empty list
			' produces "In ()".
			For Each item In syncReportLevelGuids
				If GuidList <> "" Then GuidList += ","
				GuidList += "'" & item.ToString & "'"
			Next

			retval = New ServerReplyContext

			If RecordInSync Then
				LocaldatabaseDeleteCommand = New SqliteCommand("Delete from " & TableName & " where [ReportLevel] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
				Using (LocaldatabaseDeleteCommand)
					LocaldatabaseDeleteCommand.CommandType = CommandType.Text
					Try
						Await LocaldatabaseDeleteCommand.ExecuteNonQueryAsync
					Catch ex
						retval.Success = False
						retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocaldatabaseDeleteCommand)
					End Try
				End Using
			Else
				LocaldatabaseUpdateCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 " &
															 "where [ReportLevel] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)

				Using (LocaldatabaseUpdateCommand)
					LocaldatabaseUpdateCommand.CommandType = CommandType.Text
					Try
						Await LocaldatabaseUpdateCommand.ExecuteNonQueryAsync
					Catch ex
						retval.Success = False
						retval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						retval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocaldatabaseUpdateCommand)
					End Try
				End Using
			End If
			Return retval
		Else
			Return valret.ToServerReplyContext()
		End If

	End Function

	''' <summary>
	''' Reads non-deleted rows, sorted, into lookup models. Predicate is a raw SQL fragment inserted
	''' into the where clause as it stands.
	''' </summary>
	Public Async Function ReportLevelLookupAsync(Optional ByVal Predicate As String = "",
									 Optional ByVal UseMasterDatabase As Boolean = False) _
									 As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKReportLevelModel))
		Dim objret As New ServerLKModelListReplyContext(Of LKReportLevelModel)
		Dim valret As ServerObjectReplyContext(Of Boolean)
		Dim TableName As String
		Dim sQuery As String
		Dim sortorder As String
		Dim LocaldatabaseCommand As SqliteCommand

		valret = ValidateLocalTable(UseMasterDatabase)
		TableName = "tblReportLevel"
		If UseMasterDatabase Then TableName += "Master"
		If valret.Success Then

			Dim rdr As SqliteDataReader

			sQuery = ""
			' The sort string is appended verbatim, so it must be a complete "order by" clause.
			' When it is empty the default is LevelDsc.
			sortorder = GetLookupListSortOrder()
			If sortorder = "" Then
				sortorder = "order by " & TableName & ".LevelDsc"
			End If
			sQuery = LookupSQL(UseMasterDatabase)
			If Predicate = "" Then
				sQuery = sQuery & " where " & TableName & ".RecordDeleted = 0 " & sortorder
			Else
				' Wrapping the predicate in parentheses keeps an OR inside it from bypassing the
				' RecordDeleted filter. For example, "Archive = 0" with the default sort gives
				' "Select * from tblReportLevel where (Archive = 0) and
				' tblReportLevel.RecordDeleted = 0 order by tblReportLevel.LevelDsc".
				sQuery = sQuery & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortorder
			End If
			LocaldatabaseCommand = New SqliteCommand(sQuery, LocalDatabase.LocalDatabaseConnection)
			Using (LocaldatabaseCommand)
				Try
					LocaldatabaseCommand.CommandType = CommandType.Text
					rdr = Await LocaldatabaseCommand.ExecuteReaderAsync
					Using (rdr)
						While rdr.Read
							objret.ModelList.Add(ReadLookup(rdr))
						End While
					End Using
					' Returning inside Using still disposes the reader and the command.
					Return objret
				Catch ex As Exception
					objret.Success = False
					objret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					objret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocaldatabaseCommand)
					Return objret
				End Try
			End Using
		Else
			' Validation failed, so the empty list is returned carrying the validation error.
			objret.Success = False
			objret.ErrorContext = valret.ErrorContext
			Return objret
		End If

	End Function

	''' <summary>
	''' Fetches one non-deleted row by id. The Guid text is embedded directly in the SQL. If several
	''' rows were read, the last one would win; if none match, Model is never assigned.
	''' </summary>
	Public Async Function ReportLevelLookupItemAsync(ID As Guid,
												Optional ByVal UseMasterDatabase As Boolean = False) _
												As Threading.Tasks.Task(Of ServerLKModelReplyContext(Of LKReportLevelModel))

		Dim valret As ServerObjectReplyContext(Of Boolean)
		Dim TableName As String
		Dim objret As ServerLKModelReplyContext(Of LKReportLevelModel)
		Dim LocaldatabaseCommand As SqliteCommand

		valret = ValidateLocalTable(UseMasterDatabase)
		TableName = "tblReportLevel"
		If UseMasterDatabase Then TableName += "Master"
		If valret.Success Then
			objret = New ServerLKModelReplyContext(Of LKReportLevelModel)
			LocaldatabaseCommand = New SqliteCommand(String.Format(
													 LookupSQL(UseMasterDatabase) & " where ReportLevel = '{0}' and " & TableName & ".RecordDeleted=0 ",
													 ID.ToString),
											  LocalDatabase.LocalDatabaseConnection)
			Using (LocaldatabaseCommand)
				Try
					LocaldatabaseCommand.CommandType = CommandType.Text
					Dim rdr As SqliteDataReader
					rdr = Await LocaldatabaseCommand.ExecuteReaderAsync
					Using (rdr)
						While rdr.Read()
							objret.Model = (ReadLookup(rdr))
						End While
					End Using
				Catch ex As Exception
					objret.Success = False
					objret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					objret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LocaldatabaseCommand)
					Return objret
				End Try
			End Using
			Return objret
		Else
			' Validation failed, so a new reply carrying the validation error is returned.
			Return New ServerLKModelReplyContext(Of LKReportLevelModel) With {.Success = False, .ErrorContext = valret.ErrorContext}
		End If

	End Function

End Class
