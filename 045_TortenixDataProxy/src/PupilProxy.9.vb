' Reads lookup rows for pupils from the local SQLite database, filtered on one Guid column at a
' time, and wraps them in a list reply. Each method follows the same order: validate the table,
' pick the live or master table, build the base lookup query, add a filter on the chosen column
' plus a filter excluding deleted records, then read each row into the list with ReadLookup.
' Failures are returned inside the reply rather than thrown.
Imports System.Reflection
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class PupilProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Returns pupils whose Disability2 matches the given Guid.
	''' </summary>
	Public Async Function PupilLookupByDisability2Async(Disability2 As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
		Dim Reply As New ServerModelListReplyContext(Of LKPupilModel)

		' The query runs only once this check succeeds; otherwise its error context is passed
		' straight back and the list stays empty.
		Dim VLTReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If Not VLTReply.Success Then
			Reply.Success = False
			Reply.ErrorContext = VLTReply.ErrorContext
			Return Reply
		End If

		' The same flag picks the table, giving either tblPupil or tblPupilMaster, so the where
		' clause and the default sort name the table the lookup query reads.
		Dim TableName As String = "tblPupil"
		If UseMasterDatabase Then TableName &= "Master"

		Dim QueryString As String = ""
		Dim SortString As String = Me.GetLookupListSortOrder()
		' An empty configured sort order falls back to ordering by PupilNo, e.g. "order by
		' tblPupilMaster.PupilNo" when the master table is used.
		If SortString = "" Then SortString = "order by " & TableName & ".PupilNo"

		QueryString = Me.LookupSQL(UseMasterDatabase)
		' RecordDeleted=0 drops deleted rows, so a Guid whose only matching rows are deleted gives
		' an empty list, not an error.
		QueryString &= " where " & TableName & ".Disability2 = @Disability2 and " & TableName & ".RecordDeleted=0 " & SortString

		' String.Format runs before the Try, so an error while building the command text reaches
		' the caller instead of being put into the reply.
		Using Command As New SqliteCommand(String.Format(QueryString, Disability2), LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = CommandType.Text
				' The Guid is bound as text in its hyphenated form, so rows match only if the
				' column holds the same text.
				Command.Parameters.AddWithValue("@Disability2", Disability2.ToString())
				Using DataReader As SqliteDataReader = Await Command.ExecuteReaderAsync
					' Zero matching rows leaves ModelList empty and is not treated as a failure.
					While DataReader.Read()
						Reply.ModelList.Add(ReadLookup(DataReader))
					End While
				End Using
			Catch Exception As Exception
				' Rows read before the exception stay in ModelList, so callers should check
				' Success before using the list.
				Reply.Success = False
				Reply.ErrorContext = GetErrorContext(Exception, MethodBase.GetCurrentMethod().ToString())
				' The command text and its parameters are attached so the failing query can be
				' examined.
				Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
			End Try
		End Using

		Return Reply
	End Function

	''' <summary>
	''' Same flow as the Disability2 lookup, filtering on the Disability3 column.
	''' </summary>
	Public Async Function PupilLookupByDisability3Async(Disability3 As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
		Dim Reply As New ServerModelListReplyContext(Of LKPupilModel)

		Dim VLTReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If Not VLTReply.Success Then
			Reply.Success = False
			Reply.ErrorContext = VLTReply.ErrorContext
			Return Reply
		End If

		Dim TableName As String = "tblPupil"
		If UseMasterDatabase Then TableName &= "Master"

		Dim QueryString As String = ""
		Dim SortString As String = Me.GetLookupListSortOrder()
		If SortString = "" Then SortString = "order by " & TableName & ".PupilNo"

		QueryString = Me.LookupSQL(UseMasterDatabase)
		' Only the filtered column and its parameter name change between these lookups.
		QueryString &= " where " & TableName & ".Disability3 = @Disability3 and " & TableName & ".RecordDeleted=0 " & SortString

		Using Command As New SqliteCommand(String.Format(QueryString, Disability3), LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = CommandType.Text
				Command.Parameters.AddWithValue("@Disability3", Disability3.ToString())
				Using DataReader As SqliteDataReader = Await Command.ExecuteReaderAsync
					While DataReader.Read()
						Reply.ModelList.Add(ReadLookup(DataReader))
					End While
				End Using
			Catch Exception As Exception
				Reply.Success = False
				Reply.ErrorContext = GetErrorContext(Exception, MethodBase.GetCurrentMethod().ToString())
				Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
			End Try
		End Using

		Return Reply
	End Function

	''' <summary>
	''' Same flow, filtering on the EthnicGroup column.
	''' </summary>
	Public Async Function PupilLookupByEthnicGroupAsync(EthnicGroup As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
		Dim Reply As New ServerModelListReplyContext(Of LKPupilModel)

		Dim VLTReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If Not VLTReply.Success Then
			Reply.Success = False
			Reply.ErrorContext = VLTReply.ErrorContext
			Return Reply
		End If

		Dim TableName As String = "tblPupil"
		If UseMasterDatabase Then TableName &= "Master"

		Dim QueryString As String = ""
		Dim SortString As String = Me.GetLookupListSortOrder()
		If SortString = "" Then SortString = "order by " & TableName & ".PupilNo"

		QueryString = Me.LookupSQL(UseMasterDatabase)
		' Adds the EthnicGroup filter, the deleted-record filter and the sort order to the base
		' lookup query.
		QueryString &= " where " & TableName & ".EthnicGroup = @EthnicGroup and " & TableName & ".RecordDeleted=0 " & SortString

		Using Command As New SqliteCommand(String.Format(QueryString, EthnicGroup), LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = CommandType.Text
				Command.Parameters.AddWithValue("@EthnicGroup", EthnicGroup.ToString())
				Using DataReader As SqliteDataReader = Await Command.ExecuteReaderAsync
					While DataReader.Read()
						Reply.ModelList.Add(ReadLookup(DataReader))
					End While
				End Using
			Catch Exception As Exception
				Reply.Success = False
				Reply.ErrorContext = GetErrorContext(Exception, MethodBase.GetCurrentMethod().ToString())
				Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
			End Try
		End Using

		Return Reply
	End Function

	''' <summary>
	''' Same flow, filtering on PupilID, and still returns a list rather than a single model.
	''' </summary>
	Public Async Function PupilLookupByPupilIDAsync(PupilID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPupilModel))
		Dim Reply As New ServerModelListReplyContext(Of LKPupilModel)

		Dim VLTReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

		If Not VLTReply.Success Then
			Reply.Success = False
			Reply.ErrorContext = VLTReply.ErrorContext
			Return Reply
		End If

		Dim TableName As String = "tblPupil"
		If UseMasterDatabase Then TableName &= "Master"

		Dim QueryString As String = ""
		Dim SortString As String = Me.GetLookupListSortOrder()
		If SortString = "" Then SortString = "order by " & TableName & ".PupilNo"

		QueryString = Me.LookupSQL(UseMasterDatabase)
		' The configured sort order still applies even though the filter is on PupilID.
		QueryString &= " where " & TableName & ".PupilID = @PupilID and " & TableName & ".RecordDeleted=0 " & SortString

		Using Command As New SqliteCommand(String.Format(QueryString, PupilID), LocalDatabase.LocalDatabaseConnection)
			Try
				Command.CommandType = CommandType.Text
				Command.Parameters.AddWithValue("@PupilID", PupilID.ToString())
				Using DataReader As SqliteDataReader = Await Command.ExecuteReaderAsync
					While DataReader.Read()
						' Each row becomes an LKPupilModel through ReadLookup.
						Reply.ModelList.Add(ReadLookup(DataReader))
					End While
				End Using
			Catch Exception As Exception
				Reply.Success = False
				Reply.ErrorContext = GetErrorContext(Exception, MethodBase.GetCurrentMethod().ToString())
				Reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(Command)
			End Try
		End Using

		' The reply is returned on success or failure, with Success and ErrorContext set by
		' whichever step failed.
		Return Reply
	End Function

End Class
