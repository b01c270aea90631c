' Fetches lookup lists of CardScheduleLine records from the local SQLite database, keeping only
' rows whose given transaction Guid column matches the argument and that are not marked deleted.
' The four methods differ only in which column they filter on. Each one checks the local table
' with ValidateLocalTable, builds SQL from LookupSQL plus a where clause and a sort order, then
' maps every row through ReadLookup. Failures are not thrown to the caller; they are reported
' through Success and ErrorContext on the returned reply.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite

Partial Public Class CardScheduleLineProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Returns lookup rows whose CardTransactionManual column equals the given Guid, reading the
	''' Master table variant when UseMasterDatabase is True.
	''' </summary>
	Public Async Function CardScheduleLineLookupByCardTransactionManualAsync(CardTransactionManual As System.Guid,Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))

		Dim ret As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
		' Validation runs before any SQL is built; if it fails, the caller gets an empty list
		' carrying the validation error and no query is executed.
		Dim vrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If vrc.Success = False Then
			ret.Success = False
			ret.ErrorContext = vrc.ErrorContext
			Return ret
		End If
		' TableName is used only to qualify RecordDeleted in the filter, for example
		' tblCardScheduleLineMaster.RecordDeleted=0 when the master flag is set.
		Dim TableName As String = "tblCardScheduleLine"
		If UseMasterDatabase Then
			TableName = TableName & "Master"
		End If

		Dim SQL As String = ""
		Dim SortOrder As String = GetLookupListSortOrder()
		' An empty configured sort order falls back to ordering by CardSchedule. Any non-empty
		' value is appended verbatim, so it must be a complete "order by" clause.
		If SortOrder = "" Then
			SortOrder = "order by CardSchedule"
		End If

		SQL = LookupSQL(UseMasterDatabase)
		SQL = SQL & $" where CardTransactionManual = @CardTransactionManual and {TableName}.RecordDeleted=0 " & SortOrder
		Using cmd As New SqliteCommand(SQL,LocalDatabase.LocalDatabaseConnection)
			Try
				cmd.CommandType = System.Data.CommandType.Text
				' The Guid is bound as Guid.ToString() text (lowercase and hyphenated), so a row
				' matches only if its column stores that same textual form.
				cmd.Parameters.AddWithValue("@CardTransactionManual", CardTransactionManual.ToString())
				Using sqlitereader As SqliteDataReader = Await cmd.ExecuteReaderAsync
					While sqlitereader.Read
						' No matching rows leaves ModelList empty while Success keeps its initial
						' value, so an empty list alone does not signal an error.
						ret.ModelList.Add(ReadLookup(sqlitereader))
					End While
				End Using
			Catch ex As Exception
				ret.Success = False
				' If the reader fails partway through, rows already added remain in ModelList, but
				' Success is False. The error records this method's signature and a dump of the
				' command for diagnosis.
				ret.ErrorContext = ProxyHelper.GetErrorContext(ex,System.Reflection.MethodBase.GetCurrentMethod().ToString)
				ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				Return ret
			End Try

		End Using
		Return ret
	End Function

	''' <summary>
	''' Same flow as the manual lookup, but filtering on CardTransaction1.
	''' </summary>
	Public Async Function CardScheduleLineLookupByCardTransaction1Async(CardTransaction1 As System.Guid,Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))

		Dim ret As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
		Dim vrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If vrc.Success = False Then
			ret.Success = False
			ret.ErrorContext = vrc.ErrorContext
			Return ret
		End If
		Dim TableName As String = "tblCardScheduleLine"
		If UseMasterDatabase Then
			TableName = TableName & "Master"
		End If

		Dim SQL As String = ""
		Dim SortOrder As String = GetLookupListSortOrder()
		If SortOrder = "" Then
			SortOrder = "order by CardSchedule"
		End If

		SQL = LookupSQL(UseMasterDatabase)
		SQL = SQL & $" where CardTransaction1 = @CardTransaction1 and {TableName}.RecordDeleted=0 " & SortOrder
		Using cmd As New SqliteCommand(SQL,LocalDatabase.LocalDatabaseConnection)
			Try
				cmd.CommandType = System.Data.CommandType.Text
				' The parameter name must match the @CardTransaction1 placeholder in the where
				' clause, or execution fails and is reported through ErrorContext.
				cmd.Parameters.AddWithValue("@CardTransaction1", CardTransaction1.ToString())
				Using sqlitereader As SqliteDataReader = Await cmd.ExecuteReaderAsync
					While sqlitereader.Read
						ret.ModelList.Add(ReadLookup(sqlitereader))
					End While
				End Using
			Catch ex As Exception
				ret.Success = False
				ret.ErrorContext = ProxyHelper.GetErrorContext(ex,System.Reflection.MethodBase.GetCurrentMethod().ToString)
				ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				Return ret
			End Try

		End Using
		Return ret
	End Function

	''' <summary>
	''' Same flow, but filtering on CardTransaction2.
	''' </summary>
	Public Async Function CardScheduleLineLookupByCardTransaction2Async(CardTransaction2 As System.Guid,Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))

		Dim ret As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
		Dim vrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If vrc.Success = False Then
			ret.Success = False
			ret.ErrorContext = vrc.ErrorContext
			Return ret
		End If
		Dim TableName As String = "tblCardScheduleLine"
		If UseMasterDatabase Then
			TableName = TableName & "Master"
		End If

		Dim SQL As String = ""
		Dim SortOrder As String = GetLookupListSortOrder()
		If SortOrder = "" Then
			SortOrder = "order by CardSchedule"
		End If

		SQL = LookupSQL(UseMasterDatabase)
		' The where clause is appended directly after the text from LookupSQL, so that text must
		' end where a where clause can follow.
		SQL = SQL & $" where CardTransaction2 = @CardTransaction2 and {TableName}.RecordDeleted=0 " & SortOrder
		Using cmd As New SqliteCommand(SQL,LocalDatabase.LocalDatabaseConnection)
			Try
				cmd.CommandType = System.Data.CommandType.Text
				cmd.Parameters.AddWithValue("@CardTransaction2", CardTransaction2.ToString())
				Using sqlitereader As SqliteDataReader = Await cmd.ExecuteReaderAsync
					While sqlitereader.Read
						ret.ModelList.Add(ReadLookup(sqlitereader))
					End While
				End Using
			Catch ex As Exception
				ret.Success = False
				ret.ErrorContext = ProxyHelper.GetErrorContext(ex,System.Reflection.MethodBase.GetCurrentMethod().ToString)
				ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				Return ret
			End Try

		End Using
		Return ret
	End Function

	''' <summary>
	''' Same flow, but filtering on CardTransaction3.
	''' </summary>
	Public Async Function CardScheduleLineLookupByCardTransaction3Async(CardTransaction3 As System.Guid,Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCardScheduleLineModel))

		Dim ret As New ServerModelListReplyContext(Of LKCardScheduleLineModel)
		Dim vrc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If vrc.Success = False Then
			ret.Success = False
			ret.ErrorContext = vrc.ErrorContext
			Return ret
		End If
		Dim TableName As String = "tblCardScheduleLine"
		If UseMasterDatabase Then
			TableName = TableName & "Master"
		End If

		Dim SQL As String = ""
		Dim SortOrder As String = GetLookupListSortOrder()
		If SortOrder = "" Then
			SortOrder = "order by CardSchedule"
		End If

		SQL = LookupSQL(UseMasterDatabase)
		SQL = SQL & $" where CardTransaction3 = @CardTransaction3 and {TableName}.RecordDeleted=0 " & SortOrder
		Using cmd As New SqliteCommand(SQL,LocalDatabase.LocalDatabaseConnection)
			Try
				cmd.CommandType = System.Data.CommandType.Text
				cmd.Parameters.AddWithValue("@CardTransaction3", CardTransaction3.ToString())
				Using sqlitereader As SqliteDataReader = Await cmd.ExecuteReaderAsync
					While sqlitereader.Read
						ret.ModelList.Add(ReadLookup(sqlitereader))
					End While
				End Using
			Catch ex As Exception
				ret.Success = False
				ret.ErrorContext = ProxyHelper.GetErrorContext(ex,System.Reflection.MethodBase.GetCurrentMethod().ToString)
				ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				' This early return skips nothing, because the Using block still disposes cmd. The
				' error is recorded before disposal, since DocumentSQLiteCommand reads the live
				' command.
				Return ret
			End Try

		End Using
		Return ret
	End Function

End Class
