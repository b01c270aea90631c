Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ExamSessionSubjectProxy
	Inherits TortenixBaseProxy
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		UseMasterDatabase = UseMaster
	End Sub

#Region "SQLite Functions"
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
		Dim RC As New ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}
		Dim TableName As String = "tblExamSessionSubject"
		If UseMasterDatabase Then TableName &= "Master"
		Using DBC As DatabaseConnection = New DatabaseConnection()
			Dim NewVersion As Integer = 1

			Dim OldVersion = LocalDatabase.GetLocalObjectVersionNo(TableName, DBC.Connection)
			If OldVersion.Success = False Then
				RC = OldVersion.AsServerObjectReplyContext(False)
				Return RC
			End If
			Dim TableExists = LocalDatabase.TableExists(TableName, DBC.Connection)
			If TableExists.Success = False Then
				Return TableExists
			End If

			If OldVersion.ReplyObject <> NewVersion OrElse TableExists.ReplyObject = False Then
				If TableExists.ReplyObject Then
					Dim DropRC = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DBC.Connection)
					If DropRC.Success = False Then
						RC.Success = False
						RC.ErrorContext = DropRC.ErrorContext
						Return RC
					End If
				End If

				Dim CreateList = ExamSessionSubjectModel.GetCreateSQLite(UseMasterDatabase)
				For Each SQL In CreateList
					Dim CreateRC = LocalDatabase.ExecuteLocalSQL(SQL, DBC.Connection)
					If CreateRC.Success = False Then
						RC.Success = False
						RC.ErrorContext = CreateRC.ErrorContext
						Return RC
					End If
				Next
				RC.ReplyObject = False
			End If
		End Using

		Return RC
	End Function

	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKExamSessionSubjectModel
		Return New LKExamSessionSubjectModel With {
			.ExamSessionSubject = Guid.Parse(CType(sdr("ExamSessionSubject"), String)),
			.ExamSession = Guid.Parse(CType(sdr("ExamSession"), String)),
			.Subject = Guid.Parse(CType(sdr("Subject"), String))
		}
	End Function

	Public Function LookupSQL() As String
		Dim TableName As String = "tblExamSessionSubject"
		If UseMasterDatabase Then TableName &= "Master"

		Dim SQL = "Select * from " & TableName & ""
		Return SQL
	End Function

	REM Basic sqLite update
	Public Async Function UpdateExamSessionSubjectToSyncAsync(ByVal RecordInSync As Boolean, ByVal ExamSessionSubjectModel As ExamSessionSubjectModel) As Task(Of ServerReplyContext)
		Dim ReplyContext = Await UpdateExamSessionSubjectListToSyncAsync(RecordInSync, New List(Of ExamSessionSubjectModel) From {ExamSessionSubjectModel})
		Return ReplyContext
	End Function


	Public Async Function UpdateExamSessionSubjectListToSyncAsync(ByVal RecordInSync As Boolean, ByVal ExamSessionSubjectModels As List(Of ExamSessionSubjectModel)) As Task(Of ServerReplyContext)
		Dim RC As New ServerReplyContext()
		Dim TableName As String = "tblExamSessionSubject"
		If UseMasterDatabase Then TableName &= "Master"
		Using DBC As DatabaseConnection = New DatabaseConnection()
			Using Transaction = DBC.Connection.BeginTransaction(True)
				Dim sqlSelect As SqliteCommand = New SqliteCommand("Select [ExamSessionSubject] from " & TableName & " where ExamSessionSubject = @ExamSessionSubject", DBC.Connection, Transaction)
				sqlSelect.CommandType = CommandType.Text

				Dim sqlUpdate As SqliteCommand = New SqliteCommand("Update " & TableName & " Set [ExamSessionSubject] = @ExamSessionSubject,[ExamSession] = @ExamSession,[Subject] = @Subject,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamSessionSubject]= @ExamSessionSubject", DBC.Connection, Transaction)
				sqlUpdate.CommandType = CommandType.Text

				Dim sqlInsert As SqliteCommand = New SqliteCommand("Insert into " & TableName & "([ExamSessionSubject],[ExamSession],[Subject],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamSessionSubject,@ExamSession,@Subject,@ModifiedDateTime,@LastSyncDateTime,0)", DBC.Connection, Transaction)
				sqlInsert.CommandType = CommandType.Text

				Try
					For Each ExamSessionSubject In ExamSessionSubjectModels
						Dim Exists As Boolean = False
						sqlSelect.Parameters.Clear()
						sqlSelect.Parameters.AddWithValue("@ExamSessionSubject", ExamSessionSubject.ExamSessionSubject.ToString)
						Try
							Dim sdr = Await sqlSelect.ExecuteReaderAsync()
							Using (sdr)
								Do While sdr.Read
									Exists = True
								Loop
							End Using
						Catch ex As Exception
							RC.Success = False
							RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
							RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlSelect)
							Return RC
						End Try

						If Exists = True Then
							sqlUpdate.Parameters.Clear()
							Try
								sqlUpdate.Parameters.AddWithValue("@ExamSessionSubject", ExamSessionSubject.ExamSessionSubject.ToString)
								sqlUpdate.Parameters.AddWithValue("@ExamSession", ExamSessionSubject.ExamSession.ToString)
								sqlUpdate.Parameters.AddWithValue("@Subject", ExamSessionSubject.Subject.ToString)
								If RecordInSync Then
									sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
								Else
									sqlUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
									sqlUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ExamSessionSubject.LastSyncDateTime))
								End If
								Await sqlUpdate.ExecuteNonQueryAsync
							Catch ex As Exception
								RC.Success = False
								RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
								RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdate)
								Return RC
							End Try
						Else
							Try
								sqlInsert.Parameters.Clear()
								sqlInsert.Parameters.AddWithValue("@ExamSessionSubject", ExamSessionSubject.ExamSessionSubject.ToString)
								sqlInsert.Parameters.AddWithValue("@ExamSession", ExamSessionSubject.ExamSession.ToString)
								sqlInsert.Parameters.AddWithValue("@Subject", ExamSessionSubject.Subject.ToString)

								If RecordInSync Then
									sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
								Else
									sqlInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
									sqlInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ExamSessionSubject.LastSyncDateTime))
								End If
								Await sqlInsert.ExecuteNonQueryAsync
							Catch ex As Exception
								RC.Success = False
								RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
								RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlInsert)
								Return RC
							End Try
						End If
					Next
				Catch ex As Exception
					RC.Success = False
					RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					RC.ErrorContext.AdditionalInformation = "Connection String : " & DBC.Connection.ConnectionString
					Return RC
				End Try

				Transaction.Commit()
			End Using
		End Using

		Return RC
	End Function

	Public Async Function DeleteExamSessionSubjectToSyncAsync(ByVal RecordInSync As Boolean, ByVal ExamSessionSubject As Guid) As Task(Of ServerReplyContext)
		Dim RC As New ServerReplyContext()
		Dim TableName As String = "tblExamSessionSubject"
		If UseMasterDatabase Then TableName &= "Master"
		Using DBC As DatabaseConnection = New DatabaseConnection()
			Using Transaction = DBC.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using sqlRealDelete As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [ExamSessionSubject] = @ExamSessionSubject", DBC.Connection, Transaction)
						sqlRealDelete.CommandType = CommandType.Text
						Try
							sqlRealDelete.Parameters.AddWithValue("@ExamSessionSubject", ExamSessionSubject.ToString)
							Await sqlRealDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							RC.Success = False
							RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
							RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlRealDelete)
						End Try
					End Using
				Else
					Using sqlFlagDelete As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamSessionSubject] = @ExamSessionSubject", DBC.Connection, Transaction)
						sqlFlagDelete.CommandType = CommandType.Text
						Try
							sqlFlagDelete.Parameters.AddWithValue("@ExamSessionSubject", ExamSessionSubject.ToString)
							Await sqlFlagDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							RC.Success = False
							RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
							RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlFlagDelete)
						End Try
					End Using
				End If

				Transaction.Commit()
			End Using
		End Using
		Return RC
	End Function

	Public Async Function DeleteExamSessionSubjectListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamSessionSubjectGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim RC As New ServerReplyContext()
		Dim TableName As String = "tblExamSessionSubject"
		If UseMasterDatabase Then TableName &= "Master"

		Dim sSQL = ""
		For Each syncExamSessionSubjectGuid As Guid In syncExamSessionSubjectGuids
			If sSQL <> "" Then sSQL &= ","
			sSQL &= "'" & syncExamSessionSubjectGuid.ToString & "'"
		Next

		Using DBC As DatabaseConnection = New DatabaseConnection()
			Using Transaction = DBC.Connection.BeginTransaction(True)
				If RecordInSync Then
					Using sqlRealDelete As SqliteCommand = New SqliteCommand("Delete from " & TableName & " where [ExamSessionSubject] In (" & sSQL & ")", DBC.Connection, Transaction)
						sqlRealDelete.CommandType = CommandType.Text
						Try
							Await sqlRealDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							RC.Success = False
							RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
							RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlRealDelete)
						End Try
					End Using
				Else
					Using sqlFlagDelete As SqliteCommand = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ExamSessionSubject] In (" & sSQL & ")", DBC.Connection, Transaction)
						sqlFlagDelete.CommandType = CommandType.Text
						Try
							Await sqlFlagDelete.ExecuteNonQueryAsync
						Catch ex As Exception
							RC.Success = False
							RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
							RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlFlagDelete)
						End Try
					End Using
				End If

				Transaction.Commit()
			End Using
		End Using
		Return RC
	End Function

	Public Async Function ExamSessionSubjectLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKExamSessionSubjectModel))
		Dim RC As New ServerLKModelListReplyContext(Of LKExamSessionSubjectModel)
		Dim ExamSessionSubjects As New List(Of LKExamSessionSubjectModel)

		Dim TableName As String = "tblExamSessionSubject"
		If UseMasterDatabase Then TableName &= "Master"

		Dim SQL = ""
		Dim OrderBy = GetLookupListSortOrder()

		If OrderBy = "" Then OrderBy = "order by " & TableName & ".ExamSession"

		SQL = LookupSQL()
		If Predicate = "" Then
			SQL &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
		Else
			SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
		End If

		Using DBC As DatabaseConnection = New DatabaseConnection()
			Using cmd As SqliteCommand = New SqliteCommand(SQL, DBC.Connection)
				Try
					cmd.CommandType = CommandType.Text
					Dim sdr = Await cmd.ExecuteReaderAsync()
					Using (sdr)
						Do While sdr.Read
							ExamSessionSubjects.Add(ReadLookup(sdr))
						Loop
					End Using
					RC.ModelList = ExamSessionSubjects
					Return RC
				Catch ex As Exception
					RC.Success = False
					RC.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
					RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					Return RC
				End Try
			End Using
		End Using
	End Function

	Public Async Function ExamSessionSubjectLookupItemAsync(ByVal ExamSessionSubject As Guid) As Task(Of ServerLKModelReplyContext(Of LKExamSessionSubjectModel))

		Dim RC As New ServerLKModelReplyContext(Of LKExamSessionSubjectModel)

		Dim TableName As String = If(Me.UseMasterDatabase, "tblExamSessionSubjectMaster", "tblExamSessionSubject")
		Dim ReplyContext = Await ExamSessionSubjectLookupAsync(String.Format(TableName & ".ExamSessionSubject = '{0}'", ExamSessionSubject))
		If ReplyContext.Success Then
			RC.Model = ReplyContext.ModelList.FirstOrDefault
		Else
			RC.SetError(ReplyContext.ErrorContext, "")
		End If
		Return RC
	End Function


	Public Async Function ExamSessionSubjectLookupByExamSessionAsync(ByVal ExamSession As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionSubjectModel))

		Dim TableName As String = If(Me.UseMasterDatabase, "tblExamSessionSubjectMaster", "tblExamSessionSubject")
		Dim ReplyContext = Await ExamSessionSubjectLookupAsync(String.Format("{0}.ExamSession = '{1}'", TableName, ExamSession))
		Return ReplyContext
	End Function
	Public Async Function ExamSessionSubjectLookupBySubjectAsync(ByVal Subject As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamSessionSubjectModel))

		Dim TableName As String = If(Me.UseMasterDatabase, "tblExamSessionSubjectMaster", "tblExamSessionSubject")
		Dim ReplyContext = Await ExamSessionSubjectLookupAsync(String.Format("{0}.Subject = '{1}'", TableName, Subject))
		Return ReplyContext
	End Function
