Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Proxy class for Exam Board Grade Model
''' </summary>
Public Class ExamBoardGradeProxy
	Inherits TortenixBaseProxy
	Sub New()

	End Sub
	Sub New(ByVal APIKey As String)
		Me.APIKey = APIKey
	End Sub
	''' <summary>
	''' Ensures that the Local Table for this model exists and has the correct structure. If neccessary will create or update 
	''' the local table structure to support this model.
	''' </summary>
	Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
		Dim LocalReply As New ServerObjectReplyContext(Of Boolean)
		LocalReply.ReplyObject = True  'Be Positive
		Dim TableName As String = "tblExamBoardGrade"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		If LocalDatabase.ValidatedObjectList.Contains(TableName) Then
			Return LocalReply
		End If
		Dim SchemaVersion = 1  'Version of local table as represented

		'Read in the version from PersistentData. If not exists will be created with defult value
		Dim VersionNoReply = LocalDatabase.GetLocalObjectVersionNo(TableName)
		If Not VersionNoReply.Success Then
			Return VersionNoReply.asServerObjectReplyContext(False)
		End If

		Dim CurrentLocalVersion = VersionNoReply.ReplyObject

		'Does the Current Version of the table, as defined within this table, meet the requirements of this model
		Dim TableExistsReply = LocalDatabase.TableExists(TableName)
		If Not TableExistsReply.Success Then
			Return TableExistsReply
		End If
		If CurrentLocalVersion <> SchemaVersion OrElse Not TableExistsReply.ReplyObject Then

			If TableExistsReply.ReplyObject Then 'Need to drop table to re-create new version.
				'Simple for this data as it is read only. Drop table but save version no
				Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
				If Not DropReply.Success Then
					LocalReply.Success = False
					LocalReply.ErrorContext = DropReply.ErrorContext
					Return LocalReply
				End If
			End If

			Dim SB As New Text.StringBuilder
			SB.AppendLine("CREATE TABLE " & TableName & "(")
			SB.AppendLine("  " & "[ExamBoardGrade] [text]  Not NULL Primary Key, " & "")
			SB.AppendLine("  " & "[ExamBoardGradeDsc] [nvarchar]  Not NULL, " & "")
			SB.AppendLine("  " & "[ExamBoard] [text]  Not NULL, " & "")
			SB.AppendLine("  " & "[Archive] [bit]  Not NULL, " & "")
			SB.AppendLine("  " & "[RecordDeleted] [boolean] NOT NULL, " & "")
			SB.AppendLine("  " & "[ModifiedDateTime] [datetime] NULL, " & "")
			SB.AppendLine("  " & "[LastSyncDateTime] [datetime] NULL)" & "") 'Last Column without comma

			Dim CreateReply = LocalDatabase.ExecuteLocalSQL(SB.ToString())
			If Not CreateReply.Success Then
				LocalReply.Success = False
				LocalReply.ErrorContext = CreateReply.ErrorContext
				Return LocalReply
			End If
			CreateReply = LocalDatabase.ExecuteLocalSQL("CREATE INDEX " & TableName & "_ExamBoard On " & TableName & " (ExamBoard)")
			If Not CreateReply.Success Then
				LocalReply.Success = False
				LocalReply.ErrorContext = CreateReply.ErrorContext
				Return LocalReply
			End If
			If CurrentLocalVersion = -1 Then
				CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values (@TableName,@VersionNo)", New SqliteParameter("@TableName", TableName), New SqliteParameter("@VersionNo", SchemaVersion))
				If Not CreateReply.Success Then
					LocalReply.Success = False
					LocalReply.ErrorContext = CreateReply.ErrorContext
					Return LocalReply
				End If
			Else
				'Updating version no for this table
				CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=@VersionNo where TableName = @TableName", New SqliteParameter("@TableName", TableName), New SqliteParameter("@VersionNo", SchemaVersion))
				If Not CreateReply.Success Then
					LocalReply.Success = False
					LocalReply.ErrorContext = CreateReply.ErrorContext
					Return LocalReply
				End If
			End If
			LocalReply.ReplyObject = False
		End If
		LocalDatabase.ValidatedObjectList.Add(TableName & "")
		Return LocalReply
	End Function

	''' <summary>
	''' Read a single record of ExamBoardGradeModel from a SqliteDataReader object 
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKExamBoardGradeModel
		Return New LKExamBoardGradeModel With {.ExamBoardGrade = Guid.Parse(sdr("ExamBoardGrade")), .ExamBoardGradeDsc = CStr(sdr("ExamBoardGradeDsc")), .ExamBoard = Guid.Parse(sdr("ExamBoard")), .Archive = CBool(sdr("Archive"))}
	End Function
	''' <summary>
	''' Get a string containing the SQL command required to select the lookup fields from the local database table
	''' </summary>
	Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
		Dim TableName As String = "tblExamBoardGrade"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If
		Return "Select * from " & TableName & ""
	End Function

	Public Async Function GetExamBoardGradeAsync(ByVal ExamBoardGrade As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ExamBoardGradeModel))
		Dim Parameters As String = String.Format("ExamBoardGrade={0}", ExamBoardGrade)
		Return Await GetAsync(Of ExamBoardGradeModel)("ExamBoardGrade", Parameters, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function GetExamBoardGradeByExamBoardAsync(ByVal ExamBoard As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamBoardGradeModel))
		Dim Parameters As String = String.Format("ExamBoard={0}", ExamBoard)
		Return Await GetListAsync(Of ExamBoardGradeModel)("ExamBoardGrade/GetExamBoardGradeByExamBoardAsync", Parameters, UseMaster).ConfigureAwait(False)
	End Function
	Public Async Function UpdateExamBoardGradeAsync(ByVal ExamBoardGradeModel As ExamBoardGradeModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		Dim LocalReply As ServerReplyContext = Await UpdateAsync(Of ExamBoardGradeModel)("ExamBoardGrade", ExamBoardGradeModel, UseMaster).ConfigureAwait(False)
		If LocalReply.Success Then
			ExamBoardGradeModel.AcceptAllChanges()
		End If
		Return LocalReply
	End Function
	Public Async Function UpdateExamBoardGradeListAsync(ByVal ExamBoardGradeModels As List(Of ExamBoardGradeModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		If ExamBoardGradeModels.Count > 0 Then
			' Only added, modified or deleted models are sent, and only those have their changes accepted.
			Dim UpdateList As List(Of ExamBoardGradeModel) = ExamBoardGradeModels.Where(Function(m As ExamBoardGradeModel) m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim LocalReply As ServerReplyContext = Await UpdateListAsync(Of ExamBoardGradeModel)("ExamBoardGrade", UpdateList, UseMaster).ConfigureAwait(False)
			If LocalReply.Success Then
				For Each m As ExamBoardGradeModel In UpdateList
					m.AcceptAllChanges()
				Next
			End If
			Return LocalReply
		End If
		Return New ServerReplyContext
	End Function
	Public Async Function UpdateExamBoardGradeToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamBoardGradeModel As syncExamBoardGradeModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Return Await UpdateExamBoardGradeListToSyncAsync(RecordInSync, New List(Of syncExamBoardGradeModel) From {syncExamBoardGradeModel}, UseMasterDatabase)
	End Function
	Public Async Function UpdateExamBoardGradeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamBoardGradeModels As List(Of syncExamBoardGradeModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim LocalReply As New ServerReplyContext
		Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
		If Not ValidateLocalTableReply.Success Then
			Return ValidateLocalTableReply.ToServerReplyContext
		End If
		Dim TableName As String = "tblExamBoardGrade"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If
		Dim CheckCmd As New SqliteCommand("Select [ExamBoardGrade] from " & TableName & " where ExamBoardGrade = @ExamBoardGrade", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
		Dim UpdateCmd As New SqliteCommand("Update " & TableName & " Set [ExamBoardGrade] = @ExamBoardGrade,[ExamBoardGradeDsc] = @ExamBoardGradeDsc,[ExamBoard] = @ExamBoard,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamBoardGrade]= @ExamBoardGrade", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
		Dim InsertCmd As New SqliteCommand("Insert into " & TableName & "([ExamBoardGrade],[ExamBoardGradeDsc],[ExamBoard],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamBoardGrade,@ExamBoardGradeDsc,@ExamBoard,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
		Try
			For Each syncExamBoardGradeModel In syncExamBoardGradeModels
				Dim GUIDExists As Boolean = False
				If Not LocalDatabase.IsNewDatabase Then
					CheckCmd.Parameters.Clear()
					CheckCmd.Parameters.AddWithValue("@ExamBoardGrade", syncExamBoardGradeModel.ExamBoardGrade.ToString)
					Try
						Using sdr As SqliteDataReader = Await CheckCmd.ExecuteReaderAsync
							Do While sdr.Read
								GUIDExists = True
							Loop
						End Using
					Catch ex As Exception
						LocalReply.Success = False
						LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
						LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCmd)
						Return LocalReply
					End Try
				End If
				Dim Cmd As SqliteCommand = If(GUIDExists, UpdateCmd, InsertCmd)
				Cmd.Parameters.Clear()
				Try
					Cmd.Parameters.AddWithValue("@ExamBoardGrade", syncExamBoardGradeModel.ExamBoardGrade.ToString)
					Cmd.Parameters.AddWithValue("@ExamBoardGradeDsc", syncExamBoardGradeModel.ExamBoardGradeDsc)
					Cmd.Parameters.AddWithValue("@ExamBoard", syncExamBoardGradeModel.ExamBoard.ToString)
					Cmd.Parameters.AddWithValue("@Archive", syncExamBoardGradeModel.Archive)
					' In sync, ModifiedDateTime is cleared and LastSyncDateTime is stamped now; otherwise
					' ModifiedDateTime is stamped and the model's LastSyncDateTime is kept.
					If RecordInSync Then
						Cmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
						Cmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
					Else
						Cmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
						Cmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncExamBoardGradeModel.LastSyncDateTime))
					End If
					Await Cmd.ExecuteNonQueryAsync()
				Catch ex As Exception
					LocalReply.Success = False
					LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
					Return LocalReply
				End Try
			Next
		Catch ex As Exception
			LocalReply.Success = False
			LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
			LocalReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
		Finally
			CheckCmd.Dispose()
			UpdateCmd.Dispose()
			InsertCmd.Dispose()
		End Try
		Return LocalReply
	End Function
	Public Async Function DeleteExamBoardGradeToSyncAsync(ByVal RecordInSync As Boolean, ByVal ExamBoardGrade As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Return Await DeleteExamBoardGradeListToSyncAsync(RecordInSync, New List(Of Guid) From {ExamBoardGrade}, UseMasterDatabase)
	End Function
	Public Async Function DeleteExamBoardGradeListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamBoardGradeGuids As List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
		If Not ValidateLocalTableReply.Success Then
			Return ValidateLocalTableReply.ToServerReplyContext
		End If

		Dim TableName As String = "tblExamBoardGrade"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If

		Dim LocalReply As New ServerReplyContext
		If syncExamBoardGradeGuids.Count = 0 Then
			Return LocalReply
		End If
		' In sync, the rows are removed outright; otherwise they are only flagged RecordDeleted = 1,
		' which hides them from the lookups.
		Dim SQL As String
		If RecordInSync Then
			SQL = "Delete from " & TableName & " where [ExamBoardGrade] In ("
		Else
			SQL = "Update " & TableName & " Set RecordDeleted = 1 where [ExamBoardGrade] In ("
		End If
		Dim Cmd As New SqliteCommand With {.Connection = LocalDatabase.LocalDatabaseConnection, .CommandType = CommandType.Text}
		Using Cmd
			Dim ParameterNames As New List(Of String)
			For Each G In syncExamBoardGradeGuids
				Dim ParameterName As String = "@ExamBoardGrade" & ParameterNames.Count
				ParameterNames.Add(ParameterName)
				Cmd.Parameters.AddWithValue(ParameterName, G.ToString)
			Next
			Cmd.CommandText = SQL & String.Join(",", ParameterNames) & ")"
			Try
				Await Cmd.ExecuteNonQueryAsync()
			Catch ex As Exception
				LocalReply.Success = False
				LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
				LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Cmd)
			End Try
		End Using
		Return LocalReply
	End Function
	''' <summary>
	''' Get a list of ExamBoardGrades from the local database as a list of Lookup Models
	''' </summary> 
	Public Async Function ExamBoardGradeLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKExamBoardGradeModel))
		Dim LocalReply As New ServerLKModelListReplyContext(Of LKExamBoardGradeModel)
		Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
		Dim TableName As String = "tblExamBoardGrade"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If
		If ValidateLocalTableReply.Success Then
			Dim PredicateSQL As String = ""

			Dim SortOrder = GetLookupListSortOrder()
			If SortOrder = "" Then
				SortOrder = "order by " & TableName & ".ExamBoardGradeDsc"
			End If
			PredicateSQL = Me.LookupSQL(UseMasterDatabase)
			' Predicate is SQL from the caller, combined with the RecordDeleted filter.
			If Predicate = "" Then
				PredicateSQL &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
			Else
				PredicateSQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
			End If

			Dim SearchCmd As New SqliteCommand(PredicateSQL, LocalDatabase.LocalDatabaseConnection)
			Using SearchCmd

				Try
					SearchCmd.CommandType = CommandType.Text
					Using sdr As SqliteDataReader = Await SearchCmd.ExecuteReaderAsync
						Do While sdr.Read
							LocalReply.ModelList.Add(ReadLookup(sdr))
						Loop
					End Using
					Return LocalReply

				Catch ex As Exception
					LocalReply.Success = False
					LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
					LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SearchCmd)
					Return LocalReply
				End Try
			End Using
		End If
		LocalReply.Success = False
		LocalReply.ErrorContext = ValidateLocalTableReply.ErrorContext

		Return LocalReply

	End Function
	''' <summary>
	''' Get the ExamBoardGradeModel for the specificed Guid from the local database as a LookupListModel
	''' </summary>  
	Public Async Function ExamBoardGradeLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKExamBoardGradeModel))
		Dim ValidateLocalTableReply = ValidateLocalTable(UseMasterDatabase)
		If Not ValidateLocalTableReply.Success Then
			Return New ServerLKModelReplyContext(Of LKExamBoardGradeModel) With {.Success = False, .ErrorContext = ValidateLocalTableReply.ErrorContext}
		End If
		Dim TableName As String = "tblExamBoardGrade"
		If UseMasterDatabase Then
			TableName &= "Master"
		End If
		Dim LocalReply As New ServerLKModelReplyContext(Of LKExamBoardGradeModel)
		Dim SearchCmd As New SqliteCommand(Me.LookupSQL(UseMasterDatabase) & " where ExamBoardGrade = @ExamBoardGrade and " & TableName & ".RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
		Using SearchCmd
			Try
				SearchCmd.CommandType = CommandType.Text
				SearchCmd.Parameters.AddWithValue("@ExamBoardGrade", ID.ToString)
				Using sdr As SqliteDataReader = Await SearchCmd.ExecuteReaderAsync
					' ExamBoardGrade is the primary key, so at most one row matches; when none does,
					' Model is left unset.
					Do While sdr.Read
						LocalReply.Model = ReadLookup(sdr)
					Loop
				End Using
				Return LocalReply
			Catch ex As Exception
				LocalReply.Success = False
				LocalReply.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
				LocalReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SearchCmd)
				Return LocalReply
			End Try
		End Using
	End Function
End Class
