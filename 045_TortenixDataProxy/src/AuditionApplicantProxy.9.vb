' Reads audition applicant lookup rows from the local SQLite database, filtered by one Guid column
' at a time. Every method follows the same sequence: check the table through ValidateLocalTable,
' pick the plain or Master table name, append a parameterised where clause and sort order to the
' text from LookupSQL, then map each row with ReadLookup into the reply's ModelList. All of them
' use the connection held by LocalDatabase. Query failures are reported through the reply's
' Success flag and ErrorContext rather than thrown. The same UseMasterDatabase flag feeds
' validation, the table name and LookupSQL.
Imports System
Imports System.Collections.Generic
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class AuditionApplicantProxy
	Inherits TortenixBaseProxy

	''' <summary>
	''' Returns the lookup list of audition applicants with the given leave reason.
	''' </summary>
	Public Async Function AuditionApplicantLookupByLeaveReasonAsync(LeaveReason As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantModel))
		Dim objReply As New ServerModelListReplyContext(Of LKAuditionApplicantModel)
		' Validation runs before any SQL is built; on failure its ErrorContext is copied over and
		' the empty list is returned without querying.
		Dim objValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If objValidateReply.Success = False Then
			objReply.Success = False
			objReply.ErrorContext = objValidateReply.ErrorContext
			Return objReply
		End If

		Dim strTableName As String = "tblAuditionApplicant"
		' Appending Master gives tblAuditionApplicantMaster, so every column reference built below
		' names that table when UseMasterDatabase is True.
		If UseMasterDatabase = True Then
			strTableName &= "Master"
		End If

		Dim strSQL As String = ""
		Dim strOrderBy As String = GetLookupListSortOrder()
		' An empty result means no configured order, so the list falls back to sorting by
		' Audition; a non-empty result is appended exactly as returned and so must carry its own
		' order by keyword.
		If strOrderBy = "" Then
			strOrderBy = "order by " & strTableName & ".Audition"
		End If

		strSQL = LookupSQL(UseMasterDatabase)
		' With UseMasterDatabase False this appends " where tblAuditionApplicant.LeaveReason =
		' @LeaveReason and tblAuditionApplicant.RecordDeleted=0 order by
		' tblAuditionApplicant.Audition", excluding rows whose RecordDeleted is not 0.
		strSQL &= " where " & strTableName & ".LeaveReason = " & "@LeaveReason" & " and " & strTableName & ".RecordDeleted=0 " & strOrderBy

		Using cmdLocal = New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
			Try
				cmdLocal.CommandType = CommandType.Text
				' The Guid is bound in its ToString form, 36 lowercase hex characters with
				' hyphens, so it compares equal only to rows holding that same text.
				cmdLocal.Parameters.AddWithValue("@LeaveReason", LeaveReason.ToString())
				Using objReader As SqliteDataReader = Await cmdLocal.ExecuteReaderAsync()
					Do While objReader.Read()
						' Rows are added as they are read, so if reading fails midway the reply
						' keeps the rows already mapped alongside the error.
						objReply.ModelList.Add(ReadLookup(objReader))
					Loop
				End Using
			Catch ex As Exception
				objReply.Success = False
				' The error names this method through reflection, and the command text with its
				' parameters is documented while cmdLocal is still undisposed inside its Using
				' block.
				objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdLocal)
			End Try

		End Using
		Return objReply
	End Function

	''' <summary>
	''' Returns the lookup list of audition applicants with the given VAT code.
	''' </summary>
	Public Async Function AuditionApplicantLookupByVATCodeAsync(VATCode As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantModel))
		Dim objReply As New ServerModelListReplyContext(Of LKAuditionApplicantModel)
		Dim objValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If objValidateReply.Success = False Then
			objReply.Success = False
			objReply.ErrorContext = objValidateReply.ErrorContext
			Return objReply
		End If

		Dim strTableName As String = "tblAuditionApplicant"
		If UseMasterDatabase = True Then
			strTableName &= "Master"
		End If

		Dim strSQL As String = ""
		Dim strOrderBy As String = GetLookupListSortOrder()
		If strOrderBy = "" Then
			' Because the table name was suffixed first, the fallback sort also follows it, for
			' example "order by tblAuditionApplicantMaster.Audition".
			strOrderBy = "order by " & strTableName & ".Audition"
		End If

		strSQL = LookupSQL(UseMasterDatabase)
		' The placeholder @VATCode must match the name added to Parameters below, or the command
		' would run without a value for it.
		strSQL &= " where " & strTableName & ".VATCode = " & "@VATCode" & " and " & strTableName & ".RecordDeleted=0 " & strOrderBy

		Using cmdLocal = New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
			Try
				cmdLocal.CommandType = CommandType.Text
				cmdLocal.Parameters.AddWithValue("@VATCode", VATCode.ToString())
				Using objReader As SqliteDataReader = Await cmdLocal.ExecuteReaderAsync()
					Do While objReader.Read()
						objReply.ModelList.Add(ReadLookup(objReader))
					Loop
				End Using
			Catch ex As Exception
				objReply.Success = False
				objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdLocal)
			End Try

		End Using
		' This return serves both success and caught errors, so callers must check Success before
		' relying on ModelList.
		Return objReply
	End Function

	''' <summary>
	''' Returns the lookup list of audition applicants with the given discount code.
	''' </summary>
	Public Async Function AuditionApplicantLookupByDiscountCodeIDAsync(DiscountCodeID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantModel))
		Dim objReply As New ServerModelListReplyContext(Of LKAuditionApplicantModel)
		Dim objValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If objValidateReply.Success = False Then
			objReply.Success = False
			objReply.ErrorContext = objValidateReply.ErrorContext
			Return objReply
		End If

		Dim strTableName As String = "tblAuditionApplicant"
		If UseMasterDatabase = True Then
			strTableName &= "Master"
		End If

		Dim strSQL As String = ""
		Dim strOrderBy As String = GetLookupListSortOrder()
		If strOrderBy = "" Then
			strOrderBy = "order by " & strTableName & ".Audition"
		End If

		strSQL = LookupSQL(UseMasterDatabase)
		' A Guid that no row holds in DiscountCodeID yields an empty list, not an error.
		strSQL &= " where " & strTableName & ".DiscountCodeID = " & "@DiscountCodeID" & " and " & strTableName & ".RecordDeleted=0 " & strOrderBy

		Using cmdLocal = New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
			Try
				cmdLocal.CommandType = CommandType.Text
				cmdLocal.Parameters.AddWithValue("@DiscountCodeID", DiscountCodeID.ToString())
				Using objReader As SqliteDataReader = Await cmdLocal.ExecuteReaderAsync()
					Do While objReader.Read()
						objReply.ModelList.Add(ReadLookup(objReader))
					Loop
				End Using
			Catch ex As Exception
				' Only exceptions raised while binding, executing or reading arrive here; the
				' outer Using still disposes cmdLocal after this handler ends.
				objReply.Success = False
				objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdLocal)
			End Try

		End Using
		Return objReply
	End Function

	''' <summary>
	''' Returns the lookup list of audition applicants with the given first bursary.
	''' </summary>
	Public Async Function AuditionApplicantLookupByBursary1Async(Bursary1 As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantModel))
		Dim objReply As New ServerModelListReplyContext(Of LKAuditionApplicantModel)
		Dim objValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
		If objValidateReply.Success = False Then
			objReply.Success = False
			objReply.ErrorContext = objValidateReply.ErrorContext
			Return objReply
		End If

		Dim strTableName As String = "tblAuditionApplicant"
		If UseMasterDatabase = True Then
			strTableName &= "Master"
		End If

		Dim strSQL As String = ""
		Dim strOrderBy As String = GetLookupListSortOrder()
		If strOrderBy = "" Then
			strOrderBy = "order by " & strTableName & ".Audition"
		End If

		' LookupSQL supplies the leading part of the statement; only the Bursary1 filter differs
		' from the other lookups in this class.
		strSQL = LookupSQL(UseMasterDatabase)
		strSQL &= " where " & strTableName & ".Bursary1 = " & "@Bursary1" & " and " & strTableName & ".RecordDeleted=0 " & strOrderBy

		Using cmdLocal = New SqliteCommand(strSQL, LocalDatabase.LocalDatabaseConnection)
			Try
				cmdLocal.CommandType = CommandType.Text
				cmdLocal.Parameters.AddWithValue("@Bursary1", Bursary1.ToString())
				Using objReader As SqliteDataReader = Await cmdLocal.ExecuteReaderAsync()
					Do While objReader.Read()
						objReply.ModelList.Add(ReadLookup(objReader))
					Loop
				End Using
			Catch ex As Exception
				objReply.Success = False
				objReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
				objReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdLocal)
			End Try

		End Using
		Return objReply
	End Function

End Class
