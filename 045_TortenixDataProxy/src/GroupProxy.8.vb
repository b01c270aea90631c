' Looks up group records in the local SQLite store, filtered by one GUID-valued column at a time:
' activity level, centre, department or genre. Each method checks the target table through
' ValidateLocalTable, then appends a parameterised where clause and a sort clause to the text from
' LookupSQL. It maps every returned row through ReadLookup into the reply's ModelList.
' UseMasterDatabase selects both the table that is validated and the table name used to exclude
' deleted rows. Query failures come back through Success and ErrorContext on the reply rather than
' being thrown.
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Models.Common
Imports Tortenix.Models.MasterTables
Imports System.Reflection

Partial Public Class GroupProxy
	Inherits TortenixBaseProxy
#Region "Lookup Functionality"
#Region "By Activity Level"
	Public Async Function GroupLookupByActivityLevelAsync(ByVal ActivityLevel As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupModel))
		Dim _Reply As New ServerModelListReplyContext(Of LKGroupModel)
		' If the selected table fails validation, the method returns at once with that error and
		' an empty list, so no query is sent.
		Dim _LocalTableState = ValidateLocalTable(UseMasterDatabase)

		If Not _LocalTableState.Success Then
			_Reply.Success = False
			_Reply.ErrorContext = _LocalTableState.ErrorContext
			Return _Reply
		End If

		Dim _TableName = "tblGroup"
		' The master variant differs only by the suffix, so tblGroup becomes tblGroupMaster; this
		' name qualifies RecordDeleted below so that soft-deleted rows of the selected table are
		' excluded.
		If (UseMasterDatabase) Then
			_TableName += "Master"
		End If

		Dim _SQL As String = ""
		Dim _SortOrder As String = GetLookupListSortOrder()

		' The stored sort clause is appended verbatim, so it must carry its own order by keywords;
		' when none is set, the list falls back to ordering by GroupDsc.
		If _SortOrder = "" Then
			_SortOrder = "order by GroupDsc"
		End If


		_SQL = LookupSQL(UseMasterDatabase)

		' With the default sort on the local table, the appended text reads " where ActivityLevel
		' = @ActivityLevel and tblGroup.RecordDeleted=0 order by GroupDsc".
		_SQL &= " where ActivityLevel = @ActivityLevel and " & _TableName & ".RecordDeleted=0 " & _SortOrder

		Using _SQLCommand As SqliteCommand = New SqliteCommand(_SQL, LocalDatabase.LocalDatabaseConnection)
			Try
				_SQLCommand.CommandType = CommandType.Text
				' The GUID is bound as text in its default lowercase hyphenated form, so a row
				' matches only if its column holds the same textual form.
				_SQLCommand.Parameters.AddWithValue("@ActivityLevel", ActivityLevel.ToString())

				'lgtm [cs/call-to-unmanaged-code] - Reason : Necessary in classes where ExecuteReader is not abstracted
				Using _SQLDatareader As SqliteDataReader = Await _SQLCommand.ExecuteReaderAsync
					' Rows are added in reader order, so the list keeps the ordering produced by
					' the sort clause.
					Do While _SQLDatareader.Read
						_Reply.ModelList.Add(ReadLookup(_SQLDatareader))
					Loop
				End Using

			Catch ex As Exception
				' Rows read before the failure stay in ModelList, so callers should check Success
				' before trusting the list.
				_Reply.Success = False
				_Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)

				' A description of the failing command is attached to the error context to show
				' which query text was run.
				_Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLCommand)
			End Try
		End Using

		Return _Reply
	End Function
#End Region
#Region "By Centre"
	Public Async Function GroupLookupByCentreIDAsync(ByVal CentreID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupModel))
		Dim _Reply As New ServerModelListReplyContext(Of LKGroupModel)
		Dim _LocalTableState = ValidateLocalTable(UseMasterDatabase)

		If Not _LocalTableState.Success Then
			_Reply.Success = False
			_Reply.ErrorContext = _LocalTableState.ErrorContext
			Return _Reply
		End If

		Dim _TableName = "tblGroup"
		If (UseMasterDatabase) Then
			_TableName += "Master"
		End If

		Dim _SQL As String = ""
		Dim _SortOrder As String = GetLookupListSortOrder()

		If _SortOrder = "" Then
			_SortOrder = "order by GroupDsc"
		End If


		' Same construction as the activity-level lookup, with CentreID as the filter column.
		_SQL = LookupSQL(UseMasterDatabase)

		_SQL &= " where CentreID = @CentreID and " & _TableName & ".RecordDeleted=0 " & _SortOrder

		Using _SQLCommand As SqliteCommand = New SqliteCommand(_SQL, LocalDatabase.LocalDatabaseConnection)
			Try
				_SQLCommand.CommandType = CommandType.Text
				' As with the other lookups, the GUID is compared as text, so its string format
				' must match what is stored.
				_SQLCommand.Parameters.AddWithValue("@CentreID", CentreID.ToString())

				'lgtm [cs/call-to-unmanaged-code] - Reason : Necessary in classes where ExecuteReader is not abstracted
				Using _SQLDatareader As SqliteDataReader = Await _SQLCommand.ExecuteReaderAsync
					Do While _SQLDatareader.Read
						_Reply.ModelList.Add(ReadLookup(_SQLDatareader))
					Loop
				End Using

			Catch ex As Exception
				' Partial results may remain in ModelList when this is set; only Success tells the
				' caller whether the list is complete.
				_Reply.Success = False
				_Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)

				_Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLCommand)
			End Try
		End Using

		Return _Reply
	End Function
