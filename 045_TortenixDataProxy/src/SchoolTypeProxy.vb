' Keeps school type records on a remote service and in a local SQLite table, named tblSchoolType
' or, for the master database, tblSchoolTypeMaster. Remote reads and updates go through the
' inherited GetListAsync, GetAsync, UpdateAsync and GetToSyncAsync helpers. Every method that
' touches the local table first calls ValidateLocalTable, which builds or rebuilds the table when
' its version in tblSyncTables is not 1. The sync methods then upsert rows, stamping either a sync
' time or a modified time. Deletes either remove rows or set RecordDeleted, and the lookups read
' only rows whose RecordDeleted is 0, through LookupSQL and ReadLookup.
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports Tortenix.Core
Public Class SchoolTypeProxy
	Inherits TortenixBaseProxy
	Sub New()

	End Sub
	''' <summary>
	''' Stores the key on the inherited APIKey member; the parameterless constructor above sets
	''' nothing.
	''' </summary>
	Sub New(ByVal APIKey As String)
		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' ReplyObject comes back True when the table was already at the current version. It comes back
	''' False when the table was just created or dropped and recreated, so its rows are gone. A
	''' failed database call copies its error into the reply.
	''' </summary>
	Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		Dim rst As New ServerObjectReplyContext(Of Boolean)
		rst.ReplyObject = True
		Dim TableName As String = "tblSchoolType"
		If UseMasterDatabase = True Then
			TableName += "Master"
		End If
		' The check runs once per table name per LocalDatabase list. The plain and Master tables
		' are cached separately, and a cached name returns True with no database work.
		If LocalDatabase.ValidatedObjectList.Contains(TableName) = True Then
			Return rst
		End If

		' Raising this number makes the next call drop and recreate the table, discarding every
		' local row in it.
		Dim DefinitionVersion As Integer = 1
		Dim TableVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
		If TableVersionNo.Success = False Then
			rst = TableVersionNo.asServerObjectReplyContext(False)
			Return rst
		End If
		Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
		If TableExists.Success = False Then
			Return TableExists
		End If
		' Rebuilds when the stored version differs or the table is missing. For example, a stored
		' version of 0 with an existing table leads to a drop, a create, setting VersionNo to 1,
		' and a False reply.
		If TableVersionNo.ReplyObject <> DefinitionVersion OrElse TableExists.ReplyObject = False Then
			If TableExists.ReplyObject = True Then
				Dim cdrp As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
				If cdrp.Success = False Then
					rst.Success = cdrp.Success
					rst.ErrorContext = cdrp.ErrorContext
					Return rst
				End If
			End If
			Dim SQL As New System.Text.StringBuilder
			' SchoolType is stored as the text form of a GUID; every writer passes Guid.ToString
			' and ReadLookup parses it back.
			SQL.AppendLine("CREATE TABLE " & TableName & "(")
			SQL.AppendLine("  [SchoolType] [text]  Not NULL Primary Key, ")
			SQL.AppendLine("  [SchoolTypeDsc] [nvarchar]  Not NULL, ")
			SQL.AppendLine("  [Archive] [bit]  Not NULL, ")
			SQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
			SQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
			SQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

			Dim ccrt = LocalDatabase.ExecuteLocalSQL(SQL.ToString)
			If ccrt.Success = False Then
				rst.Success = ccrt.Success
				rst.ErrorContext = ccrt.ErrorContext
				Return rst
			End If
			' The code treats a version of -1 as having no tblSyncTables row yet, so it inserts
			' one; any other value updates the existing row.
			If TableVersionNo.ReplyObject = -1 Then
				ccrt = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
				If ccrt.Success = False Then
					rst.Success = ccrt.Success
					rst.ErrorContext = ccrt.ErrorContext
					Return rst
				End If
			Else
				ccrt = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
				If ccrt.Success = False Then
					rst.Success = ccrt.Success
					rst.ErrorContext = ccrt.ErrorContext
					Return rst
				End If
			End If
			rst.ReplyObject = False
		End If
		' The name is cached only after every step succeeded; an early return leaves it uncached,
		' so the next call repeats the whole check.
		LocalDatabase.ValidatedObjectList.Add(TableName & "")
		Return rst
	End Function
	''' <summary>
	''' Maps one lookup row; Guid.Parse throws on text that is not a GUID. Both lookup methods call
	''' it inside a Try, so such a row becomes an error reply. The timestamp and RecordDeleted
	''' columns are not read.
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKSchoolTypeModel
		Dim dataItem As New LKSchoolTypeModel With {
				.SchoolType = Guid.Parse(CType(sdr("SchoolType"), String)),
				.SchoolTypeDsc = CType(sdr("SchoolTypeDsc"), String),
				.Archive = CType(sdr("Archive"), Boolean)
		}
		Return dataItem
	End Function
	''' <summary>
	''' Returns the bare select with no filter or order; callers append their own where clause.
	''' </summary>
	Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
		Dim TableName As String = "tblSchoolType"
		If UseMasterDatabase = True Then
			TableName += "Master"
		End If

		Return "Select * from " & TableName & ""
	End Function

	Public Async Function GetSchoolTypeListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of SchoolTypeModel))
		' Booleans format as True or False, so a first page of 50 including archived rows gives
		' IncludeArchive=True&Offset=0&Take=50.
		Dim ParameterString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await GetListAsync(Of SchoolTypeModel)("SchoolType/GetSchoolTypeListAsync", ParameterString, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function GetSchoolTypeAsync(SchoolType As System.Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of SchoolTypeModel))
		Dim ParameterString As String = String.Format("SchoolType={0}", SchoolType)
		Return Await GetAsync(Of SchoolTypeModel)("SchoolType", ParameterString, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function UpdateSchoolTypeAsync(SchoolTypeModel As SchoolTypeModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		Dim cmd As ServerReplyContext = Await UpdateAsync("SchoolType", SchoolTypeModel, UseMaster).ConfigureAwait(False)
		' Accepting changes only on success leaves the model's pending changes in place when the
		' update fails.
		If cmd.Success = True Then
			SchoolTypeModel.AcceptAllChanges()
		End If
		Return cmd
	End Function
	Public Async Function GetSchoolTypeToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncSchoolTypeModel))
		' Whether the local table was just rebuilt (ReplyObject False) is passed on to
		' GetToSyncAsync. A validation failure becomes an error reply without any remote call.
		Dim vlt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If vlt.Success = True Then
			Return Await GetToSyncAsync(Of syncSchoolTypeModel)("SchoolType", vlt.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
		Else
			Dim rst As New ServerLKModelListReplyContext(Of syncSchoolTypeModel)
			rst.SetError(vlt.ErrorContext, "")
			Return rst
		End If

	End Function
	Public Async Function UpdateSchoolTypeToSyncAsync(RecordInSync As Boolean, syncSchoolTypeModel As syncSchoolTypeModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		' Wraps the single model in a one-item list so both entry points share the same upsert
		' logic.
		Return Await UpdateSchoolTypeListToSyncAsync(RecordInSync, New List(Of syncSchoolTypeModel) From {syncSchoolTypeModel}, UseMasterDatabase)
	End Function
	''' <summary>
	''' Upserts each model in list order: find by key, then update or insert. The three commands are
	''' built once and their parameters cleared per item. No transaction wraps the loop, so rows
	''' written before a failure stay written.
	''' </summary>
	Public Async Function UpdateSchoolTypeListToSyncAsync(RecordInSync As Boolean, syncSchoolTypeModels As List(Of syncSchoolTypeModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim vlt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If vlt.Success = False Then
			Return vlt.ToServerReplyContext()
		End If
		Dim TableName As String = "tblSchoolType"
		If UseMasterDatabase = True Then
			TableName += "Master"
		End If
		'---------------------------------------------build commands
		'check for primary key
		Dim cmdFind As New Microsoft.Data.Sqlite.SqliteCommand("Select [SchoolType] from " & TableName & " where SchoolType = @SchoolType", LocalDatabase.LocalDatabaseConnection)
		cmdFind.CommandType = Data.CommandType.Text
		Dim cmdUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set [SchoolType] = @SchoolType,[SchoolTypeDsc] = @SchoolTypeDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [SchoolType]= @SchoolType", LocalDatabase.LocalDatabaseConnection)
		cmdUpdate.CommandType = Data.CommandType.Text
		Dim cmdInsert As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName & "([SchoolType],[SchoolTypeDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@SchoolType,@SchoolTypeDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
		cmdInsert.CommandType = Data.CommandType.Text

		Dim rst As New ServerReplyContext With {
			.Success = True
		}
		Try
			For Each syncSchoolTypeModel In syncSchoolTypeModels

				Dim FoundRecord As Boolean = False
				' On a new database the find query is skipped and every model goes straight to
				' insert.
				If LocalDatabase.IsNewDatabase = True Then
					FoundRecord = False
				Else
					cmdFind.Parameters.Clear()
					cmdFind.Parameters.AddWithValue("@SchoolType", syncSchoolTypeModel.SchoolType.ToString)
					Try
						Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmdFind.ExecuteReaderAsync
							Do While sdr.Read
								FoundRecord = True
							Loop
						End Using
					Catch ex As Exception
						rst.Success = False
						rst.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
						rst.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdFind)
						Return rst
					End Try
				End If
				If FoundRecord = True Then
					cmdUpdate.Parameters.Clear()
					Try
						cmdUpdate.Parameters.AddWithValue("@SchoolType", syncSchoolTypeModel.SchoolType.ToString)
						cmdUpdate.Parameters.AddWithValue("@SchoolTypeDsc", syncSchoolTypeModel.SchoolTypeDsc)
						cmdUpdate.Parameters.AddWithValue("@Archive", syncSchoolTypeModel.Archive)

						' When RecordInSync is True the row counts as in sync: ModifiedDateTime is
						' cleared and LastSyncDateTime is set to now. Otherwise ModifiedDateTime
						' is now and LastSyncDateTime is copied from the model. Both are written
						' as year-month-day hour:minute text, so seconds are dropped.
						If RecordInSync = True Then
							cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
						Else
							cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
							cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncSchoolTypeModel.LastSyncDateTime))
						End If
						' The update leaves RecordDeleted alone, so a row already flagged as
						' deleted stays flagged after being rewritten.
						Await cmdUpdate.ExecuteNonQueryAsync
					Catch ex As Exception
						rst.Success = False
						rst.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
						rst.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
						Return rst
					End Try
				Else
					'First time, need to insert
					Try
						cmdInsert.Parameters.Clear()
						cmdInsert.Parameters.AddWithValue("@SchoolType", syncSchoolTypeModel.SchoolType.ToString)
						cmdInsert.Parameters.AddWithValue("@SchoolTypeDsc", syncSchoolTypeModel.SchoolTypeDsc)
						cmdInsert.Parameters.AddWithValue("@Archive", syncSchoolTypeModel.Archive)

						If RecordInSync = True Then
							cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
							cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
						Else
							cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
							cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncSchoolTypeModel.LastSyncDateTime))
						End If
						Await cmdInsert.ExecuteNonQueryAsync
					Catch ex As Exception
						rst.Success = False
						rst.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
						rst.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
						' Unlike the find and update failures, which return at once, this leaves
						' the loop and reaches the final return, so later models are skipped.
						Exit For
					End Try
				End If
			Next
		Catch ex As Exception
			' Catches failures outside the inner Try blocks, such as binding the find parameter,
			' and records the connection string instead of the command text.
			rst.Success = False
			rst.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
			rst.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
		Finally
			' Finally runs on the early returns as well, so the commands are disposed on every
			' exit path.
			cmdFind.Dispose()
			cmdUpdate.Dispose()
			cmdInsert.Dispose()
		End Try
		Return rst
	End Function
	Public Async Function DeleteSchoolTypeToSyncAsync(RecordInSync As Boolean, SchoolType As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		Dim vlt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If vlt.Success = False Then
			Return vlt.ToServerReplyContext()
		End If
		Dim TableName As String = "tblSchoolType"
		If UseMasterDatabase = True Then
			TableName += "Master"
		End If
		Dim rst As New ServerReplyContext
		' When RecordInSync is True the row is physically deleted. Otherwise it is kept and
		' flagged with RecordDeleted = 1, which hides it from both lookup methods.
		If RecordInSync = True Then
			Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [SchoolType] = @SchoolType", LocalDatabase.LocalDatabaseConnection)
			Using cmd
				cmd.CommandType = Data.CommandType.Text
				Try
					cmd.Parameters.AddWithValue("@SchoolType", SchoolType.ToString)
					Await cmd.ExecuteNonQueryAsync
				Catch ex As Exception
					' Errors are recorded in the reply rather than rethrown; Success is assigned
					' only on this failure path.
					rst.Success = False
					rst.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					rst.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		Else
			Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [SchoolType] = @SchoolType", LocalDatabase.LocalDatabaseConnection)
			Using cmd
				cmd.CommandType = Data.CommandType.Text
				Try
					cmd.Parameters.AddWithValue("@SchoolType", SchoolType.ToString)
					Await cmd.ExecuteNonQueryAsync
				Catch ex As Exception
					rst.Success = False
					rst.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					rst.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End If
		Return rst
	End Function
	''' <summary>
	''' Same two delete modes as the single-key method, applied to every GUID in one statement.
	''' </summary>
	Public Async Function DeleteSchoolTypeListToSyncAsync(RecordInSync As Boolean, syncSchoolTypeGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		Dim vlt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If vlt.Success = False Then
			Return vlt.ToServerReplyContext()
		End If
		Dim TableName As String = "tblSchoolType"
		If UseMasterDatabase = True Then
			TableName += "Master"
		End If
		' Builds a quoted, comma-separated list. For example, two GUIDs give 'guid1','guid2', and
		' an empty list leaves the string empty, giving In (). The GUID text form contains no
		' quotes, which is why it can be concatenated directly.
		Dim IDArray As String = ""
		For Each ID In syncSchoolTypeGuids
			If IDArray <> "" Then
				IDArray += ","
			End If
			IDArray += "'" & ID.ToString & "'"

		Next

		Dim rst As New ServerReplyContext
		If RecordInSync = True Then
			Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [SchoolType] In (" & IDArray & ")", LocalDatabase.LocalDatabaseConnection)
			Using cmd
				cmd.CommandType = Data.CommandType.Text
				Try
					Await cmd.ExecuteNonQueryAsync
				Catch ex As Exception
					rst.Success = False
					rst.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					rst.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		Else
			Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [SchoolType] In (" & IDArray & ")", LocalDatabase.LocalDatabaseConnection)
			Using cmd
				cmd.CommandType = Data.CommandType.Text
				Try
					Await cmd.ExecuteNonQueryAsync
				Catch ex As Exception
					rst.Success = False
					rst.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					rst.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End If
		Return rst
	End Function
	''' <summary>
	''' Predicate is raw SQL inserted into the where clause, and the RecordDeleted = 0 filter is
	''' always added. Rows come back in a non-empty sort order from GetLookupListSortOrder, or else
	''' by SchoolTypeDsc.
	''' </summary>
	Public Async Function SchoolTypeLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKSchoolTypeModel))
		Dim rst As New ServerLKModelListReplyContext(Of LKSchoolTypeModel)

		Dim vlt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		Dim TableName As String = "tblSchoolType"
		If UseMasterDatabase = True Then
			TableName += "Master"
		End If
		If vlt.Success = True Then
			Dim SQL As String = ""
			Dim OrderBy = GetLookupListSortOrder()
			If OrderBy = "" Then
				OrderBy = "order by " + TableName + ".SchoolTypeDsc"
			End If

			SQL = LookupSQL(UseMasterDatabase)
			If Predicate = "" Then
				SQL += " where " + TableName + ".RecordDeleted = 0 " + OrderBy
			Else
				' The parentheses keep an OR inside Predicate from escaping the filter. For
				' example, Predicate "Archive = 0" on the plain table gives: Select * from
				' tblSchoolType where (Archive = 0) and tblSchoolType.RecordDeleted = 0 order by
				' tblSchoolType.SchoolTypeDsc.
				SQL += " where (" + Predicate + ") and " + TableName + ".RecordDeleted = 0 " + OrderBy
			End If

			Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
			Using cmd
				Try
					cmd.CommandType = Data.CommandType.Text
					Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
						Do While sdr.Read
							rst.ModelList.Add(ReadLookup(sdr))
						Loop
					End Using
					' Returning from inside the Using still disposes cmd and the reader.
					Return rst
				Catch ex As Exception
					rst.Success = False
					rst.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					rst.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
				Return rst
			End Using
		Else
			' Unlike GetSchoolTypeToSyncAsync, a validation failure here still returns the empty
			' ModelList along with the copied error.
			rst.Success = False
			rst.ErrorContext = vlt.ErrorContext
		End If

		Return rst
	End Function
	''' <summary>
	''' Reads one non-deleted row by key. Because SchoolType is the primary key, at most one row
	''' matches, and the loop keeps the last one it reads. When nothing matches, Model is never
	''' assigned.
	''' </summary>
	Public Async Function SchoolTypeLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKSchoolTypeModel))
		Dim vlt As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If vlt.Success = False Then
			Return New ServerLKModelReplyContext(Of LKSchoolTypeModel) With {.Success = False, .ErrorContext = vlt.ErrorContext}
		End If
		Dim TableName As String = "tblSchoolType"
		If UseMasterDatabase = True Then
			TableName += "Master"
		End If
		Dim rst As New ServerLKModelReplyContext(Of LKSchoolTypeModel)
		' The GUID is formatted into the query text, quoted to match how the keys are stored.
		Dim cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) + " where SchoolType = '{0}' and " + TableName + ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
		Using cmd
			Try
				cmd.CommandType = Data.CommandType.Text
				Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
					Do While sdr.Read
						rst.Model = ReadLookup(sdr)
					Loop
				End Using
			Catch ex As Exception
				rst.Success = False
				rst.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
				rst.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
			End Try
		End Using

		Return rst
	End Function
End Class
