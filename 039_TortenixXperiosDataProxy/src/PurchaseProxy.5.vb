' Removes and looks up purchase rows in SQLite, using tblPurchaseMaster instead of tblPurchase
' whenever UseMasterDatabase is set. The two delete methods either erase rows or only set
' RecordDeleted to 1, chosen by RecordInSync, each inside one transaction on a new
' DatabaseConnection. PurchaseLookupAsync joins LookupSQL, an optional caller predicate and a
' RecordDeleted = 0 filter, so soft-deleted rows are filtered out of every lookup.
' PurchaseLookupItemAsync reuses it with a single-ID predicate. Exceptions from the statements are
' caught and reported through the returned reply context instead of being thrown.
Imports Microsoft.Data.Sqlite
Partial Public Class PurchaseProxy 
	Inherits TortenixBaseProxy 

	''' <summary>
	''' Hard-deletes the row when RecordInSync is True; otherwise it only sets RecordDeleted to 1,
	''' so the row stays in the table but drops out of lookups.
	''' </summary>
	Public Async Function DeletePurchaseToSyncAsync(RecordInSync As Boolean, PurchaseID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext) 
		Dim RC As New Tortenix.Xperios.Core.ServerReplyContext 
		Dim x As String = "tblPurchase" 
		If UseMasterDatabase Then x = x & "Master" 
		Using db As New DatabaseConnection 
			' True asks Microsoft.Data.Sqlite for a deferred transaction, so the database lock is
			' taken at the first statement rather than at BEGIN.
			Using SQLTransaction As SqliteTransaction = db.Connection.BeginTransaction(True) 
				If RecordInSync Then 
					Using cmd As New SqliteCommand("Delete from " & x & " where [PurchaseID] = @PurchaseID", db.Connection, SQLTransaction) 
						cmd.CommandType = Data.CommandType.Text 
						Try 
							' The GUID is bound as text from Guid.ToString, which gives the
							' lowercase hyphenated form.
							cmd.Parameters.AddWithValue("@PurchaseID", PurchaseID.ToString) 
							Await cmd.ExecuteNonQueryAsync 
						Catch Ex As Exception 
							' Only the failure path sets Success to False; the command text is
							' attached so the failing SQL can be read from the error context.
							RC.Success = False 
							RC.ErrorContext = ProxyHelper.GetErrorContext(Ex, Reflection.MethodBase.GetCurrentMethod.ToString) 
							RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd) 
						End Try 
					End Using 
				Else 
					Using cmd As New SqliteCommand("Update " & x & " Set RecordDeleted = 1 where [PurchaseID] = @PurchaseID", db.Connection, SQLTransaction) 
						cmd.CommandType = Data.CommandType.Text 
						Try 
							cmd.Parameters.AddWithValue("@PurchaseID", PurchaseID.ToString) 
							Await cmd.ExecuteNonQueryAsync 
						Catch cnn As Exception 
							RC.Success = False 
							RC.ErrorContext = ProxyHelper.GetErrorContext(cnn, Reflection.MethodBase.GetCurrentMethod.ToString) 
							RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd) 
						End Try 
					End Using 
				End If 
				' This commit is reached even after a caught failure, so RC.Success is the only
				' sign that the statement did not apply.
				SQLTransaction.Commit() 
			End Using 
		End Using 
		Return RC 
	End Function 

	Public Async Function DeletePurchaseListToSyncAsync(RecordInSync As Boolean, syncPurchaseIDGuids As List(Of Guid)) As Task(Of Tortenix.Xperios.Core.ServerReplyContext) 
		Dim RC As New Tortenix.Xperios.Core.ServerReplyContext 
		Dim x As String = "tblPurchase" 
		If UseMasterDatabase Then x = x & "Master" 
		Dim sPurchaseIDList As String = "" 
		For Each purchaseID As Guid In syncPurchaseIDGuids 
			' Builds a quoted, comma-separated list. For example, two IDs give 'id1','id2'. The
			' comma goes only before the second and later entries, and an empty input list leaves
			' the string empty.
			If sPurchaseIDList <> "" Then sPurchaseIDList = sPurchaseIDList & "," 
			sPurchaseIDList = sPurchaseIDList & "'" & purchaseID.ToString & "'" 
		Next 
		Using db As New DatabaseConnection 
			Using SQLTransaction As SqliteTransaction = db.Connection.BeginTransaction(True) 
				If RecordInSync Then 
					' The IDs are already inside the SQL text, so no parameters are bound here,
					' unlike the single-ID method.
					Using cmd As New SqliteCommand("Delete from " & x & " where [PurchaseID] In (" & sPurchaseIDList & ")", db.Connection, SQLTransaction) 
						cmd.CommandType = Data.CommandType.Text 
						Try 
							Await cmd.ExecuteNonQueryAsync 
						Catch Ex As Exception 
							RC.Success = False 
							RC.ErrorContext = ProxyHelper.GetErrorContext(Ex, Reflection.MethodBase.GetCurrentMethod.ToString) 
							RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd) 
						End Try 
					End Using 
				Else 
					Using cmd As New SqliteCommand("Update " & x & " Set RecordDeleted = 1 where [PurchaseID] In (" & sPurchaseIDList & ")", db.Connection, SQLTransaction) 
						cmd.CommandType = Data.CommandType.Text 
						Try 
							Await cmd.ExecuteNonQueryAsync 
						Catch cnn As Exception 
							RC.Success = False 
							RC.ErrorContext = ProxyHelper.GetErrorContext(cnn, Reflection.MethodBase.GetCurrentMethod.ToString) 
							RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd) 
						End Try 
					End Using 
				End If 
				SQLTransaction.Commit() 
			End Using 
		End Using 
		Return RC 
	End Function 

	Public Async Function PurchaseLookupAsync(Optional Predicate As String = "") As Task(Of Tortenix.Xperios.Core.ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKPurchaseModel)) 
		Dim RC As New Tortenix.Xperios.Core.ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKPurchaseModel) 
		Dim ModelList As New List(Of Tortenix.Xperios.Models.LKPurchaseModel) 
		Dim x As String = "tblPurchase" 
		If UseMasterDatabase Then x = x & "Master" 
		Dim SQLText As String = "" 
		Dim sortOrder As String = GetLookupListSortOrder() 
		' Falls back to ordering by ApplicationDateTime when GetLookupListSortOrder returns an
		' empty string.
		If sortOrder = "" Then sortOrder = "order by " & x & ".ApplicationDateTime" 
		SQLText = LookupSQL() 
		If Predicate = "" Then 
			SQLText = SQLText & " where " & x & ".RecordDeleted = 0 " & sortOrder 
		Else 
			' The parentheses keep an OR inside Predicate from getting round the RecordDeleted
			' filter: "a OR b" becomes "(a OR b) and ...RecordDeleted = 0".
			SQLText = SQLText & " where (" & Predicate & ") and " & x & ".RecordDeleted = 0 " & sortOrder 
		End If 
		Using db As New DatabaseConnection 
			Using cmd As New SqliteCommand(SQLText, db.Connection) 
				Try 
					cmd.CommandType = Data.CommandType.Text 
					Using SQLReader As SqliteDataReader = Await cmd.ExecuteReaderAsync 
						While SQLReader.Read 
							ModelList.Add(ReadLookup(SQLReader)) 
						End While 
					End Using 
					' ModelList is an empty list, not Nothing, when no rows match.
					RC.ModelList = ModelList 
					Return RC 
				Catch Ex As Exception 
					RC.Success = False 
					RC.ErrorContext = ProxyHelper.GetErrorContext(Ex, Reflection.MethodBase.GetCurrentMethod.ToString) 
					RC.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd) 
					Return RC 
				End Try 
			End Using 
		End Using 
	End Function 

	Public Async Function PurchaseLookupItemAsync(PurchaseID As Guid) As Task(Of Tortenix.Xperios.Core.ServerLKModelReplyContext(Of Tortenix.Xperios.Models.LKPurchaseModel)) 
		Dim RC As New Tortenix.Xperios.Core.ServerLKModelReplyContext(Of Tortenix.Xperios.Models.LKPurchaseModel) 
		Dim x As String = "tblPurchase" 
		If UseMasterDatabase Then x = x & "Master" 
		' Reuses the list lookup with a predicate such as tblPurchase.PurchaseID = '<guid>', so
		' the same RecordDeleted filter and sort order apply.
		Dim RC2 As Tortenix.Xperios.Core.ServerLKModelListReplyContext(Of Tortenix.Xperios.Models.LKPurchaseModel) = Await PurchaseLookupAsync(String.Format(x & ".PurchaseID = '{0}'", PurchaseID)) 
		If RC2.Success Then 
			' FirstOrDefault leaves Model as Nothing when no live row has that ID, and SetError is
			' not called in that case.
			RC.Model = RC2.ModelList.FirstOrDefault 
		Else 
			RC.SetError(RC2.ErrorContext, "") 
		End If 
		Return RC 
	End Function 
End Class 
