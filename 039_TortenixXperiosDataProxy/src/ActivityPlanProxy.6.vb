' Deletes and looks up activity plan rows in a SQLite table named tblActivityPlan, or
' tblActivityPlanMaster when UseMasterDatabase is set. The delete method matches a list of plan
' guids and either removes the rows or sets RecordDeleted to 1, inside one transaction. The
' lookups run LookupSQL with an optional predicate, a RecordDeleted = 0 filter and a sort order,
' and the single-item and centre lookups just pass their own predicate to the list lookup.
' ProgressSchedulesAsync instead goes through GetModelListAsync with a route and predicate.
' Exceptions are caught and returned in the reply context together with a description of the
' failing command.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanProxy
	Inherits TortenixBaseProxy

#Region "DELETE"

	''' <summary>
	''' RecordInSync True removes the rows outright; False only marks them with RecordDeleted = 1 so
	''' they remain in the table.
	''' </summary>
	Public Async Function DeleteActivityPlanListToSyncAsync(
			   ByVal RecordInSync As Boolean,
			   ByVal syncActivityPlanGuids As List(Of Guid)) As Task(Of ServerReplyContext)

		Dim replyContext As New ServerReplyContext
		Dim TableName = "tblActivityPlan"
		If Me.UseMasterDatabase Then
			TableName &= "Master"
		End If
		' Builds the IN list from quoted guid strings, for example two guids give 'guid1','guid2'.
		Dim WhereClause = ""
		For Each SyncGuid In syncActivityPlanGuids
			If WhereClause <> "" Then
				WhereClause &= ","
			End If
			WhereClause &= "'" & SyncGuid.ToString() & "'"
		Next
		Using Conn As New DatabaseConnection
			Using Tx = Conn.Connection.BeginTransaction(True)
				If RecordInSync = True Then
					Using cmd = New SqliteCommand("Delete from " & TableName &
						 " where [ActivityPlan] In (" & WhereClause & ")",
						 Conn.Connection, Tx)
						Try
							cmd.CommandType = CommandType.Text
							Dim Modified = Await cmd.ExecuteNonQueryAsync
						Catch ex As Exception
							replyContext.Success = False
							replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
							replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				Else
					Using cmd = New SqliteCommand("Update " & TableName &
						 " Set RecordDeleted = 1 where [ActivityPlan] In (" & WhereClause & ")",
						 Conn.Connection, Tx)
						Try
							cmd.CommandType = CommandType.Text
							Dim Modified = Await cmd.ExecuteNonQueryAsync
						Catch ex As Exception
							replyContext.Success = False
							replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
							replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				End If
				' The commit is reached on both the delete and the update path.
				Tx.Commit()
			End Using
		End Using

		Return replyContext
	End Function

#End Region

#Region "LOOKUP"

	Public Async Function ActivityPlanLookupAsync(
	 Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))

		Dim replyContext As New ServerLKModelListReplyContext(Of LKActivityPlanModel)
		Dim ModelList As New List(Of LKActivityPlanModel)
		Dim TableName = "tblActivityPlan"
		If Me.UseMasterDatabase Then
			TableName &= "Master"
		End If
		Dim WhereClause = ""
		' A sort order from GetLookupListSortOrder takes precedence; otherwise rows are ordered by
		' ActivityPlanDsc.
		Dim OrderBy = Me.GetLookupListSortOrder()
		If OrderBy = "" Then
			OrderBy = "order by " & TableName & ".ActivityPlanDsc"
		End If
		' LookupSQL supplies the start of the query, and the where clause and ordering are
		' appended to it.
		WhereClause = Me.LookupSQL()
		If Predicate = "" Then
			WhereClause &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
		Else
			' The caller's predicate is wrapped in parentheses so that an OR inside it cannot
			' bypass the RecordDeleted = 0 filter.
			WhereClause &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
		End If
		Using Conn As New DatabaseConnection
			Using cmd = New SqliteCommand(WhereClause, Conn.Connection)
				Try
					cmd.CommandType = CommandType.Text
					Using Reader = Await cmd.ExecuteReaderAsync
						Do While Reader.Read()
							ModelList.Add(ReadLookup(Reader))
						Loop
					End Using
					replyContext.ModelList = ModelList
				Catch ex As Exception
					replyContext.Success = False
					replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
					replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End Using
		Return replyContext

	End Function

	Public Async Function ProgressSchedulesAsync(ByVal AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ActivityPlan_ProgressSchedulesModel))
		' The guid is placed in the predicate without quotes, unlike the SQL predicates built in
		' the lookup methods.
		Dim Predicate As String = String.Format("AcademicYear={0}", AcademicYear)
		Return Await GetModelListAsync(Of ActivityPlan_ProgressSchedulesModel)("ActivityPlan/ProgressSchedules", Predicate).ConfigureAwait(False)
	End Function

	Public Async Function ActivityPlanLookupItemAsync(ByVal ActivityPlan As Guid) As Task(Of ServerLKModelReplyContext(Of LKActivityPlanModel))

		Dim replyContext As New ServerLKModelReplyContext(Of LKActivityPlanModel)
		Dim TableName = "tblActivityPlan"
		If Me.UseMasterDatabase Then
			' Assigning the full name gives the same table name as the suffix used in the other
			' methods.
			TableName = "tblActivityPlanMaster"
		End If
		Dim listReplyContext = Await Me.ActivityPlanLookupAsync(
		 String.Format(TableName & ".ActivityPlan = '{0}'", ActivityPlan))
		If listReplyContext.Success Then
			' FirstOrDefault leaves Model as Nothing when no row matches, without marking the
			' reply as an error.
			replyContext.Model = listReplyContext.ModelList.FirstOrDefault()
		Else
			' An error from the list lookup is copied into this single-item reply.
			replyContext.SetError(listReplyContext.ErrorContext, "")
		End If
		Return replyContext

	End Function

	Public Async Function ActivityPlanLookupByCentreIDAsync(ByVal CentreID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKActivityPlanModel))

		Dim TableName = "tblActivityPlan"
		If Me.UseMasterDatabase Then
			TableName = "tblActivityPlanMaster"
		End If

		' Returns every non-deleted plan for the centre through the shared lookup, so the same
		' sort order applies.
		Return Await Me.ActivityPlanLookupAsync(String.Format(
		 "{0}.CentreID = '{1}'", TableName, CentreID))

	End Function

#End Region

End Class
