' Provides query entry points for tuition applicants as part of a partial proxy class. Three
' lookup methods differ only in the filter text they pass to TuitionApplicantLookupAsync, which
' builds the lookup reply. Two methods query the applicant table directly for rows whose Status is
' 'R'. Each of those opens its own connection and command, and on any exception returns a reply
' with Success set to False and the failing command documented in the error context. The reminder
' method forwards a request through ExecuteAsync with an empty body.
Imports System.Reflection
Imports Microsoft.Data.Sqlite

Imports Tortenix.Xperios.Core

Imports Tortenix.Xperios.Models


Partial Public Class TuitionApplicantProxy
	Inherits TortenixBaseProxy


	''' <summary>
	''' Matches applicants with Status 'A' or 'R' whose FinishDate is empty. Once a FinishDate is
	''' set, the row moves to the terminated lookup.
	''' </summary>
	Public Async Function TuitionApplicantLookupActiveAsync() As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))

		Dim replyList = Await TuitionApplicantLookupAsync(
			$"tblTuitionApplicant.Status in ('A','R') and tblTuitionApplicant.FinishDate is Null")

		Return replyList

	End Function

	''' <summary>
	''' Uses the same Status set as the active lookup but requires a FinishDate and no ProgressedTo
	''' value, so the two lookups never return the same row.
	''' </summary>
	Public Async Function TuitionApplicantLookupTerminatedAsync() As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))

		Dim replyList = Await TuitionApplicantLookupAsync(
			$"tblTuitionApplicant.Status in ('A','R') and tblTuitionApplicant.FinishDate is not Null and ProgressedTo is Null")

		Return replyList

	End Function

	''' <summary>
	''' Filters only on Status 'W', 'L' or 'T' and ignores dates, so these rows never overlap the
	''' two A/R lookups.
	''' </summary>
	Public Async Function TuitionApplicantLookupWaitingAsync() As Task(Of ServerLKModelListReplyContext(Of LKTuitionApplicantModel))

		Dim replyList = Await TuitionApplicantLookupAsync(
			$"tblTuitionApplicant.Status in ('W','L','T')")

		Return replyList

	End Function


	Public Async Function SelectWithdrawalRequestsCountAsync() As Task(Of ServerObjectReplyContext(Of Integer))

		Dim reply As New ServerObjectReplyContext(Of Integer)
		Dim sql = $"Select	Count(*) 	from tblTuitionApplicant 	where Status = 'R'"

		Using dbConn As New DatabaseConnection() ' run is method - else out of transaction
			Using cmd As New SqliteCommand(sql, dbConn.Connection)

				Try

					cmd.CommandType = System.Data.CommandType.Text

					Dim value = Await cmd.ExecuteScalarAsync()

					' SQLite returns Count(*) as a 64-bit integer, and CInt narrows it. A
					' conversion failure is caught below like a query error.
					reply.ReplyObject = CInt(value)

					Return reply

				Catch ex As Exception

					reply.Success = False
					reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
					reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					Return reply

				End Try
			End Using
		End Using

	End Function


	Public Async Function SelectWithdrawalRequestTasksAsync() As Task(Of ServerModelListReplyContext(Of WithdrawalRequest_TaskModel))

		Dim reply As New ServerModelListReplyContext(Of WithdrawalRequest_TaskModel)
		' The inner joins drop 'R' applicants that have no matching activity or contact row. This
		' list can therefore be shorter than the count from SelectWithdrawalRequestsCountAsync.
		Dim sql As String = $"Select	tblTuitionApplicant.TuitionApplicant,        LeaveRequestDate, 		FirstName,        LastName,        ActivityDsc,        PupilID 	from tblTuitionApplicant 	inner join tblActivity on tblTuitionApplicant.Activity = tblActivity.Activity    inner join tblContact on tblTuitionApplicant.PupilID = tblContact.ContactID 	where Status = 'R'"

		Using dbConn As New DatabaseConnection() ' run is method - else out of transaction
			Using cmd As New SqliteCommand(sql, dbConn.Connection)

				Try

					cmd.CommandType = System.Data.CommandType.Text

					Using reader = Await cmd.ExecuteReaderAsync()

						While reader.Read()

							' Guid.Parse throws on text that is not a GUID. That exception lands
							' in the Catch, so rows already added stay in ModelList while Success
							' is False.
							Dim model As New WithdrawalRequest_TaskModel With {
								.PupilActivityType = Models.WithdrawalRequest_TaskModel.PupilActivityTypeEnum.Tuition,
								.ID = Guid.Parse(reader.Item("TuitionApplicant")),
								.LeaveRequestDate = reader.Item("LeaveRequestDate"),
								.PupilFirstName = reader.Item("FirstName"),
								.PupilLastName = reader.Item("LastName"),
								.PupilActivityDsc = reader.Item("ActivityDsc"),
								.PupilActivityID = Guid.Parse(reader.Item("PupilID"))
							}
							reply.ModelList.Add(model)

						End While
					End Using

					Return reply

				Catch ex As Exception

					reply.Success = False
					reply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
					reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
					Return reply

				End Try
			End Using
		End Using

	End Function


	Public Async Function ProcessTuitionOfferRemindersAsync() As Task(Of ServerReplyContext)

		Dim jsonString As String = ""

		' The empty string is sent as the request body, and the reply from ExecuteAsync is
		' returned unchanged.
		Dim reply = Await ExecuteAsync("TuitionApplicant/ProcessTuitionOfferReminders", jsonString)

		Return reply

	End Function

End Class
