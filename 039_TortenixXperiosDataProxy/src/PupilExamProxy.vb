' Stores pupil exam records in a local SQLite table and reaches the remote service for the same
' records. Each local method picks tblPupilExam or tblPupilExamMaster from UseMasterDatabase at
' call time. The local methods rely on the table that ValidateLocalTable creates or rebuilds. The
' sync methods upsert server rows into that table or remove and flag deleted ones, and the lookup
' methods read rows with RecordDeleted = 0 through LookupSQL and ReadLookup. The model methods
' pass requests to base class helpers under "PupilExam" paths and never open the local table.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core

Public Class PupilExamProxy : Inherits TortenixBaseProxy

	''' <summary>
	''' Constructor
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Constructor
	''' </summary>
	Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
		' No explicit MyBase.New call appears here, so the base parameterless constructor runs
		' implicitly before these properties are set. UseUnauthorisedAPIService defaults to True
		' in this overload but to False in the Boolean-only overload.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
		Me.APIKey = APIKey
	End Sub

	''' <summary>
	''' Constructor
	''' </summary>
	Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
		' APIKey is not assigned here, so it keeps whatever value the base class gives it.
		Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
		Me.UseMasterDatabase = UseMaster
	End Sub

	''' <summary>
	''' Returns True in ReplyObject when the table already exists at the expected version, and False
	''' when it had to be created or rebuilt. A False result therefore means the table is now empty.
	''' </summary>
	Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

		Dim rc As New ServerObjectReplyContext(Of Boolean) With {
			.ReplyObject = True
		}

		Dim tableName = "tblPupilExam"

		If Me.UseMasterDatabase Then
			tableName &= "Master"
		End If

		Using dbc As New DatabaseConnection
			' The schema version this code expects. Any stored version that differs from it,
			' higher or lower, forces a drop and rebuild.
			Dim iVersionNo = 1

			Dim wiSVersionNo = LocalDatabase.GetLocalObjectVersionNo(tableName, dbc.Connection)
			If Not wiSVersionNo.Success Then
				' Turns the failed version reply into a Boolean reply with False, so its error
				' reaches the caller unchanged.
				Return wiSVersionNo.AsServerObjectReplyContext(False)
			End If
			Dim wbTExists = LocalDatabase.TableExists(tableName, dbc.Connection)
			If Not wbTExists.Success Then
				Return wbTExists
			End If

			' Worked cases: stored version 0 with the table present gives 0 <> 1, so the table is
			' dropped and recreated. Stored version 1 with the table missing goes straight to
			' creation. Stored version 1 with the table present skips the block and returns True.
			If wiSVersionNo.ReplyObject <> iVersionNo OrElse Not wbTExists.ReplyObject Then
				If wbTExists.ReplyObject Then

					' Dropping discards every local row in the table, including rows whose changes
					' have not yet been sent to the server.
					Dim wRc As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", dbc.Connection)
					If Not wRc.Success Then
						rc.Success = False
						rc.ErrorContext = wRc.ErrorContext
						Return rc
					End If

				End If

				' The statements run one by one with no transaction around them. The first failure
				' returns at once, and any statements that already ran stay applied.
				Dim wsSQL As List(Of String) = Models.PupilExamModel.GetCreateSQLite(Me.UseMasterDatabase)
				For Each sSQL As String In wsSQL
					Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sSQL, dbc.Connection)
					If Not createReply.Success Then
						rc.Success = False
						rc.ErrorContext = createReply.ErrorContext
						Return rc
					End If
				Next

				' Tells the caller the table was created from scratch, so it may need to load all
				' rows again.
				rc.ReplyObject = False
			End If

		End Using

		Return rc

	End Function

	''' <summary>
	''' Maps a row to a Lookup Model on a SQLiteDataReader
	''' </summary>
	Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Models.LKPupilExamModel

		' Column names must match the table that LookupSQL selects from with *. PupilExam, PupilID
		' and ExamBoard go through Guid.Parse and must hold GUID text. Only the two date columns
		' and TeacherID can be NULL, because only they go through ReadSQLiteNullable. The
		' remaining columns rely on implicit conversion from the reader's Object values.
		Return New Models.LKPupilExamModel With {
			.PupilExam = Guid.Parse(sdr("PupilExam")),
			.ExamCode = sdr("ExamCode"),
			.RetakeNo = sdr("RetakeNo"),
			.ExamFee = sdr("ExamFee"),
			.AccompanistFee = sdr("AccompanistFee"),
			.VenueFee = sdr("VenueFee"),
			.DateOfExam = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("DateOfExam"), "DateTime"),
			.TimeOfExam = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("TimeOfExam"), "DateTime"),
			.Length = sdr("Length"),
			.Notes = sdr("Notes"),
			.Accepted = sdr("Accepted"),
			.LevelAchieved = sdr("LevelAchieved"),
			.LastLetter = sdr("LastLetter"),
			.PupilID = Guid.Parse(sdr("PupilID")),
			.ExamBoard = Guid.Parse(sdr("ExamBoard")),
			.TeacherID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"), "Guid"),
			.Grade = sdr("Grade")
		}

	End Function

	''' <summary>
	''' The SQL for a Lookup
	''' </summary>
	Public Function LookupSQL() As String

		Dim tableName = "tblPupilExam"

		If Me.UseMasterDatabase Then
			tableName &= "Master"
		End If

		' Returns the bare select with no where or order clause. PupilExamLookupAsync appends both
		' of them.
		Return "Select * from " & tableName & ""

	End Function

	''' <summary>
	''' Gets PupilExam records to sync
	''' </summary>
	Public Async Function GetPupilExamToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of Models.PupilExamModel))
		' All paging, customer, owner and split-mode handling happens in the base class. This
		' method only supplies the entity name "PupilExam".
		Return Await MyBase.GetToSyncAsync(Of Models.PupilExamModel)("PupilExam", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Updates a PupilExam record to sync
	''' </summary>
	Public Async Function UpdatePupilExamToSyncAsync(ByVal RecordInSync As Boolean, ByVal PupilExamModel As Models.PupilExamModel) As Task(Of ServerReplyContext)
		' Wraps the single model in a one-item list so it goes through the same transaction and
		' upsert logic as a batch.
		Return Await UpdatePupilExamListToSyncAsync(RecordInSync, New List(Of Models.PupilExamModel) From {PupilExamModel})
	End Function

	''' <summary>
	''' Updates a list of PupilExam records to sync
	''' </summary>
	Public Async Function UpdatePupilExamListToSyncAsync(ByVal RecordInSync As Boolean, ByVal PupilExamModels As List(Of Models.PupilExamModel)) As Task(Of ServerReplyContext)

		' Upserts each model by primary key inside one transaction. A row that already exists is
		' updated and a missing row is inserted. Any failure returns early, and disposing the
		' uncommitted transaction undoes the whole batch. An empty list runs no commands and
		' commits an empty transaction.
		Dim rc As New ServerReplyContext

		Dim tableName = "tblPupilExam"

		If Me.UseMasterDatabase Then
			tableName &= "Master"
		End If

		Using dbc As New DatabaseConnection
			Using tr As SqliteTransaction = dbc.Connection.BeginTransaction(True)

				Try

					' The check, update and insert commands are built once and reused for every
					' model. Only their parameters change between iterations.
					Dim wsCheckCmdText As String = "Select [PupilExam] from " & tableName & " where PupilExam = @PupilExam"
					Dim wCheckCommand As New Microsoft.Data.Sqlite.SqliteCommand(wsCheckCmdText, dbc.Connection, tr)
					wCheckCommand.CommandType = Data.CommandType.Text

					Dim wsUpdateCmdText = "Update " & tableName & " Set [PupilExam] = @PupilExam,[ExamCode] = @ExamCode,[RetakeNo] = @RetakeNo,[ExamFee] = @ExamFee,[AccompanistFee] = @AccompanistFee,[VenueFee] = @VenueFee,[DateOfExam] = @DateOfExam,[TimeOfExam] = @TimeOfExam,[Length] = @Length,[Notes] = @Notes,[Accepted] = @Accepted,[LevelAchieved] = @LevelAchieved,[LastLetter] = @LastLetter,[PupilID] = @PupilID,[ExamBoard] = @ExamBoard,[TeacherID] = @TeacherID,[Grade] = @Grade,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [PupilExam]= @PupilExam"
					Dim wUpdateCommand As New Microsoft.Data.Sqlite.SqliteCommand(wsUpdateCmdText, dbc.Connection, tr)
					wUpdateCommand.CommandType = Data.CommandType.Text

					' New rows always start with RecordDeleted = 0. The update statement leaves
					' RecordDeleted alone, so a row that was flagged deleted stays flagged after
					' an update.
					Dim wsInsertCmdText = "Insert into " & tableName & "([PupilExam],[ExamCode],[RetakeNo],[ExamFee],[AccompanistFee],[VenueFee],[DateOfExam],[TimeOfExam],[Length],[Notes],[Accepted],[LevelAchieved],[LastLetter],[PupilID],[ExamBoard],[TeacherID],[Grade],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@PupilExam,@ExamCode,@RetakeNo,@ExamFee,@AccompanistFee,@VenueFee,@DateOfExam,@TimeOfExam,@Length,@Notes,@Accepted,@LevelAchieved,@LastLetter,@PupilID,@ExamBoard,@TeacherID,@Grade,@ModifiedDateTime,@LastSyncDateTime,0)"
					Dim wInsertCommand As New Microsoft.Data.Sqlite.SqliteCommand(wsInsertCmdText, dbc.Connection, tr)
					wInsertCommand.CommandType = Data.CommandType.Text

					For Each m As Models.PupilExamModel In PupilExamModels

						Dim wbRecordExists As Boolean = False

						' AddWithValue appends to the collection, so the parameters must be
						' cleared before each model. Otherwise the @PupilExam name would be added
						' twice.
						wCheckCommand.Parameters.Clear()

						wCheckCommand.Parameters.AddWithValue("@PupilExam", m.PupilExam.ToString)
						Try
							' Any returned row marks the record as existing. Because PupilExam is
							' the key, at most one row is expected.
							Using rdr As SqliteDataReader = Await wCheckCommand.ExecuteReaderAsync()
								Do While rdr.Read()
									wbRecordExists = True
								Loop
							End Using
						Catch checkex As Exception
							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(checkex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(wCheckCommand)
							Return rc
						End Try

						If wbRecordExists Then

							wUpdateCommand.Parameters.Clear()

							Try
								' GUIDs are stored in their default ToString text form. The lookup
								' predicates format GUIDs the same way, so text comparisons match.
								wUpdateCommand.Parameters.AddWithValue("@PupilExam", m.PupilExam.ToString)
								wUpdateCommand.Parameters.AddWithValue("@ExamCode", m.ExamCode)
								wUpdateCommand.Parameters.AddWithValue("@RetakeNo", m.RetakeNo)
								wUpdateCommand.Parameters.AddWithValue("@ExamFee", m.ExamFee)
								wUpdateCommand.Parameters.AddWithValue("@AccompanistFee", m.AccompanistFee)
								wUpdateCommand.Parameters.AddWithValue("@VenueFee", m.VenueFee)
								wUpdateCommand.Parameters.AddWithValue("@DateOfExam", Core.CoreFunctions.SetSQLiteNullable(m.DateOfExam, "DateTime"))
								wUpdateCommand.Parameters.AddWithValue("@TimeOfExam", Core.CoreFunctions.SetSQLiteNullable(m.TimeOfExam, "DateTime"))
								wUpdateCommand.Parameters.AddWithValue("@Length", m.Length)
								wUpdateCommand.Parameters.AddWithValue("@Notes", m.Notes)
								wUpdateCommand.Parameters.AddWithValue("@Accepted", m.Accepted)
								wUpdateCommand.Parameters.AddWithValue("@LevelAchieved", m.LevelAchieved)
								wUpdateCommand.Parameters.AddWithValue("@LastLetter", m.LastLetter)
								wUpdateCommand.Parameters.AddWithValue("@PupilID", m.PupilID.ToString)
								wUpdateCommand.Parameters.AddWithValue("@ExamBoard", m.ExamBoard.ToString)
								wUpdateCommand.Parameters.AddWithValue("@TeacherID", Core.CoreFunctions.SetSQLiteNullable(m.TeacherID, "Guid"))
								wUpdateCommand.Parameters.AddWithValue("@Grade", m.Grade)

								' When RecordInSync is True the row now matches the server, so
								' ModifiedDateTime is cleared and LastSyncDateTime is set to now.
								' When it is False the row is a local change: ModifiedDateTime is
								' set to now and the model's own LastSyncDateTime is kept.
								If RecordInSync Then
									wUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									' Timestamps are written as local-time text with millisecond
									' precision in the yyyy-MM-dd HH:mm:ss.fff pattern.
									wUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								Else
									wUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									wUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
								End If

								Await wUpdateCommand.ExecuteNonQueryAsync()
							Catch updateex As Exception
								rc.Success = False
								rc.ErrorContext = ProxyHelper.GetErrorContext(updateex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(wUpdateCommand)
								Return rc
							End Try

						Else

							Try
								wInsertCommand.Parameters.Clear()

								wInsertCommand.Parameters.AddWithValue("@PupilExam", m.PupilExam.ToString)
								wInsertCommand.Parameters.AddWithValue("@ExamCode", m.ExamCode)
								wInsertCommand.Parameters.AddWithValue("@RetakeNo", m.RetakeNo)
								wInsertCommand.Parameters.AddWithValue("@ExamFee", m.ExamFee)
								wInsertCommand.Parameters.AddWithValue("@AccompanistFee", m.AccompanistFee)
								wInsertCommand.Parameters.AddWithValue("@VenueFee", m.VenueFee)
								wInsertCommand.Parameters.AddWithValue("@DateOfExam", Core.CoreFunctions.SetSQLiteNullable(m.DateOfExam, "DateTime"))
								wInsertCommand.Parameters.AddWithValue("@TimeOfExam", Core.CoreFunctions.SetSQLiteNullable(m.TimeOfExam, "DateTime"))
								wInsertCommand.Parameters.AddWithValue("@Length", m.Length)
								wInsertCommand.Parameters.AddWithValue("@Notes", m.Notes)
								wInsertCommand.Parameters.AddWithValue("@Accepted", m.Accepted)
								wInsertCommand.Parameters.AddWithValue("@LevelAchieved", m.LevelAchieved)
								wInsertCommand.Parameters.AddWithValue("@LastLetter", m.LastLetter)
								wInsertCommand.Parameters.AddWithValue("@PupilID", m.PupilID.ToString)
								wInsertCommand.Parameters.AddWithValue("@ExamBoard", m.ExamBoard.ToString)
								wInsertCommand.Parameters.AddWithValue("@TeacherID", Core.CoreFunctions.SetSQLiteNullable(m.TeacherID, "Guid"))
								wInsertCommand.Parameters.AddWithValue("@Grade", m.Grade)

								' Same sync-state rule as the update branch, so an inserted row
								' ends up in the same state as an updated one.
								If RecordInSync Then
									wInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
									wInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
								Else
									wInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", Date.Now))
									wInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
								End If

								Await wInsertCommand.ExecuteNonQueryAsync()
							Catch insertex As Exception
								rc.Success = False
								rc.ErrorContext = ProxyHelper.GetErrorContext(insertex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
								rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(wInsertCommand)
								' Like a failed check or update, a failed insert returns before
								' the commit, and disposing the uncommitted transaction rolls
								' back the whole batch.
								Return rc
							End Try

						End If

					Next

				Catch sqlex As Exception
					' Catches failures outside the per-row handlers, such as building a command.
					' The connection string is recorded in place of the command text.
					rc.Success = False
					rc.ErrorContext = ProxyHelper.GetErrorContext(sqlex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					rc.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
					Return rc
				End Try

				' Reached only after a normal loop end. The early returns above skip it.
				tr.Commit()

			End Using

		End Using

		Return rc

	End Function

	''' <summary>
	''' Deletes a PupilExam record to sync
	''' </summary>
	Public Async Function DeletePupilExamToSyncAsync(ByVal RecordInSync As Boolean, ByVal PupilExam As Guid) As Task(Of ServerReplyContext)

		' Removes one record by key, either by deleting the row or by flagging it, depending on
		' RecordInSync. An unknown key affects no rows and still reports success.
		Dim rc As New ServerReplyContext

		Dim tableName = "tblPupilExam"

		If Me.UseMasterDatabase Then
			tableName &= "Master"
		End If

		Using wDBConn As New DatabaseConnection
			Using wSQLTrans As SqliteTransaction = wDBConn.Connection.BeginTransaction(True)

				' When the server already knows of the delete, the row is removed outright.
				' Otherwise RecordDeleted = 1 hides it from the lookups while keeping it for a
				' later sync.
				If RecordInSync Then
					Using wCmdDeleteRecord As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [PupilExam] = @PupilExam", wDBConn.Connection, wSQLTrans)
						wCmdDeleteRecord.CommandType = Data.CommandType.Text
						Try
							wCmdDeleteRecord.Parameters.AddWithValue("@PupilExam", PupilExam.ToString)
							Await wCmdDeleteRecord.ExecuteNonQueryAsync()
						Catch sqlex As Exception
							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(sqlex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(wCmdDeleteRecord)
						End Try
					End Using
				Else
					Using wCmdDeleteRecord As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [PupilExam] = @PupilExam", wDBConn.Connection, wSQLTrans)
						wCmdDeleteRecord.CommandType = Data.CommandType.Text
						Try
							wCmdDeleteRecord.Parameters.AddWithValue("@PupilExam", PupilExam.ToString)
							Await wCmdDeleteRecord.ExecuteNonQueryAsync()
						Catch sqlex As Exception
							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(sqlex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(wCmdDeleteRecord)
						End Try
					End Using
				End If

				' Commit runs whichever branch ran and whether or not the command threw. The
				' caller learns of a failure only through rc.
				wSQLTrans.Commit()

			End Using

		End Using

		Return rc

	End Function

	''' <summary>
	''' Deletes a list of PupilExam records to sync
	''' </summary>
	Public Async Function DeletePupilExamListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncPupilExamGuids As List(Of Guid)) As Task(Of ServerReplyContext)

		' Handles a batch in the same way as DeletePupilExamToSyncAsync, using one statement with
		' an IN list instead of one command per key.
		Dim rc As New ServerReplyContext

		Dim tableName = "tblPupilExam"

		If Me.UseMasterDatabase Then
			tableName &= "Master"
		End If

		' Builds the quoted, comma-separated list for the IN clause. For example, keys g1 and g2
		' give 'g1','g2'. The values are GUID text placed directly in the SQL rather than passed
		' as parameters.
		Dim salist As String = ""

		For Each wGuid As Guid In syncPupilExamGuids
			If salist <> "" Then salist &= ","
			salist &= "'" & wGuid.ToString & "'"
		Next

		Using wDBConn As New DatabaseConnection
			Using wSQLTrans As SqliteTransaction = wDBConn.Connection.BeginTransaction(True)

				If RecordInSync Then
					Using wCmdDeleteRecord As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [PupilExam] In (" & salist & ")", wDBConn.Connection, wSQLTrans)
						wCmdDeleteRecord.CommandType = Data.CommandType.Text
						Try
							Await wCmdDeleteRecord.ExecuteNonQueryAsync()
						Catch sqlex As Exception
							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(sqlex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(wCmdDeleteRecord)
						End Try
					End Using
				Else
					Using wCmdDeleteRecord As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [PupilExam] In (" & salist & ")", wDBConn.Connection, wSQLTrans)
						wCmdDeleteRecord.CommandType = Data.CommandType.Text
						Try
							Await wCmdDeleteRecord.ExecuteNonQueryAsync()
						Catch sqlex As Exception
							rc.Success = False
							rc.ErrorContext = ProxyHelper.GetErrorContext(sqlex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
							rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(wCmdDeleteRecord)
						End Try
					End Using
				End If

				' As in the single-record delete, commit runs even after a caught failure.
				wSQLTrans.Commit()

			End Using

		End Using

		Return rc

	End Function

	''' <summary>
	''' Gets PupilExam lookup records matching an optional predicate
	''' </summary>
	''' <param name="Predicate">SQL condition on the table</param>
	Public Async Function PupilExamLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of Models.LKPupilExamModel))

		' Returns non-deleted rows, optionally filtered by a raw SQL condition, sorted by the base
		' class order or by ExamCode. The Predicate is placed into the SQL verbatim, so its column
		' names must exist in the chosen table.
		Dim rc As New ServerLKModelListReplyContext(Of Models.LKPupilExamModel)
		Dim wsList As New List(Of Models.LKPupilExamModel)

		Dim tableName = "tblPupilExam"

		If Me.UseMasterDatabase Then
			tableName &= "Master"
		End If

		Dim wsWhere = ""
		' An empty sort order from the base class falls back to ordering by ExamCode.
		Dim wsSortOrder As String = Me.GetLookupListSortOrder

		If wsSortOrder = "" Then
			wsSortOrder = "order by " & tableName & ".ExamCode"
		End If

		wsWhere = Me.LookupSQL()

		If Predicate = "" Then
			wsWhere &= " where " & tableName & ".RecordDeleted = 0 " & wsSortOrder
		Else
			' The parentheses keep an OR inside the predicate from escaping the deleted filter.
			' For example, "a OR b" becomes "(a OR b) and tblPupilExam.RecordDeleted = 0 order by
			' ...".
			wsWhere &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & wsSortOrder
		End If

		Using wDBConn As New DatabaseConnection
			Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(wsWhere, wDBConn.Connection)
				Try
					cmd.CommandType = Data.CommandType.Text
					Using Loader As SqliteDataReader = Await cmd.ExecuteReaderAsync
						Do While Loader.Read
							wsList.Add(ReadLookup(Loader))
						Loop
					End Using

					' ModelList is assigned only after every row has been read. On an error it is
					' never set and rc carries the error context instead.
					rc.ModelList = wsList

				Catch sqex As Exception
					rc.Success = False
					rc.ErrorContext = ProxyHelper.GetErrorContext(sqex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End Using

		Return rc

	End Function

	''' <summary>
	''' Gets a PupilExam Lookup record for a given pupilexam Public Key
	''' </summary>
	Public Async Function PupilExamLookupItemAsync(ByVal PupilExam As Guid) As Task(Of ServerLKModelReplyContext(Of Models.LKPupilExamModel))

		Dim rc As New ServerLKModelReplyContext(Of Models.LKPupilExamModel)

		' Builds the same table name as PupilExamLookupAsync, so the qualified predicate matches
		' the table actually queried.
		Dim tableName = If(Me.UseMasterDatabase, "tblPupilExamMaster", "tblPupilExam")

		Dim wsPredicate As String = String.Format(tableName & ".PupilExam = '{0}'", PupilExam)
		Dim wrc As ServerLKModelListReplyContext(Of Models.LKPupilExamModel) = Await Me.PupilExamLookupAsync(wsPredicate)

		If wrc.Success Then
			' Gives Nothing when no row matches, and also when the only match is flagged deleted.
			rc.Model = wrc.ModelList.FirstOrDefault
		Else
			rc.SetError(wrc.ErrorContext, "")
		End If

		Return rc

	End Function

	''' <summary>
	''' Gets PupilExam lookup records for a given ExamBoard
	''' </summary>
	Public Async Function PupilExamLookupByExamBoardAsync(ByVal ExamBoard As Guid) As Task(Of ServerLKModelListReplyContext(Of Models.LKPupilExamModel))
		Dim tableName = If(Me.UseMasterDatabase, "tblPupilExamMaster", "tblPupilExam")
		' The GUID is formatted in its default text form. For tblPupilExam this gives
		' tblPupilExam.ExamBoard = 'guid', which the lookup then combines with the deleted filter.
		Dim wsPredicate As String = String.Format("{0}.ExamBoard = '{1}'", tableName, ExamBoard)
		Return Await Me.PupilExamLookupAsync(wsPredicate)
	End Function

	''' <summary>
	''' Gets PupilExam lookup records for a given PupilID
	''' </summary>
	Public Async Function PupilExamLookupByPupilIDAsync(ByVal PupilID As Guid) As Task(Of ServerLKModelListReplyContext(Of Models.LKPupilExamModel))
		Dim tableName = If(Me.UseMasterDatabase, "tblPupilExamMaster", "tblPupilExam")
		' Same pattern as the ExamBoard lookup, filtering on PupilID instead.
		Dim wsPredicate As String = String.Format("{0}.PupilID = '{1}'", tableName, PupilID)
		Return Await Me.PupilExamLookupAsync(wsPredicate)
	End Function

	''' <summary>
	''' Gets PupilExam lookup records for a given TeacherID
	''' </summary>
	Public Async Function PupilExamLookupByTeacherIDAsync(ByVal TeacherID As Guid) As Task(Of ServerLKModelListReplyContext(Of Models.LKPupilExamModel))
		Dim tableName = If(Me.UseMasterDatabase, "tblPupilExamMaster", "tblPupilExam")
		' Same pattern, filtering on TeacherID. Rows whose TeacherID is NULL never match.
		Dim wsPredicate As String = String.Format("{0}.TeacherID = '{1}'", tableName, TeacherID)
		Return Await Me.PupilExamLookupAsync(wsPredicate)
	End Function

	''' <summary>
	''' Gets PupilExam model records
	''' </summary>
	Public Async Function GetPupilExamModelListAsync(Optional ByVal IncludeArchive As Boolean = False, Optional ByVal Offset As Integer = 0, Optional ByVal Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of Models.PupilExamModel))
		' With the defaults this gives IncludeArchive=False&Offset=0&Take=10000. The Boolean is
		' formatted as True or False.
		Dim wsParams As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await MyBase.GetModelListAsync(Of Models.PupilExamModel)("PupilExam/GetPupilExamModelList", wsParams).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Gets a PupilExam record for a given pupilexam Public Key
	''' </summary>
	Public Async Function GetPupilExamModelAsync(ByVal PupilExam As Guid) As Task(Of ServerModelReplyContext(Of Models.PupilExamModel))
		' The base class receives the key as PupilExam=guid, using the default GUID text form.
		Dim wsParams As String = String.Format("PupilExam={0}", PupilExam)
		Return Await MyBase.GetModelAsync(Of Models.PupilExamModel)("PupilExam", wsParams).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Gets PupilExam model records for a given ExamBoard
	''' </summary>
	Public Async Function GetPupilExamModelListByExamBoardAsync(ByVal ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of Models.PupilExamModel))
		Dim wsParams As String = String.Format("ExamBoard={0}", ExamBoard)
		Return Await MyBase.GetModelListAsync(Of Models.PupilExamModel)("PupilExam/GetPupilExamModelListByExamBoard", wsParams).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Gets PupilExam model records for a given PupilID
	''' </summary>
	Public Async Function GetPupilExamModelListByPupilIDAsync(ByVal PupilID As Guid) As Task(Of ServerModelListReplyContext(Of Models.PupilExamModel))
		Dim wsParams As String = String.Format("PupilID={0}", PupilID)
		Return Await MyBase.GetModelListAsync(Of Models.PupilExamModel)("PupilExam/GetPupilExamModelListByPupilID", wsParams).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Gets PupilExam model records for a given TeacherID
	''' </summary>
	Public Async Function GetPupilExamModelListByTeacherIDAsync(ByVal TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of Models.PupilExamModel))
		Dim wsParams As String = String.Format("TeacherID={0}", TeacherID)
		Return Await MyBase.GetModelListAsync(Of Models.PupilExamModel)("PupilExam/GetPupilExamModelListByTeacherID", wsParams).ConfigureAwait(False)
	End Function

	''' <summary>
	''' Updates a PupilExam Model
	''' </summary>
	Public Async Function UpdatePupilExamModelAsync(ByVal PupilExamModel As Models.PupilExamModel) As Task(Of ServerReplyContext)
		Dim rc As ServerReplyContext = Await MyBase.UpdateModelAsync(Of Models.PupilExamModel)("PupilExam", PupilExamModel).ConfigureAwait(False)
		If rc.Success Then
			' Change tracking is reset only after the server accepts the update, so a failed model
			' keeps its pending changes for a retry.
			PupilExamModel.AcceptAllChanges()
		End If
		Return rc
	End Function

	''' <summary>
	''' Updates a list of PupilExam Models
	''' </summary>
	Public Async Function UpdatePupilExamModelListAsync(ByVal PupilExamModels As List(Of Models.PupilExamModel)) As Task(Of ServerReplyContext)
		If PupilExamModels.Count > 0 Then
			' Only added, modified or deleted models are sent, and only those are later marked
			' accepted. If none qualify, the base class is still called with an empty list.
			Dim wsModelsToUpdate As List(Of Models.PupilExamModel) = PupilExamModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList
			Dim rc As ServerReplyContext = Await MyBase.UpdateModelListAsync(Of Models.PupilExamModel)("PupilExam", wsModelsToUpdate).ConfigureAwait(False)
			If rc.Success Then
				For Each m As Models.PupilExamModel In wsModelsToUpdate
					m.AcceptAllChanges()
				Next
			End If
			Return rc
		Else
			' An empty input list skips the server call and returns a fresh reply context.
			Return New ServerReplyContext
		End If
	End Function

End Class