#End Region

#Region "API Calls"
	Public Async Function GetExamSessionSubjectModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ExamSessionSubjectModel))
		Dim Parameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await GetModelListAsync(Of ExamSessionSubjectModel)("ExamSessionSubject/GetExamSessionSubjectModelList", Parameters).ConfigureAwait(False)
	End Function

	Public Async Function GetExamSessionSubjectModelAsync(ByVal ExamSessionSubject As Guid) As Task(Of ServerModelReplyContext(Of ExamSessionSubjectModel))
		Dim Parameters = String.Format("ExamSessionSubject={0}", ExamSessionSubject)
		Return Await GetModelAsync(Of ExamSessionSubjectModel)("ExamSessionSubject", Parameters).ConfigureAwait(False)
	End Function

	Public Async Function GetExamSessionSubjectModelListByExamSessionAsync(ByVal ExamSession As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionSubjectModel))
		Dim Parameters = String.Format("ExamSession={0}", ExamSession)
		Return Await GetModelListAsync(Of ExamSessionSubjectModel)("ExamSessionSubject/GetExamSessionSubjectModelListByExamSession", Parameters).ConfigureAwait(False)
	End Function
	Public Async Function GetExamSessionSubjectModelListBySubjectAsync(ByVal Subject As Guid) As Task(Of ServerModelListReplyContext(Of ExamSessionSubjectModel))
		Dim Parameters = String.Format("Subject={0}", Subject)
		Return Await GetModelListAsync(Of ExamSessionSubjectModel)("ExamSessionSubject/GetExamSessionSubjectModelListBySubject", Parameters).ConfigureAwait(False)
	End Function

	Public Async Function UpdateExamSessionSubjectModelAsync(ByVal ExamSessionSubjectModel As ExamSessionSubjectModel) As Task(Of ServerReplyContext)
		Dim RC As ServerReplyContext = Await UpdateModelAsync("ExamSessionSubject", ExamSessionSubjectModel).ConfigureAwait(False)
		If RC.Success Then
			ExamSessionSubjectModel.AcceptAllChanges()
		End If
		Return RC
	End Function

	Public Async Function UpdateExamSessionSubjectModelListAsync(ByVal ExamSessionSubjectModels As List(Of ExamSessionSubjectModel)) As Task(Of ServerReplyContext)
		If ExamSessionSubjectModels.Count > 0 Then
			Dim ModifiedModels As List(Of ExamSessionSubjectModel) = ExamSessionSubjectModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
			Dim RC = Await UpdateModelListAsync("ExamSessionSubject", ModifiedModels).ConfigureAwait(False)
			If RC.Success Then
				For Each mdl As BaseModel In ModifiedModels
					mdl.AcceptAllChanges()
				Next
			End If
			Return RC
		Else
			Return New ServerReplyContext
		End If
	End Function
	Public Async Function GetExamSessionSubjectToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As Xperios.Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ExamSessionSubjectModel))
		Return Await GetToSyncAsync(Of ExamSessionSubjectModel)("ExamSessionSubject", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function
#End Region
End Class
