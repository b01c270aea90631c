' Manages the local SQLite table behind the marketing list sync and reads lookup rows from it.
' ValidateLocalTable is the gate the local read and write methods call first. It compares a
' per-table version kept in tblSyncTables, rebuilds the table when the version differs or the
' table is missing, and caches the table name in LocalDatabase.ValidatedObjectList so the check
' runs once. ReadLookup and LookupSQL are shared by the list and single-item lookups, which both
' skip rows flagged RecordDeleted.
Imports System.Text
Imports System.Data
Imports System.Data.Common
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite

Partial Public Class MarketingListProxy
	Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal APIKey As String)
		' Visual Basic calls the parameterless base constructor implicitly here before the key is
		' stored.
		Me.APIKey = APIKey
	End Sub

	#Region "Validate Local DB"
	''' <summary>
	''' ReplyObject is True when the table was already valid and False when it was just created or
	''' rebuilt. Success is False if any step fails.
	''' </summary>
	Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As  ServerObjectReplyContext(Of Boolean)
		Dim response As New ServerObjectReplyContext(of Boolean)
		response.ReplyObject = True
		Dim TableName as String
		TableName = "tblMarketingList"
		If UseMasterDatabase = True Then 
			TableName += "Master"
		End If

		'Skip all this if this table has already been validated.
		If LocalDatabase.ValidatedObjectList.Contains(TableName) Then
		Else

			'#########################################################################
			'Custom Code Start
			'#########################################################################
			Dim ExpectedVersionNo as Integer = 1
			Dim VersionNoResponse as ServerObjectReplyContext(Of Integer)
			VersionNoResponse = LocalDatabase.GetLocalObjectVersionNo(TableName)
			If VersionNoResponse.Success = False Then
				' A version lookup failure is converted into a Boolean reply with ReplyObject
				' False.
				response = VersionNoResponse.asServerObjectReplyContext(Of Boolean)(False)
				return (response)
			End If

			Dim TableExistsResponse as ServerObjectReplyContext(Of Boolean)
			TableExistsResponse = LocalDatabase.TableExists(TableName)
			If TableExistsResponse.Success = False Then
				return (TableExistsResponse)
			End If
			

			' With a stored version of 1 and the table present, nothing changes. If the table is
			' missing it is created, and a stored 0 drops and recreates the table and updates its
			' version row.
			If VersionNoResponse.ReplyObject <> ExpectedVersionNo OrElse TableExistsResponse.ReplyObject = False Then

				Dim localserverreply As ServerReplyContext
				' Drop table and then recreate it.
				If TableExistsResponse.ReplyObject = True Then
					' Dropping the table discards all of its local rows before the new schema is
					' created.
					localserverreply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
					If localserverreply.Success = False Then
						response.Success = False
						response.ErrorContext = localserverreply.ErrorContext
						return (response)
					End If
				End If

				Dim sb as New StringBuilder()
				sb.AppendLine("CREATE TABLE " & TableName & "(")
				' The key column holds GUID text, which ReadLookup parses back with Guid.Parse.
				sb.AppendLine("  [MarketingList] [text]  Not NULL Primary Key, ")
				sb.AppendLine("  [MarketingListDsc] [nvarchar]  Not NULL, ")
				sb.AppendLine("  [Query] [nvarchar]  Not NULL, ")
				sb.AppendLine("  [Archive] [bit]  Not NULL, ")
				sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
				sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
				sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
				localserverreply = LocalDatabase.ExecuteLocalSQL(sb.ToString())
				If localserverreply.Success = False Then
					response.Success = False
					response.ErrorContext = localserverreply.ErrorContext
					return (response)
				End If

				
				' A version reply of -1 inserts a new tblSyncTables row; any other value updates
				' the existing one to 1.
				If VersionNoResponse.ReplyObject = -1 Then	
					localserverreply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
					If localserverreply.Success = False Then
						response.Success = False
						response.ErrorContext = localserverreply.ErrorContext
						return (response)
					End If
				Else
					localserverreply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
					If localserverreply.Success = False Then
						response.Success = False
						response.ErrorContext = localserverreply.ErrorContext
						return (response)
					End If
				End If
				response.ReplyObject = False
				'#########################################################################
				'Custom Code End 
				'#########################################################################
			End If

			' The name is cached only after every step succeeds. Each early Return skips this, so
			' a failed validation is retried on the next call.
			LocalDatabase.ValidatedObjectList.Add(TableName & "")
		End If
	    return (response)
	End Function
	#End Region 
	#Region "Read Lookup"
	Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) as LKMarketingListModel

		Dim m As New LKMarketingListModel()
		' Guid.Parse throws on text that is not a GUID, and the calling lookup's Catch turns that
		' into a failed reply.
		m.MarketingList = Guid.Parse(CType(sdr("MarketingList"), String))
		m.MarketingListDsc = CType(sdr("MarketingListDsc"), String)
		m.Query = CType(sdr("Query"), String)
		m.Archive = CType(sdr("Archive"), Boolean)
 
        Return (m)
	End Function
	#End Region 
	#Region "Lookup Get List SQL"
	Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) as String
		Dim sql As String
		
		Dim TableName as String
		TableName = "tblMarketingList"
		If UseMasterDatabase = True Then 
			TableName += "Master"
		End If
		sql = "Select * from " & TableName & ""
		Return (sql)
	End Function
	#End Region 'Lookup Get List SQL
	#Region "Get Lookup List"
	Public Async Function MarketingListLookupAsync(Optional Predicate As String = "",	Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(of LKMarketingListModel))
		Dim response As ServerLKModelListReplyContext(Of LKMarketingListModel)
		response = New ServerLKModelListReplyContext(Of LKMarketingListModel)

		'Make sure the Offline table is here...
		Dim ValidateResponse As ServerObjectReplyContext(Of Boolean)
		ValidateResponse = ValidateLocalTable(UseMasterDatabase)

		Dim TableName as String
		TableName = "tblMarketingList"
		If UseMasterDatabase = True Then 
			TableName += "Master"
		End If


		If ValidateResponse.Success = true Then 
			Dim SQL As String = ""
			
			Dim SortOrder as string 
            SortOrder = GetLookupListSortOrder()
			If Sortorder = "" Then 
				' With no configured sort order, rows are ordered by description.
				sortorder = "order by " & TableName & ".MarketingListDsc" 
			End If
			SQL = LookupSQL(UseMasterDatabase)

			If Predicate = "" Then
                SQL += " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
				' The predicate is parenthesised so its own OR cannot escape the deleted filter.
				' For example, "Archive = 0 or Query = ''" becomes "where (Archive = 0 or Query =
				' '') and tblMarketingList.RecordDeleted = 0 order by …".
				SQL += " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 "  & SortOrder
			End If

			Using sqliteCmd as New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection())
			
				Try
					sqliteCmd.CommandType = CommandType.Text

					Using sdr As SqliteDataReader = await sqliteCmd.ExecuteReaderAsync
						Do While sdr.Read()
							' Rows are added in the order the ORDER BY returns them.
							response.ModelList.Add(ReadLookup(sdr))
						Loop
					End Using

					Return(response)
				Catch ex as Exception
					response.Success = False
					response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteCmd)
					Return(response)
				End Try
			End Using
				
		Else
			' On a validation failure, the empty reply carries the validation error instead of any
			' rows.
			response.Success = false 
			response.ErrorContext = ValidateResponse.ErrorContext
		End If

		Return (response)

	End Function
	#End Region 
	#Region "Get Lookup Item"
	Public Async Function MarketingListLookupItemAsync(Byval ID AS Guid, _
																Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(of LKMarketingListModel))
		Dim response As ServerLKModelReplyContext(of LKMarketingListModel)

		'Make sure the Offline table is here...
		Dim ValidateResponse As ServerObjectReplyContext(Of Boolean)
		ValidateResponse = ValidateLocalTable(UseMasterDatabase)

		If ValidateResponse.Success = False Then
			Return New ServerLKModelReplyContext(of LKMarketingListModel) With {.Success = False, .ErrorContext = ValidateResponse.ErrorContext}
		End If	

		Dim TableName as String
		TableName = "tblMarketingList"
		If UseMasterDatabase = True Then 
			TableName += "Master"
		End If

		response = new ServerLKModelReplyContext(Of LKMarketingListModel)

		' The ID is placed into the SQL text inside quotes, matching the GUID text stored by the
		' upsert.
		Using sqliteCmd as New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where MarketingList = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString()), LocalDatabase.LocalDatabaseConnection())
			Try
				sqliteCmd.CommandType = CommandType.Text

				Using sdr As SqliteDataReader = await sqliteCmd.ExecuteReaderAsync
					Do While sdr.Read()
						' If several rows matched, the last would win, but the primary key allows
						' at most one. With no match, this code never assigns Model.
						response.Model = (ReadLookup(sdr))
					Loop
				End Using 
 
				Return(response)
			Catch ex as Exception
				response.Success = False
				response.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
				response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqliteCmd)
				Return(response)
			End Try
		End Using
	End Function
	#End Region 
End Class
