' Deletes and looks up invoice line rows in SQLite, using the table name with "Master" appended
' when UseMasterDatabase is set. The two delete methods either remove rows outright or flag them
' with RecordDeleted = 1, depending on RecordInSync, each inside a transaction on its own
' connection. Exceptions are caught and reported through the returned reply context rather than
' thrown. The single-item lookup builds a predicate and reuses the list lookup, which always
' excludes flagged rows.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineProxy
	Inherits TortenixBaseProxy


	''' <summary>
	''' When RecordInSync is True the row is physically deleted; otherwise it is only flagged
	''' RecordDeleted = 1, which the lookups below filter out.
	''' </summary>
	Public Async Function DeleteDLInvoiceLineToSyncAsync(ByVal RecordInSync As Boolean, ByVal TransLineID As Guid) As Task(Of ServerReplyContext)
		Dim replyCTX As New ServerReplyContext
		Dim TheTable As String = "tblDLInvoiceLine"
		' For example, "tblDLInvoiceLine" becomes "tblDLInvoiceLineMaster".
		If Me.UseMasterDatabase = True Then
			TheTable &= "Master"
		End If
		Using cnn As New DatabaseConnection
			Using transaction As SqliteTransaction = cnn.Connection.BeginTransaction(True)
				If RecordInSync = True Then
					Using cmd As New SqliteCommand("Delete from " & TheTable & " where [TransLineID] = @TransLineID", cnn.Connection, transaction)
						Try
							cmd.CommandType = CommandType.Text
							' The Guid is bound as its string form, so the comparison is against
							' text.
							cmd.Parameters.AddWithValue("@TransLineID", TransLineID.ToString)
							Await cmd.ExecuteNonQueryAsync
						Catch ex As Exception
							replyCTX.Success = False
							replyCTX.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
							replyCTX.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				Else
					Using cmd As New SqliteCommand("Update " & TheTable & " Set RecordDeleted = 1 where [TransLineID] = @TransLineID", cnn.Connection, transaction)
						Try
							cmd.CommandType = CommandType.Text
							cmd.Parameters.AddWithValue("@TransLineID", TransLineID.ToString)
							Await cmd.ExecuteNonQueryAsync
						Catch ex As Exception
							replyCTX.Success = False
							replyCTX.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
							replyCTX.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				End If
				' Commit is reached whether or not the command threw, because the exception is
				' caught inside the Using; the outcome is carried by replyCTX.Success.
				transaction.Commit()
			End Using
		End Using
		Return replyCTX
	End Function

	''' <summary>
	''' Same as the single-row version, but matches every ID in the list with one In clause.
	''' </summary>
	Public Async Function DeleteDLInvoiceLineListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncTransLineIDGuids As List(Of Guid)) As Task(Of ServerReplyContext)
		Dim replyCTX As New ServerReplyContext
		Dim TheTable As String = "tblDLInvoiceLine"
		If Me.UseMasterDatabase = True Then
			TheTable &= "Master"
		End If
		' The IDs are written into the SQL as quoted literals, not parameters; for IDs g1 and g2
		' the text is 'g1','g2'. An empty list leaves it empty, so the clause becomes In ().
		Dim transLineIDString As String = ""
		For Each transLineID As Guid In syncTransLineIDGuids
			If transLineIDString <> "" Then transLineIDString &= ","
			transLineIDString &= "'" & transLineID.ToString & "'"
		Next
		Using cnn As New DatabaseConnection
			Using transaction As SqliteTransaction = cnn.Connection.BeginTransaction(True)
				If RecordInSync = True Then
					Using cmd As New SqliteCommand("Delete from " & TheTable & " where [TransLineID] In (" & transLineIDString & ")", cnn.Connection, transaction)
						Try
							cmd.CommandType = CommandType.Text
							Await cmd.ExecuteNonQueryAsync
						Catch ex As Exception
							replyCTX.Success = False
							replyCTX.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
							replyCTX.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using
				Else
					Using cmd As New SqliteCommand("Update " & TheTable & " Set RecordDeleted = 1 where [TransLineID] In (" & transLineIDString & ")", cnn.Connection, transaction)
						Try
							cmd.CommandType = CommandType.Text
							Await cmd.ExecuteNonQueryAsync
						Catch ex As Exception
							replyCTX.Success = False
							replyCTX.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
							replyCTX.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
						End Try
					End Using

				End If
				transaction.Commit()
			End Using
		End Using
		Return replyCTX
	End Function

	''' <summary>
	''' Predicate is raw SQL wrapped in parentheses and ANDed with the RecordDeleted = 0 filter.
	''' </summary>
	Public Async Function DLInvoiceLineLookupAsync(Optional ByVal Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKDLInvoiceLineModel))
		Dim replyCTX As New ServerLKModelListReplyContext(Of LKDLInvoiceLineModel)
		Dim TheList As New List(Of LKDLInvoiceLineModel)
		Dim TheTable As String = "tblDLInvoiceLine"
		If Me.UseMasterDatabase = True Then
			TheTable &= "Master"
		End If
		Dim FinalSQL As String = ""
		Dim OrderBySQL As String = ""
		OrderBySQL = Me.GetLookupListSortOrder()
		' Falls back to ordering by TransID when GetLookupListSortOrder returns an empty string.
		If OrderBySQL = "" Then OrderBySQL = "order by " & TheTable & ".TransID"
		FinalSQL = Me.LookupSQL
		If Predicate = "" Then
			FinalSQL &= " where " & TheTable & ".RecordDeleted = 0 " & OrderBySQL
		Else
			' With predicate X and no custom sort, the text is LookupSQL followed by where (X) and
			' tblDLInvoiceLine.RecordDeleted = 0 order by tblDLInvoiceLine.TransID.
			FinalSQL &= " where (" & Predicate & ") and " & TheTable & ".RecordDeleted = 0 " & OrderBySQL
		End If
		Using cnn As New DatabaseConnection
			Using cmd As New SqliteCommand(FinalSQL, cnn.Connection)
				Try
					cmd.CommandType = CommandType.Text
					Using dr = Await cmd.ExecuteReaderAsync
						Do While dr.Read
							' ReadLookup maps the current row to a lookup model.
							TheList.Add(ReadLookup(dr))
						Loop
					End Using
					' Assigned only after every row has been read without error.
					replyCTX.ModelList = TheList
				Catch ex As Exception
					replyCTX.Success = False
					replyCTX.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
					replyCTX.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
				End Try
			End Using
		End Using
		Return replyCTX
	End Function

    Public Async Function DLInvoiceLineLookupItemAsync(ByVal TransLineID As Guid) As Task(Of ServerLKModelReplyContext(Of LKDLInvoiceLineModel))
        Dim replyCTX As New ServerLKModelReplyContext(Of LKDLInvoiceLineModel)
        Dim TheTable As String = "tblDLInvoiceLine"
        If Me.UseMasterDatabase = True Then
            TheTable &= "Master"
        End If
        ' The predicate qualifies TransLineID with the table name, for example
        ' tblDLInvoiceLineMaster.TransLineID = '<id>' in master mode.
        Dim listReplyCTX As ServerLKModelListReplyContext(Of LKDLInvoiceLineModel) = Await Me.DLInvoiceLineLookupAsync(String.Format(TheTable & ".TransLineID = '{0}'", TransLineID.ToString))
        If listReplyCTX.Success Then
            ' FirstOrDefault yields Nothing when no row matches, including a row that is flagged
            ' as deleted.
            replyCTX.Model = listReplyCTX.ModelList.FirstOrDefault
        Else
            ' Passes the list lookup's error context through unchanged.
            replyCTX.SetError(listReplyCTX.ErrorContext, "")
        End If
        Return replyCTX
    End Function

End Class
