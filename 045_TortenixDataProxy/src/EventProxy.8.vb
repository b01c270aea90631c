' Runs filtered lookups of event records in a local SQLite database and returns them as list
' replies of LKEventModel. Each method calls ValidateLocalTable first, then builds its query from
' LookupSQL plus its own where clause and a sort order, and runs it on the shared LocalDatabase
' connection. Each row is mapped by ReadLookup. The methods differ only in the column they filter
' on. Failures are reported through the reply's Success and ErrorContext rather than thrown.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class EventProxy
	Inherits TortenixBaseProxy
	''' <summary>
	''' Returns non-deleted events whose ActivitySection equals the given Guid. If no rows match,
	''' ModelList stays empty and no error is recorded.
	''' </summary>
	Public Async Function EventLookupByActivitySectionAsync(ByVal ActivitySection As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventModel))

		Dim ReturnValue As New ServerModelListReplyContext(Of LKEventModel)

		' Validation runs before any SQL is built. If it fails, its ErrorContext is passed
		' straight back and no query is executed.
		Dim ValidateLocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If ValidateLocalTableReply.Success = False Then
			ReturnValue.Success = False
			ReturnValue.ErrorContext = ValidateLocalTableReply.ErrorContext
			Return ReturnValue
		End If

		Dim TableName As String = "tblEvent"
		' The table name is used to qualify RecordDeleted in the where clause. It has to follow
		' the same UseMasterDatabase choice given to LookupSQL, so True gives tblEventMaster and
		' False gives tblEvent.
		If UseMasterDatabase Then TableName = TableName & "Master"
		Dim SQL As String = ""
		Dim OrderSQL As String = GetLookupListSortOrder()
		' A configured sort order takes precedence. Only an empty string falls back to sorting by
		' EventDsc.
		If OrderSQL = "" Then OrderSQL = "order by EventDsc"
		SQL = LookupSQL(UseMasterDatabase)
		' The filter and sort are appended after LookupSQL's text. The Guid is later inserted at
		' {0} by String.Format, which writes its standard hyphenated form inside the quotes.
		SQL = SQL & " where ActivitySection = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderSQL

		Using Command As New SqliteCommand(String.Format(SQL, ActivitySection), LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = CommandType.Text

				' Rows are added in the order the query returns them. The reader is disposed
				' before the command.
				Using Reader As SqliteDataReader = Await Command.ExecuteReaderAsync
					While Reader.Read
						ReturnValue.ModelList.Add(ReadLookup(Reader))
					End While
				End Using


			Catch ex As Exception
				' Any failure in executing or reading lands here instead of propagating. Rows read
				' before the error stay in ModelList, but Success is set to False.
				ReturnValue.Success = False
				ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
				' The command is attached to the error so the exact SQL that ran can be seen.
				ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
			End Try
		End Using

		Return ReturnValue

	End Function

	''' <summary>
	''' Same flow as the ActivitySection lookup, filtering on LedgerCode instead.
	''' </summary>
	Public Async Function EventLookupByLedgerCodeAsync(ByVal LedgerCode As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventModel))

		Dim ReturnValue As New ServerModelListReplyContext(Of LKEventModel)

		Dim ValidateLocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If ValidateLocalTableReply.Success = False Then
			ReturnValue.Success = False
			ReturnValue.ErrorContext = ValidateLocalTableReply.ErrorContext
			Return ReturnValue
		End If

		Dim TableName As String = "tblEvent"
		If UseMasterDatabase Then TableName = TableName & "Master"
		Dim SQL As String = ""
		Dim OrderSQL As String = GetLookupListSortOrder()
		If OrderSQL = "" Then OrderSQL = "order by EventDsc"
		SQL = LookupSQL(UseMasterDatabase)
		SQL = SQL & " where LedgerCode = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderSQL

		Using Command As New SqliteCommand(String.Format(SQL, LedgerCode), LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = CommandType.Text

				Using Reader As SqliteDataReader = Await Command.ExecuteReaderAsync
					While Reader.Read
						ReturnValue.ModelList.Add(ReadLookup(Reader))
					End While
				End Using


			Catch ex As Exception
				ReturnValue.Success = False
				ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
				ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
			End Try
		End Using

		Return ReturnValue

	End Function

	''' <summary>
	''' Same flow again, filtering on AdditionalInformationForm.
	''' </summary>
	Public Async Function EventLookupByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventModel))

		Dim ReturnValue As New ServerModelListReplyContext(Of LKEventModel)

		Dim ValidateLocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If ValidateLocalTableReply.Success = False Then
			ReturnValue.Success = False
			ReturnValue.ErrorContext = ValidateLocalTableReply.ErrorContext
			Return ReturnValue
		End If

		Dim TableName As String = "tblEvent"
		If UseMasterDatabase Then TableName = TableName & "Master"
		Dim SQL As String = ""
		Dim OrderSQL As String = GetLookupListSortOrder()
		If OrderSQL = "" Then OrderSQL = "order by EventDsc"
		SQL = LookupSQL(UseMasterDatabase)
		SQL = SQL & " where AdditionalInformationForm = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderSQL

		Using Command As New SqliteCommand(String.Format(SQL, AdditionalInformationForm), LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = CommandType.Text

				Using Reader As SqliteDataReader = Await Command.ExecuteReaderAsync
					While Reader.Read
						ReturnValue.ModelList.Add(ReadLookup(Reader))
					End While
				End Using


			Catch ex As Exception
				ReturnValue.Success = False
				ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
				ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
			End Try
		End Using

		Return ReturnValue

	End Function

	Public Async Function EventLookupByEventCodeAsync(ByVal EventCode As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventModel))

		Dim ReturnValue As New ServerModelListReplyContext(Of LKEventModel)

		Dim ValidateLocalTableReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If ValidateLocalTableReply.Success = False Then
			ReturnValue.Success = False
			ReturnValue.ErrorContext = ValidateLocalTableReply.ErrorContext
			Return ReturnValue
		End If

		Dim TableName As String = "tblEvent"
		If UseMasterDatabase Then TableName = TableName & "Master"
		Dim SQL As String = ""
		Dim OrderSQL As String = GetLookupListSortOrder()
		If OrderSQL = "" Then OrderSQL = "order by EventDsc"
		SQL = LookupSQL(UseMasterDatabase)
		SQL = SQL & " where (EventCode = @EventCode) and " & TableName & ".RecordDeleted=0 " & OrderSQL

		Using Command As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = CommandType.Text
				' A Nothing code is sent as an empty string. It then matches only rows whose
				' EventCode is empty, not rows where it is NULL.
				Command.Parameters.AddWithValue("@EventCode", If(EventCode, ""))

				Using Reader As SqliteDataReader = Await Command.ExecuteReaderAsync
					While Reader.Read
						ReturnValue.ModelList.Add(ReadLookup(Reader))
					End While
				End Using


			Catch ex As Exception
				ReturnValue.Success = False
				ReturnValue.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
				ReturnValue.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Command)
			End Try
		End Using

		' The same reply object is returned on success and on a caught failure, so callers must
		' check Success before using ModelList.
		Return ReturnValue

	End Function

End Class
