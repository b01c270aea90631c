' Keeps a local SQLite copy of known-issue records in step with a remote service, and reads lookup
' rows from that copy. Each method that touches the local table first calls ValidateLocalTable.
' That call creates or rebuilds tblIssueKnown, or tblIssueKnownMaster when the master flag is set,
' and caches the name in LocalDatabase.ValidatedObjectList. Remote reads and updates go through
' the inherited GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync. The sync methods then
' insert, update or delete local rows, and the lookup methods turn non-deleted rows into
' LKIssueKnownModel objects through ReadLookup.
Option Strict On
Option Explicit On
Option Infer Off
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

''' <summary>
''' Proxy for known-issue records. The table name follows one rule throughout: "tblIssueKnown", with
''' "Master" appended when the master-database flag is True.
''' </summary>
Public Class IssueKnownProxy
	Inherits TortenixBaseProxy

#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' VB calls the parameterless base constructor implicitly before this body runs, so only the
	''' inherited APIKey is set here.
	''' </summary>
	Public Sub New(ByVal APIKey As String)
		Me.APIKey = APIKey
	End Sub

#End Region

#Region "Methods"

	''' <summary>
	''' Returns ReplyObject True when the table was already valid, and False when it has just been
	''' created or rebuilt. The sync download passes this flag on. Example: stored version 2 with
	''' the table present leads to drop, create, an update of tblSyncTables to 3, and then a reply
	''' of False.
	''' </summary>
	Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		Dim objReplyContext As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
		Dim tableName As String = "tblIssueKnown"
		If UseMasterDatabase Then tableName &= "Master"
		' Once a name is in this list, later calls return True at once without querying the
		' database.
		If Not LocalDatabase.ValidatedObjectList.Contains(tableName) Then

			' Any change to the column list below must raise this number. Every local database
			' with another stored version then drops and recreates the table, which loses its
			' local rows.
			Const tableVersion As Integer = 3

			' Check the table version
			Dim replyVersion As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName)
			' A failed version read stops validation before any table is dropped or created.
			If Not replyVersion.Success Then
				objReplyContext = replyVersion.asServerObjectReplyContext(False)
				Return objReplyContext
			End If

			Dim replyExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName)
			If Not replyExists.Success Then Return replyExists

			' If mismatched or non-existent, remove existing and build new
			If replyVersion.ReplyObject <> tableVersion OrElse Not replyExists.ReplyObject Then

				'Remove the old table and lookup
				If replyExists.ReplyObject Then
					' The drop runs only when the table exists. Example: version 3 recorded but
					' the table missing skips the drop, recreates the table and rewrites version
					' 3.
					Dim replyRemove As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName)
					If Not replyRemove.Success Then
						objReplyContext.Success = False
						objReplyContext.ErrorContext = replyRemove.ErrorContext
						Return objReplyContext
					End If
				End If
				'Create a new local database
				Dim sql As New Text.StringBuilder

				' IssueKnown holds the GUID as text, which is why every writer binds
				' m.IssueKnown.ToString and ReadLookup parses it back. RecordDeleted has no
				' default, so inserts must supply it.
				sql.AppendLine("CREATE TABLE " & tableName & "(")
				sql.AppendLine("  [IssueKnown] [text]  Not NULL Primary Key, ")
				sql.AppendLine("  [IssueDsc] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [IssueFullDsc] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [Status] [nvarchar]  Not NULL, ")
				sql.AppendLine("  [DateCreated] [datetime]  Not NULL, ")
				sql.AppendLine("  [DateExpected] [datetime]  NULL, ")
				sql.AppendLine("  [DateResolved] [datetime]  NULL, ")
				sql.AppendLine("  [DateRead] [datetime]  NULL, ")
				sql.AppendLine("  [Archive] [bit]  Not NULL, ")
				sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
				sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
				sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

				Dim replyCreate As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
				If Not replyCreate.Success Then
					objReplyContext.Success = False
					objReplyContext.ErrorContext = replyCreate.ErrorContext
					Return objReplyContext
				End If

				' Update the tblSyncTables with the new version number
				If replyVersion.ReplyObject = -1 Then
					' A version of -1 is treated as having no tblSyncTables row yet, so a row is
					' inserted. Any other value updates the existing row.
					replyCreate = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tableName & "'," & tableVersion.ToString & ")")
					If Not replyCreate.Success Then
						objReplyContext.Success = False
						objReplyContext.ErrorContext = replyCreate.ErrorContext
						Return objReplyContext
					End If
				Else
					replyCreate = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & tableVersion.ToString & " where TableName = '" & tableName & "'")
					If Not replyCreate.Success Then
						objReplyContext.Success = False
						objReplyContext.ErrorContext = replyCreate.ErrorContext
						Return objReplyContext
					End If
				End If

				' Flag to the caller that a new table was created
				objReplyContext.ReplyObject = False
			End If
			' Reached only on success. Every failure path returns earlier, so the next call checks
			' the table again.
			LocalDatabase.ValidatedObjectList.Add(tableName)
		End If
		Return objReplyContext
	End Function

	''' <summary>
	''' Maps the reader's current row to a lookup model. Guid.Parse throws when the stored text is
	''' not a GUID. The three optional dates go through ProxyHelper so NULL columns become empty
	''' Date? values. RecordDeleted and the two sync timestamps are not read.
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKIssueKnownModel
		Dim model As LKIssueKnownModel = New LKIssueKnownModel()
		model.IssueKnown = System.Guid.Parse(CType(sdr("IssueKnown"), String))
		model.IssueDsc = CType(sdr("IssueDsc"), String)
		model.IssueFullDsc = CType(sdr("IssueFullDsc"), String)
		model.Status = CType(sdr("Status"), String)
		model.DateCreated = CType(sdr("DateCreated"), Date)
		model.DateExpected = CType(ProxyHelper.ReadSQLiteNullable(Of System.DateTime)(sdr("DateExpected"), "DateTime"), Date?)
		model.DateResolved = CType(ProxyHelper.ReadSQLiteNullable(Of System.DateTime)(sdr("DateResolved"), "DateTime"), Date?)
		model.DateRead = CType(ProxyHelper.ReadSQLiteNullable(Of System.DateTime)(sdr("DateRead"), "DateTime"), Date?)
		model.Archive = CType(sdr("Archive"), Boolean)

		Return model
	End Function

	''' <summary>
	''' Gives the unfiltered base query. Callers append their own where clause and sort order, so
	''' this string must end without a where clause.
	''' </summary>
	Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
		Dim tableName As String = "tblIssueKnown"
		If UseMasterDatabase Then tableName &= "Master"
		Return "Select * from " & tableName
	End Function

	Protected Overrides Function IsSharedTable() As Boolean
		Return True
	End Function

	''' <summary>
	''' Boolean and Integer values format as plain text. Example: False, 0, 50 gives
	''' "IncludeArchive=False&amp;Offset=0&amp;Take=50".
	''' </summary>
	Public Async Function GetIssueKnownListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of IssueKnownModel))
		'IncludeArchive, Offset, Take, UseMaster
		Dim Predicate As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",
			IncludeArchive,
			Offset,
			Take
		)
		Return Await Me.GetListAsync(Of IssueKnownModel)("IssueKnown/GetIssueKnownListAsync", Predicate, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' The Guid formats in its default hyphenated form as the single IssueKnown query value.
	''' </summary>
	Public Async Function GetIssueKnownAsync(ByVal IssueKnown As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of IssueKnownModel))
		'IssueKnown, UseMaster
		Dim Predicate As String = String.Format("IssueKnown={0}",
			IssueKnown
		)
		Return Await Me.GetAsync(Of IssueKnownModel)("IssueKnown", Predicate, UseMaster).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Pending changes on the model are accepted only after a successful remote update, so a failed
	''' call leaves them in place for a retry.
	''' </summary>
	Public Async Function UpdateIssueKnownAsync(ByVal IssueKnownModel As IssueKnownModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		' Perform the remote update
		Dim replyContext As ServerReplyContext = Await Me.UpdateAsync(Of IssueKnownModel)("IssueKnown", IssueKnownModel, UseMaster).ConfigureAwait(False)

		' Accept the model changes (only if remote update was successful)
		If replyContext.Success Then IssueKnownModel.AcceptAllChanges()
		Return replyContext
	End Function


#Region "Sync Methods"

	''' <summary>
	''' The table is validated before the download so that rows can be stored locally afterwards.
	''' Its ReplyObject (False for a freshly built table) is forwarded to GetToSyncAsync together
	''' with the paging and customer arguments.
	''' </summary>
	Public Async Function GetIssueKnownToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncIssueKnownModel))
		'Check that the local database has a tblIssueKnown table
		Dim reply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		If Not reply.Success Then
			Dim replyContext As ServerLKModelListReplyContext(Of syncIssueKnownModel) = New ServerLKModelListReplyContext(Of syncIssueKnownModel)
			' The validation error is copied into an empty list reply, so the caller receives no
			' models.
			replyContext.SetError(reply.ErrorContext, "")
			Return replyContext
		End If
		'Get the list from the server
		Return Await Me.GetToSyncAsync(Of syncIssueKnownModel)("IssueKnown", reply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase, CustomerID).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Wraps the single model in a one-item list and reuses the list path, so both share the same
	''' insert-or-update rules.
	''' </summary>
	Public Async Function UpdateIssueKnownToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncIssueKnownModel As syncIssueKnownModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Return Await UpdateIssueKnownListToSyncAsync(RecordInSync, New System.Collections.Generic.List(Of syncIssueKnownModel) From {syncIssueKnownModel}, UseMasterDatabase)
	End Function

	''' <summary>
	''' Upserts each model into the local table. The three commands are built once, and their
	''' parameters are cleared and rebound for each model. With RecordInSync True, ModifiedDateTime
	''' is cleared and LastSyncDateTime becomes now. Otherwise ModifiedDateTime becomes now and the
	''' model's LastSyncDateTime is kept.
	''' </summary>
	Public Async Function UpdateIssueKnownListToSyncAsync(ByVal RecordInSync As Boolean,
											ByVal syncIssueKnownModels As List(Of syncIssueKnownModel),
											Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		'Check that the local database has a tblIssueKnown table
		Dim reply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		If Not reply.Success Then
			Return reply.ToServerReplyContext
		End If

		' Setup the SQL commands
		Dim tableName As String = "tblIssueKnown"
		If UseMasterDatabase Then tableName = tableName & "Master"
		Dim sqlWhere As String = " where IssueKnown = @IssueKnown"
		' Used only to test whether a row with this key already exists.
		Dim sqlSelect As New SqliteCommand("Select [IssueKnown] from " & tableName & sqlWhere, LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}

		' The update sets every column except RecordDeleted, which keeps its stored value.
		Dim sqlUpdate As New SqliteCommand("Update " & tableName & " Set " &
												   "[IssueKnown] = @IssueKnown," &
												   "[IssueDsc] = @IssueDsc," &
												   "[IssueFullDsc] = @IssueFullDsc," &
												   "[Status] = @Status," &
												   "[DateCreated] = @DateCreated," &
												   "[DateExpected] = @DateExpected," &
												   "[DateResolved] = @DateResolved," &
												   "[DateRead] = @DateRead," &
												   "[Archive] = @Archive," &
												   "[ModifiedDateTime] = @ModifiedDateTime, " &
												   "[LastSyncDateTime] = @LastSyncDateTime" &
												   " Where " & " [IssueKnown]= @IssueKnown", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}

		' New rows always start with RecordDeleted 0, which satisfies the NOT NULL column that has
		' no default.
		Dim sqlInsert As New SqliteCommand("Insert into " & tableName & "(" &
													  "[IssueKnown]," &
													  "[IssueDsc]," &
													  "[IssueFullDsc]," &
													  "[Status]," &
													  "[DateCreated]," &
													  "[DateExpected]," &
													  "[DateResolved]," &
													  "[DateRead]," &
													  "[Archive]," &
													  "[ModifiedDateTime]," &
													  "[LastSyncDateTime]," &
													  "[RecordDeleted]" &
												   ") values (" &
													  "@IssueKnown," &
													  "@IssueDsc," &
													  "@IssueFullDsc," &
													  "@Status," &
													  "@DateCreated," &
													  "@DateExpected," &
													  "@DateResolved," &
													  "@DateRead," &
													  "@Archive," &
													  "@ModifiedDateTime," &
													  "@LastSyncDateTime," &
													  "0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}

		Dim replyContext As New ServerReplyContext
		Try
			For Each m As syncIssueKnownModel In syncIssueKnownModels
				' Insert/Update local sync table tblIssueKnown
				Dim IsUpdate As Boolean = False
				' On a database flagged as new, the existence query is skipped and every model is
				' inserted.
				If LocalDatabase.IsNewDatabase Then
					'We know that this is a new database -> No need to check for update
					IsUpdate = False
				Else
					sqlSelect.Parameters.Clear()
					sqlSelect.Parameters.AddWithValue("@IssueKnown", m.IssueKnown.ToString)
					Try
						Using sdr As SqliteDataReader = Await sqlSelect.ExecuteReaderAsync()
							' Any returned row marks the model as an update. The primary key
							' allows at most one row.
							While sdr.Read()
								IsUpdate = True
							End While
						End Using
					Catch ex As Exception
						replyContext.Success = False
						' Returns at once. Models handled before this one stay written, and the
						' Finally block still disposes the commands.
						replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
						Return replyContext
					End Try
				End If
				If IsUpdate Then
					' Perform local update
					sqlUpdate.Parameters.Clear()
					Try
						sqlUpdate.Parameters.AddWithValue("@IssueKnown", m.IssueKnown.ToString)
						sqlUpdate.Parameters.AddWithValue("@IssueDsc", m.IssueDsc)
						sqlUpdate.Parameters.AddWithValue("@IssueFullDsc", m.IssueFullDsc)
						sqlUpdate.Parameters.AddWithValue("@Status", m.Status)
						' Dates are stored as "yyyy-MM-dd HH:mm" text, so seconds and fractions
						' are dropped.
						sqlUpdate.Parameters.AddWithValue("@DateCreated", String.Format("{0:yyyy-MM-dd HH:mm}", m.DateCreated))
						sqlUpdate.Parameters.AddWithValue("@DateExpected", ProxyHelper.SetSQLiteNullable(m.DateExpected, "DateTime"))
						sqlUpdate.Parameters.AddWithValue("@DateResolved", ProxyHelper.SetSQLiteNullable(m.DateResolved, "DateTime"))
						sqlUpdate.Parameters.AddWithValue("@DateRead", ProxyHelper.SetSQLiteNullable(m.DateRead, "DateTime"))
						sqlUpdate.Parameters.AddWithValue("@Archive", m.Archive)
						' This branch decides whether the local row counts as matching the server
						' (ModifiedDateTime NULL) or as changed locally (ModifiedDateTime set to
						' now).
						If RecordInSync Then
							sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
						Else
							sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
							sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
						End If
						Await sqlUpdate.ExecuteNonQueryAsync()
					Catch ex As Exception
						replyContext.Success = False
						replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
						Return replyContext
					End Try
				Else
					' Perform local insert
					Try
						sqlInsert.Parameters.Clear()
						sqlInsert.Parameters.AddWithValue("@IssueKnown", m.IssueKnown.ToString)
						sqlInsert.Parameters.AddWithValue("@IssueDsc", m.IssueDsc)
						sqlInsert.Parameters.AddWithValue("@IssueFullDsc", m.IssueFullDsc)
						sqlInsert.Parameters.AddWithValue("@Status", m.Status)
						sqlInsert.Parameters.AddWithValue("@DateCreated", String.Format("{0:yyyy-MM-dd HH:mm}", m.DateCreated))
						sqlInsert.Parameters.AddWithValue("@DateExpected", ProxyHelper.SetSQLiteNullable(m.DateExpected, "DateTime"))
						sqlInsert.Parameters.AddWithValue("@DateResolved", ProxyHelper.SetSQLiteNullable(m.DateResolved, "DateTime"))
						sqlInsert.Parameters.AddWithValue("@DateRead", ProxyHelper.SetSQLiteNullable(m.DateRead, "DateTime"))
						sqlInsert.Parameters.AddWithValue("@Archive", m.Archive)
						If RecordInSync Then
							sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
						Else
							sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
							sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
						End If
						Await sqlInsert.ExecuteNonQueryAsync()
					Catch ex As Exception
						replyContext.Success = False
						replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
						replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
						' An insert failure ends the loop instead of returning. Control then falls
						' through to the final Return with Success False.
						Exit For
					End Try
				End If
			Next
		Catch ex As Exception
			' Catches failures outside the per-command handlers. It attaches the connection string
			' instead of a command dump.
			replyContext.Success = False
			replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
			replyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
		Finally
			' Runs on every exit from the Try, including the early Returns inside the loop.
			sqlSelect.Dispose()
			sqlUpdate.Dispose()
			sqlInsert.Dispose()
		End Try

		Return replyContext

	End Function

	''' <summary>
	''' With RecordInSync True the row is removed outright. Otherwise it is soft-deleted by setting
	''' RecordDeleted to 1, which both lookup methods filter out. An unknown ID changes no rows and
	''' still reports success.
	''' </summary>
	Public Async Function DeleteIssueKnownToSyncAsync(ByVal RecordInSync As Boolean, ByVal IssueKnown As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		'Check that the local database has a tblIssueKnown table
		Dim reply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		If Not reply.Success Then
			Return reply.ToServerReplyContext
		End If

		' Setup the SQL commands
		Dim tableName As String = "tblIssueKnown"
		If UseMasterDatabase Then tableName = tableName & "Master"
		' A new reply context is taken as success unless one of the catches below marks it failed.
		Dim replyContext As New ServerReplyContext
		If RecordInSync Then
			Using cmdSQL As New SqliteCommand("Delete from " & tableName & " where [IssueKnown] = @IssueKnown", LocalDatabase.LocalDatabaseConnection)
				cmdSQL.CommandType = CommandType.Text
				Try
					cmdSQL.Parameters.AddWithValue("@IssueKnown", IssueKnown.ToString)
					Await cmdSQL.ExecuteNonQueryAsync()
				Catch ex As Exception
					replyContext.Success = False
					replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSQL)
				End Try
			End Using
		Else
			' Setup the Update SQL command
			Using cmdSQL As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [IssueKnown] = @IssueKnown", LocalDatabase.LocalDatabaseConnection)
				cmdSQL.CommandType = CommandType.Text
				Try
					cmdSQL.Parameters.AddWithValue("@IssueKnown", IssueKnown.ToString)
					Await cmdSQL.ExecuteNonQueryAsync()
				Catch ex As Exception
					replyContext.Success = False
					replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSQL)
				End Try
			End Using
		End If
		Return replyContext
	End Function

	''' <summary>
	''' Deletes or soft-deletes a batch with a single statement, using the same RecordInSync rule as
	''' the single-record delete.
	''' </summary>
	Public Async Function DeleteIssueKnownListToSyncAsync(ByVal RecordInSync As Boolean,
											ByVal syncIssueKnownGuids As List(Of Guid),
											Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		'Check that the local database has a tblIssueKnown table
		Dim reply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		If Not reply.Success Then
			Return reply.ToServerReplyContext
		End If

		' Setup the SQL commands
		Dim tableName As String = "tblIssueKnown"
		If UseMasterDatabase Then tableName = tableName & "Master"
		' Builds a quoted, comma-separated list. Example: two GUIDs a and b give 'a','b', which is
		' placed inside the In (...) clause.
		Dim GuidList As String = ""
		For Each IssueKnown As Guid In syncIssueKnownGuids
			If GuidList <> "" Then GuidList &= ","
			GuidList &= "'" & IssueKnown.ToString & "'"
		Next

		Dim replyContext As New ServerReplyContext
		If RecordInSync Then
			Using cmdSQL As New SqliteCommand("Delete from " & tableName & " where [IssueKnown] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
				cmdSQL.CommandType = CommandType.Text
				Try
					Await cmdSQL.ExecuteNonQueryAsync()
				Catch ex As Exception
					replyContext.Success = False
					replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSQL)
				End Try
			End Using
		Else
			' Setup the Update SQL command
			Using cmdSQL As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [IssueKnown] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
				cmdSQL.CommandType = CommandType.Text
				Try
					Await cmdSQL.ExecuteNonQueryAsync()
				Catch ex As Exception
					replyContext.Success = False
					replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSQL)
				End Try
			End Using
		End If
		Return replyContext
	End Function

#End Region

#Region "Lookups"

	''' <summary>
	''' Reads all non-deleted local rows, optionally filtered by Predicate. Predicate is raw SQL
	''' placed inside parentheses and ANDed with the RecordDeleted filter, so it must use this
	''' table's column names.
	''' </summary>
	Public Async Function IssueKnownLookupAsync(Optional ByVal Predicate As String = "",
														Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKIssueKnownModel))

		Dim context As ServerLKModelListReplyContext(Of LKIssueKnownModel) = New ServerLKModelListReplyContext(Of LKIssueKnownModel)

		'Check that the local database has a tblIssueKnown table
		Dim replyValidate As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

		Dim tableName As String = "tblIssueKnown"
		If UseMasterDatabase Then tableName = tableName & "Master"

		If replyValidate.Success Then
			Dim sqlCmd As String = ""
			Dim sort As String

			'Check if the sort order has been over written
			sort = Me.GetLookupListSortOrder()
			If sort = "" Then
				sort = "order by " & tableName & ".IssueDsc"
			End If

			sqlCmd = Me.LookupSQL(UseMasterDatabase)
			If Predicate = "" Then
				' Example with no predicate: "Select * from tblIssueKnown where
				' tblIssueKnown.RecordDeleted = 0 order by tblIssueKnown.IssueDsc".
				sqlCmd = sqlCmd & " where " & tableName & ".RecordDeleted = 0 " & sort
			Else
				sqlCmd &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & sort
			End If

			' The command is created outside the Try but disposed in its Finally, so it is
			' released on both success and failure.
			Dim cmdSQL As New SqliteCommand(sqlCmd, LocalDatabase.LocalDatabaseConnection)

			Try

				cmdSQL.CommandType = CommandType.Text
				Using sdr As SqliteDataReader = Await cmdSQL.ExecuteReaderAsync()
					While sdr.Read()
						' Each row goes through the shared ReadLookup, so any change to the column
						' mapping applies to both lookup methods.
						Dim model As LKIssueKnownModel = IssueKnownProxy.ReadLookup(sdr)
						context.ModelList.Add(model)
					End While
				End Using
				Return context

			Catch ex As Exception
				context.Success = False
				context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSQL)
				Return context
			Finally
				cmdSQL.Dispose()
			End Try
		Else
			' A validation failure returns an empty list with the validation error and runs no
			' query.
			context.Success = False
			context.ErrorContext = replyValidate.ErrorContext
			Return context
		End If
	End Function

	''' <summary>
	''' Fetches one non-deleted row by key. When no row matches, the reply keeps its default Model
	''' and is not marked as failed.
	''' </summary>
	Public Async Function IssueKnownLookupItemAsync(ByVal ID As System.Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKIssueKnownModel))
		Dim replyValidate As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

		Dim tableName As String = "tblIssueKnown"
		If UseMasterDatabase Then tableName = tableName & "Master"

		If replyValidate.Success Then
			Dim context As New ServerLKModelReplyContext(Of LKIssueKnownModel)
			' The ID is placed as quoted text to match the text key column. The table-qualified
			' RecordDeleted filter hides soft-deleted rows.
			Dim cmdSQL As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where IssueKnown = '{0}' and " & tableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

			Try
				cmdSQL.CommandType = CommandType.Text
				Using sdr As SqliteDataReader = Await cmdSQL.ExecuteReaderAsync()

					While sdr.Read()
						Dim model As LKIssueKnownModel = IssueKnownProxy.ReadLookup(sdr)
						' The primary key means at most one row can match, so this assignment runs
						' no more than once.
						context.Model = model
					End While
				End Using
				Return context
			Catch ex As Exception
				context.Success = False
				context.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				context.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSQL)
				Return context
			Finally
				cmdSQL.Dispose()
			End Try
		Else
			' The validation failure is returned directly, without a query being built.
			Return New ServerLKModelReplyContext(Of LKIssueKnownModel) With {.Success = False, .ErrorContext = replyValidate.ErrorContext}
		End If

	End Function

#End Region

#End Region

End Class
