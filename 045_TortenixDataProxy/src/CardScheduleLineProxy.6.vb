' Reads and removes card schedule line records in a local SQLite table. Every method first checks
' the table with ValidateLocalTable and picks either tblCardScheduleLine or
' tblCardScheduleLineMaster from the UseMasterDatabase flag. SQL text is built by joining strings,
' then run on the shared LocalDatabase connection. Failures are not thrown. Each method returns a
' reply object with Success set to False and an ErrorContext that holds the failing command's
' text.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite

Partial Public Class CardScheduleLineProxy
	Inherits TortenixBaseProxy


	Public Async Function DeleteCardScheduleLineListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncCardScheduleLineGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
		' The table check runs before any SQL is built, so an unusable table gives back its own
		' error with no command attempted.
		Dim ObjectAccessResult = ValidateLocalTable(UseMasterDatabase)
		If Not ObjectAccessResult.Success Then Return ObjectAccessResult.ToServerReplyContext()

		Dim syncCardScheduleLineList As String = "tblCardScheduleLine"
		If UseMasterDatabase Then syncCardScheduleLineList &= "Master"
		' Each Guid is quoted and joined with commas for the IN clause, so two ids become
		' 'id1','id2'.
		Dim guidList As String = ""
		For Each guid In syncCardScheduleLineGuids
			If guidList <> "" Then guidList &= ","
			guidList &= "'" & guid.ToString & "'"
		Next
		' R is returned as created unless the chosen command throws.
		Dim R As New ServerReplyContext

		' When RecordInSync is True the rows are removed outright. Otherwise they are only marked
		' RecordDeleted = 1, which the lookups below then leave out.
		If RecordInSync Then
			Using SQLCmd As New SqliteCommand("Delete from " & syncCardScheduleLineList & " where [CardScheduleLine] In (" & guidList & ")", LocalDatabase.LocalDatabaseConnection)
				Try
					SQLCmd.CommandType = CommandType.Text

					Await SQLCmd.ExecuteNonQueryAsync()
				Catch ex As Exception
					R.Success = False
					' The catch fills in the error and attaches the command text. No exception
					' leaves the method.
					R.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					R.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmd)
				End Try
			End Using
		Else
			Using SQLCmd As New SqliteCommand("Update " & syncCardScheduleLineList & " Set RecordDeleted = 1 where [CardScheduleLine] In (" & guidList & ")", LocalDatabase.LocalDatabaseConnection)
				Try
					SQLCmd.CommandType = CommandType.Text

					Await SQLCmd.ExecuteNonQueryAsync()
				Catch ex As Exception
					R.Success = False
					R.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					R.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmd)
				End Try
			End Using
		End If

		Return R
	End Function

	''' <summary>
	''' Returns every row not marked deleted, optionally narrowed by a caller-supplied SQL
	''' predicate.
	''' </summary>
	Public Async Function CardScheduleLineLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKCardScheduleLineModel))
		Dim result As New ServerLKModelListReplyContext(Of LKCardScheduleLineModel)

		Dim ObjectAccessResult = ValidateLocalTable(UseMasterDatabase)
		Dim syncCardScheduleLine As String = "tblCardScheduleLine"
		If UseMasterDatabase Then syncCardScheduleLine &= "Master"

		If ObjectAccessResult.Success Then
			Dim SQLString As String = ""

			Dim LookupListSortOrder As String = GetLookupListSortOrder()
			' With no configured sort order, rows are ordered by CardSchedule, qualified with the
			' table name.
			If LookupListSortOrder = "" Then LookupListSortOrder = "order by " & syncCardScheduleLine & ".CardSchedule"

			SQLString = LookupSQL(UseMasterDatabase)
			If Predicate = "" Then
				SQLString &= " where " & syncCardScheduleLine & ".RecordDeleted = 0 " & LookupListSortOrder
			Else
				' The predicate is wrapped in parentheses so that an OR inside it cannot get
				' around the RecordDeleted = 0 filter.
				SQLString &= " where (" & Predicate & ") and " & syncCardScheduleLine & ".RecordDeleted = 0 " & LookupListSortOrder
			End If

			Using SQLCmd As New SqliteCommand(SQLString, LocalDatabase.LocalDatabaseConnection)
				Try
					SQLCmd.CommandType = CommandType.Text
					Using reader = Await SQLCmd.ExecuteReaderAsync()
						While reader.Read
							' ReadLookup turns each row into one model in order, so the list keeps
							' the ORDER BY sequence.
							result.ModelList.Add(ReadLookup(reader))
						End While
					End Using
				Catch ex As Exception
					result.Success = False
					result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmd)
				End Try
			End Using
			' Both the success and the catch paths return here. The return below serves only the
			' failed table check.
			Return result
		Else ' could not access required table, return with error without attempting to access table
			result.Success = False
			result.ErrorContext = ObjectAccessResult.ErrorContext
		End If
		Return result
	End Function

	''' <summary>
	''' Finds one row by its CardScheduleLine id, skipping rows marked deleted.
	''' </summary>
	Public Async Function CardScheduleLineLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKCardScheduleLineModel))

		Dim ObjectAccessResult = ValidateLocalTable(UseMasterDatabase)
		If Not ObjectAccessResult.Success Then Return New ServerLKModelReplyContext(Of LKCardScheduleLineModel) With {.Success = False, .ErrorContext = ObjectAccessResult.ErrorContext}

		Dim syncCardScheduleLine As String = "tblCardScheduleLine"
		If UseMasterDatabase Then syncCardScheduleLine &= "Master"

		Dim R As New ServerLKModelReplyContext(Of LKCardScheduleLineModel)()

		' String.Format puts the id into the quoted {0} slot of the WHERE clause.
		Using SQLCmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where CardScheduleLine = '{0}' and " & syncCardScheduleLine & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
			Try
				SQLCmd.CommandType = CommandType.Text
				Using reader = Await SQLCmd.ExecuteReaderAsync()
					' Each row read overwrites R.Model, so the last row wins. If nothing matches,
					' Model stays as it was when R was created.
					While reader.Read
						R.Model = ReadLookup(reader)
					End While
				End Using
			Catch ex As Exception
				R.Success = False
				R.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
				R.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmd)
			End Try
		End Using
		Return R
	End Function

	''' <summary>
	''' Returns every row that is not deleted for one CardSchedule. The result type is
	''' ServerModelListReplyContext, not the LK list reply used by the general lookup.
	''' </summary>
	Public Async Function CardScheduleLineLookupByCardScheduleAsync(ByVal CardSchedule As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))
		Dim result As New ServerModelListReplyContext(Of LKCardScheduleLineModel)

		Dim ObjectAccessResult = ValidateLocalTable(UseMasterDatabase)
		If Not ObjectAccessResult.Success Then
			result.Success = False
			result.ErrorContext = ObjectAccessResult.ErrorContext
			Return result
		End If

		Dim syncCardScheduleLine As String = "tblCardScheduleLine"
		If UseMasterDatabase Then syncCardScheduleLine &= "Master"
		Dim SQLString As String = ""
		Dim LookupListSortOrder As String = GetLookupListSortOrder()
		' This default sort order uses CardSchedule without a table prefix, unlike the general
		' lookup.
		If LookupListSortOrder = "" Then LookupListSortOrder = "order by CardSchedule"
		SQLString = LookupSQL(UseMasterDatabase)
		SQLString &= " where CardSchedule = '{0}' and " & syncCardScheduleLine & ".RecordDeleted=0 " & LookupListSortOrder
		' The {0} left in SQLString is filled here with the CardSchedule Guid.
		Using SQLCmd As New SqliteCommand(String.Format(SQLString, CardSchedule), LocalDatabase.LocalDatabaseConnection)
			Try
				SQLCmd.CommandType = CommandType.Text
				Using reader = Await SQLCmd.ExecuteReaderAsync()
					While reader.Read
						result.ModelList.Add(ReadLookup(reader))
					End While
				End Using
			Catch ex As Exception
				result.Success = False
				result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
				result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLCmd)
			End Try
		End Using
		Return result
	End Function


End Class
