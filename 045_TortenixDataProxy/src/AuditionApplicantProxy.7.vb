Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json

Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class AuditionApplicantProxy
	Inherits TortenixBaseProxy

#Region "INTERFACE"
	'''--------------------------------------------------------------------------------
	''' <summary> A Sync version of the Delete method to be used with Media Sync only.
	''' This method represents a Record Delete, so it is expected that the parameter
	''' object is ready for a Delete.  It can be called on an Insert, Update or Delete.
	''' The intended idea is that you can send it multiple times to be sure that it
	''' takes hold and is safe as it is protected from delete collision and will not
	''' throw a referential integrity error. </summary>
	''' <returns>ServerReplyContext</returns>
	'''--------------------------------------------------------------------------------
	Public Async Function DeleteAuditionApplicantToSyncAsync(ByVal RecordInSync As Boolean, ByVal AuditionApplicant As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		' Validation runs before any command is built, so a failed check returns its own error and
		' nothing is executed.
		Dim ValidateResultReply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		If ValidateResultReply.Success = False Then Return ValidateResultReply.ToServerReplyContext

		Dim TableName As String = "tblAuditionApplicant"
		' With UseMasterDatabase set, the same statements run against tblAuditionApplicantMaster
		' instead of tblAuditionApplicant.
		If UseMasterDatabase = True Then TableName = TableName & "Master"

		Dim Reply As New ServerReplyContext

		' True removes the row outright. False keeps the row but sets RecordDeleted = 1, and the
		' lookups below filter on RecordDeleted = 0, so the row drops out of them either way.
		If RecordInSync = True Then

			Using mySqliteCommand As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [AuditionApplicant] = @AuditionApplicant", LocalDatabase.LocalDatabaseConnection)

				Try

					mySqliteCommand.CommandType = System.Data.CommandType.Text
					' The key is compared as the text from Guid.ToString, the 36-character
					' hyphenated form, so the stored column must use that same form.
					mySqliteCommand.Parameters.AddWithValue("@AuditionApplicant", AuditionApplicant.ToString)

					' A key that matches no row affects zero rows without raising an error. Reply
					' is only changed in the Catch, so repeated calls for the same key return the
					' same reply.
					Await mySqliteCommand.ExecuteNonQueryAsync

				Catch ex As Exception

					Reply.Success = False
					' The SQL text of the failed command is attached to the error so the exact
					' statement can be seen.
					Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(mySqliteCommand)

				End Try

			End Using

		Else

			Using mySqliteCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AuditionApplicant] = @AuditionApplicant", LocalDatabase.LocalDatabaseConnection)

				Try

					mySqliteCommand.CommandType = System.Data.CommandType.Text
					mySqliteCommand.Parameters.AddWithValue("@AuditionApplicant", AuditionApplicant.ToString)

					Await mySqliteCommand.ExecuteNonQueryAsync

				Catch ex As Exception

					Reply.Success = False
					Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(mySqliteCommand)

				End Try

			End Using

		End If

		Return Reply

	End Function

	'''--------------------------------------------------------------------------------
	''' <summary> A Bulk Version of the Sync DELETE.  It accepts a list of GUIDs and
	''' will DELETE them either permanentely or by marking them RecordDeleted. </summary>
	''' <param name="RecordInSync">True to delete permanently, False to mark RecordDeleted.</param>
	''' <param name="syncAuditionApplicantGuids">The keys of the records to delete.</param>
	'''--------------------------------------------------------------------------------
	Public Async Function DeleteAuditionApplicantListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncAuditionApplicantGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

		Dim ValidateResultReply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		If ValidateResultReply.Success = False Then Return ValidateResultReply.ToServerReplyContext

		Dim TableName As String = "tblAuditionApplicant"
		If UseMasterDatabase = True Then TableName = TableName & "Master"

		Dim GuidItemList As String = ""
		For Each ItemGuid As Guid In syncAuditionApplicantGuids
			' A comma goes only between items, so two keys give 'a','b' with no trailing comma. An
			' empty list gives In (), which SQLite accepts and which matches no rows.
			If GuidItemList <> "" Then GuidItemList = GuidItemList & ","
			GuidItemList = GuidItemList & "'" & ItemGuid.ToString & "'"
		Next ItemGuid

		Dim Reply As New ServerReplyContext

		If RecordInSync = True Then

			Using mySqliteCommand As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [AuditionApplicant] In (" & GuidItemList & ")", LocalDatabase.LocalDatabaseConnection)

				Try

					mySqliteCommand.CommandType = System.Data.CommandType.Text
					' The keys are written into the statement text, so this command has no
					' parameters to add.
					Await mySqliteCommand.ExecuteNonQueryAsync

				Catch ex As Exception

					Reply.Success = False
					Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(mySqliteCommand)

				End Try

			End Using

		Else

			Using mySqliteCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AuditionApplicant] In (" & GuidItemList & ")", LocalDatabase.LocalDatabaseConnection)

				Try

					mySqliteCommand.CommandType = System.Data.CommandType.Text
					Await mySqliteCommand.ExecuteNonQueryAsync

				Catch ex As Exception

					Reply.Success = False
					Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(mySqliteCommand)

				End Try

			End Using

		End If

		Return Reply

	End Function

	'''--------------------------------------------------------------------------------
	''' <summary> Fetches the Lookup List. </summary>
	'''--------------------------------------------------------------------------------
	Public Async Function AuditionApplicantLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantModel))

		'This is our main reply item and it is also used for collecting all errors encountered.  
		'Only success is based on if we reach the end.
		Dim Reply As New ServerLKModelListReplyContext(Of LKAuditionApplicantModel)

		'System Design by Contract --> Be defensive about Nothing, make sure we have data when we need to access it.
		Dim ValidateResultReply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		Dim TableName As String = "tblAuditionApplicant"
		If UseMasterDatabase = True Then TableName = TableName & "Master"
		If ValidateResultReply.Success = True Then

			Dim LookupPredicate As String = ""
			Dim ListSortOrder = Me.GetLookupListSortOrder

			'Default sort order when none is supplied
			If ListSortOrder = "" Then ListSortOrder = "order by " & TableName & ".Audition"

			LookupPredicate = Me.LookupSQL(UseMasterDatabase)

			If Predicate = "" Then
				LookupPredicate = LookupPredicate & " where " & TableName & ".RecordDeleted = 0 " & ListSortOrder
			Else
				' The caller's predicate is wrapped in parentheses so that an Or inside it cannot
				' get around the RecordDeleted = 0 filter that follows.
				LookupPredicate = LookupPredicate & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & ListSortOrder
			End If

			Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(LookupPredicate, LocalDatabase.LocalDatabaseConnection)

				Try

					cmd.CommandType = System.Data.CommandType.Text

					Using dr As SqliteDataReader = Await cmd.ExecuteReaderAsync()

						While dr.Read = True
							Reply.ModelList.Add(AuditionApplicantProxy.ReadLookup(dr))
						End While

					End Using

					' Returning from inside the Using blocks still disposes the reader and the
					' command.
					Return Reply

				Catch ex As Exception
					Reply.Success = False
					Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
					Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					Return Reply

				End Try

			End Using

		Else
			' The validation error is passed back unchanged, and no query is run.
			Reply.Success = False
			Reply.ErrorContext = ValidateResultReply.ErrorContext
			Return Reply

		End If

	End Function

	'''--------------------------------------------------------------------------------
	''' <summary> Fetches a single record based on the table Primary Key, which is passed.  
	''' Returns a ServerModelReply </summary>
	'''--------------------------------------------------------------------------------
	Public Async Function AuditionApplicantLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAuditionApplicantModel))

		Dim ValidateResultReply As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
		If ValidateResultReply.Success = False Then Return New ServerLKModelReplyContext(Of LKAuditionApplicantModel) With {.Success = False, .ErrorContext = ValidateResultReply.ErrorContext}

		Dim TableName As String = "tblAuditionApplicant"
		If UseMasterDatabase = True Then TableName = TableName & "Master"

		Dim Reply As New ServerLKModelReplyContext(Of LKAuditionApplicantModel)

		' RecordDeleted=0 means a record that has only been marked deleted is not returned here.
		Using mySqliteCommand As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where AuditionApplicant = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

			Try

				mySqliteCommand.CommandType = System.Data.CommandType.Text
				Using mySqliteReader As SqliteDataReader = Await mySqliteCommand.ExecuteReaderAsync
					' Every matching row overwrites Model, so the last row read wins. If no row
					' matches, Model is left as the new reply had it and Success is not changed.
					While mySqliteReader.Read = True
						Reply.Model = AuditionApplicantProxy.ReadLookup(mySqliteReader)
					End While
				End Using

				Return Reply

			Catch ex As Exception

				Reply.Success = False
				Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(mySqliteCommand)
				Return Reply

			End Try

		End Using

	End Function
#End Region

End Class