#End Region
#Region "By Department"
	Public Async Function GroupLookupByDepartmentAsync(ByVal Department As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupModel))
		Dim _Reply As New ServerModelListReplyContext(Of LKGroupModel)
		Dim _LocalTableState = ValidateLocalTable(UseMasterDatabase)

		If Not _LocalTableState.Success Then
			_Reply.Success = False
			_Reply.ErrorContext = _LocalTableState.ErrorContext
			Return _Reply
		End If

		Dim _TableName = "tblGroup"
		If (UseMasterDatabase) Then
			_TableName += "Master"
		End If

		Dim _SQL As String = ""
		Dim _SortOrder As String = GetLookupListSortOrder()

		If _SortOrder = "" Then
			_SortOrder = "order by GroupDsc"
		End If


		_SQL = LookupSQL(UseMasterDatabase)

		' The clause qualifies only RecordDeleted with the table name; Department itself is left
		' unqualified in the joined lookup text.
		_SQL &= " where Department = @Department and " & _TableName & ".RecordDeleted=0 " & _SortOrder

		Using _SQLCommand As SqliteCommand = New SqliteCommand(_SQL, LocalDatabase.LocalDatabaseConnection)
			Try
				_SQLCommand.CommandType = CommandType.Text
				' An empty GUID is not rejected here; it is bound as its all-zero text and simply
				' matches whatever rows hold that value.
				_SQLCommand.Parameters.AddWithValue("@Department", Department.ToString())

				'lgtm [cs/call-to-unmanaged-code] - Reason : Necessary in classes where ExecuteReader is not abstracted
				Using _SQLDatareader As SqliteDataReader = Await _SQLCommand.ExecuteReaderAsync
					Do While _SQLDatareader.Read
						_Reply.ModelList.Add(ReadLookup(_SQLDatareader))
					Loop
				End Using

			Catch ex As Exception
				_Reply.Success = False
				_Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)

				_Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLCommand)
			End Try
		End Using

		Return _Reply
	End Function
#End Region
#Region "By Genre"
	Public Async Function GroupLookupByGenreAsync(ByVal Genre As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKGroupModel))
		Dim _Reply As New ServerModelListReplyContext(Of LKGroupModel)
		Dim _LocalTableState = ValidateLocalTable(UseMasterDatabase)

		If Not _LocalTableState.Success Then
			_Reply.Success = False
			_Reply.ErrorContext = _LocalTableState.ErrorContext
			Return _Reply
		End If

		Dim _TableName = "tblGroup"
		If (UseMasterDatabase) Then
			_TableName += "Master"
		End If

		Dim _SQL As String = ""
		Dim _SortOrder As String = GetLookupListSortOrder()

		If _SortOrder = "" Then
			_SortOrder = "order by GroupDsc"
		End If


		_SQL = LookupSQL(UseMasterDatabase)

		' With UseMasterDatabase set, this reads " where Genre = @Genre and
		' tblGroupMaster.RecordDeleted=0" followed by the sort clause.
		_SQL &= " where Genre = @Genre and " & _TableName & ".RecordDeleted=0 " & _SortOrder

		Using _SQLCommand As SqliteCommand = New SqliteCommand(_SQL, LocalDatabase.LocalDatabaseConnection)
			Try
				_SQLCommand.CommandType = CommandType.Text
				_SQLCommand.Parameters.AddWithValue("@Genre", Genre.ToString())

				'lgtm [cs/call-to-unmanaged-code] - Reason : Necessary in classes where ExecuteReader is not abstracted
				Using _SQLDatareader As SqliteDataReader = Await _SQLCommand.ExecuteReaderAsync
					' Each row is mapped by ReadLookup, so the column layout produced by LookupSQL
					' must suit that reader.
					Do While _SQLDatareader.Read
						_Reply.ModelList.Add(ReadLookup(_SQLDatareader))
					Loop
				End Using

			Catch ex As Exception
				_Reply.Success = False
				_Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)

				' The error context keeps the name of this method from GetCurrentMethod together
				' with the command description.
				_Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(_SQLCommand)
			End Try
		End Using

		Return _Reply
	End Function
#End Region
#End Region
End Class
