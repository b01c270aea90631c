' Makes sure each of three linked records on the booking line's model (audition time slot, exam
' session time slot and transfer source applicant) is present and matches its stored id, loading
' it through the channel's context handler when it is not. Each Ensure method follows the same
' pattern: skip if the linked object already matches, build an Id-only query, await the load, then
' either log a failure or store the returned model on Me.Model. The private Load wrappers only
' await the matching Ensure method. All three methods read and write the same Me.Model, so they
' depend on it being set before the call.
Imports System.Runtime.CompilerServices
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class BookingLineViewModel

	''' <summary>
	''' Returns without loading only when the linked slot is present and its Id equals a positive
	''' AuditionTimeSlotId.
	''' </summary>
	Public Async Function EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync() As Task

		' Example: with AuditionTimeSlotId 7 and a slot whose Id is 7, the condition is False and
		' nothing happens. With a slot Id of 5, or no slot at all, a load for Id 7 is attempted.
		' An id of zero or less never takes the shortcut.
		If (((((Me.Model) IsNot Nothing) AndAlso ((Me.Model.AuditionTimeSlot) IsNot Nothing)) AndAlso ((Me.Model.AuditionTimeSlotId.GetValueOrDefault() > 0)) AndAlso (CType(Me.Model.AuditionTimeSlot, LKAuditionTimeSlotModel).Id = Me.Model.AuditionTimeSlotId.GetValueOrDefault())) = False) Then

			Dim query As ServerLKQueryPackage(Of LKAuditionTimeSlotModel) = (New ServerLKQueryPackage(Of LKAuditionTimeSlotModel)() With {
				.Model = New LKAuditionTimeSlotModel,
				.ModelFilter = (Function(x, y)
									Return x.Id = y.Id
								End Function)
			})

			' When Model is Nothing or the id has no value, the outer check still passes, but no
			' query is sent and the method ends quietly.
			If Me.Model IsNot Nothing AndAlso Me.Model.AuditionTimeSlotId IsNot Nothing Then
				query.Model.Id = Me.Model.AuditionTimeSlotId.GetValueOrDefault


				' The token comes from a new source that this method never cancels.
				Dim lkContext As ServerLKModelReplyContext(Of LKAuditionTimeSlotModel) = Await AssertXperiosChannel.GetModelLKContextHandler().LoadModelAsync(Of LKAuditionTimeSlotModel)(query, New CancellationTokenSource().Token)

				' An empty reply leaves the existing AuditionTimeSlot untouched, so a stale or
				' missing slot stays as it was.
				If ((lkContext Is Nothing) OrElse ((lkContext IsNot Nothing) AndAlso (lkContext.Model Is Nothing))) Then
					' The handler's last error text is included only when it reports that an error
					' was logged; otherwise a generic message is used.
					If AssertXperiosChannel.GetModelLKContextHandler().ErrorHasLogged() Then
						Me.PopulateLogger().WithTitle("Load AuditionTimeSlot") _
						.WithMessageTemplate($"Aiursaste att ladda LKAuditionTimeSlotModel med Message: {AssertXperiosChannel.GetModelLKContextHandler().GetLastError()}") _
						.ToError(True)
					Else
						Me.PopulateLogger().WithTitle("Load AuditionTimeSlot") _
						.WithMessageTemplate($"Aiursaste att ladda LKAuditionTimeSlotModel med ett okänt fel.") _
						.ToError(True)
					End If
				Else
					' Model and id are checked again after the await, so the result is stored only
					' if both are still present once the load completes.
					If Me.Model IsNot Nothing AndAlso Me.Model.AuditionTimeSlotId IsNot Nothing Then
						Me.Model.AuditionTimeSlot = lkContext.Model

					End If
				End If


			End If

		End If

	End Function

	''' <summary>
	''' Same pattern as the audition slot, keyed on ExamSessionTimeSlotId, with ExamSessionTimeSlot
	''' filled from the reply.
	''' </summary>
	Public Async Function EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync() As Task

		If (((((Me.Model) IsNot Nothing) AndAlso ((Me.Model.ExamSessionTimeSlot) IsNot Nothing)) AndAlso ((Me.Model.ExamSessionTimeSlotId.GetValueOrDefault() > 0)) AndAlso (CType(Me.Model.ExamSessionTimeSlot, LKExamSessionTimeSlotModel).Id = Me.Model.ExamSessionTimeSlotId.GetValueOrDefault())) = False) Then

			Dim query As ServerLKQueryPackage(Of LKExamSessionTimeSlotModel) = (New ServerLKQueryPackage(Of LKExamSessionTimeSlotModel)() With {
				.Model = New LKExamSessionTimeSlotModel,
				.ModelFilter = (Function(x, y)
									Return x.Id = y.Id
								End Function)
			})

			If Me.Model IsNot Nothing AndAlso Me.Model.ExamSessionTimeSlotId IsNot Nothing Then
				query.Model.Id = Me.Model.ExamSessionTimeSlotId.GetValueOrDefault


				Dim lkContext As ServerLKModelReplyContext(Of LKExamSessionTimeSlotModel) = Await AssertXperiosChannel.GetModelLKContextHandler().LoadModelAsync(Of LKExamSessionTimeSlotModel)(query, New CancellationTokenSource().Token)

				If ((lkContext Is Nothing) OrElse ((lkContext IsNot Nothing) AndAlso (lkContext.Model Is Nothing))) Then
					If AssertXperiosChannel.GetModelLKContextHandler().ErrorHasLogged() Then
						Me.PopulateLogger().WithTitle("Load ExamSessionTimeSlot") _
						.WithMessageTemplate($"Aiursaste att ladda LKExamSessionTimeSlotModel med Message: {AssertXperiosChannel.GetModelLKContextHandler().GetLastError()}") _
						.ToError(True)
					Else
						Me.PopulateLogger().WithTitle("Load ExamSessionTimeSlot") _
						.WithMessageTemplate($"Aiursaste att ladda LKExamSessionTimeSlotModel med ett okänt fel.") _
						.ToError(True)
					End If
				Else
					If Me.Model IsNot Nothing AndAlso Me.Model.ExamSessionTimeSlotId IsNot Nothing Then
						Me.Model.ExamSessionTimeSlot = lkContext.Model

					End If
				End If


			End If

		End If

	End Function

	''' <summary>
	''' Same pattern, keyed on TransferedFromId; the reply's applicant model is stored in
	''' TransferedFrom.
	''' </summary>
	Public Async Function EnsureTransferedFrom_TuitionApplicantLKLoadedAsync() As Task

		If (((((Me.Model) IsNot Nothing) AndAlso ((Me.Model.TransferedFrom) IsNot Nothing)) AndAlso ((Me.Model.TransferedFromId.GetValueOrDefault() > 0)) AndAlso (CType(Me.Model.TransferedFrom, LKTuitionApplicantModel).Id = Me.Model.TransferedFromId.GetValueOrDefault())) = False) Then

			Dim query As ServerLKQueryPackage(Of LKTuitionApplicantModel) = (New ServerLKQueryPackage(Of LKTuitionApplicantModel)() With {
				.Model = New LKTuitionApplicantModel,
				.ModelFilter = (Function(x, y)
									Return x.Id = y.Id
								End Function)
			})

			If Me.Model IsNot Nothing AndAlso Me.Model.TransferedFromId IsNot Nothing Then
				query.Model.Id = Me.Model.TransferedFromId.GetValueOrDefault


				Dim lkContext As ServerLKModelReplyContext(Of LKTuitionApplicantModel) = Await AssertXperiosChannel.GetModelLKContextHandler().LoadModelAsync(Of LKTuitionApplicantModel)(query, New CancellationTokenSource().Token)

				If ((lkContext Is Nothing) OrElse ((lkContext IsNot Nothing) AndAlso (lkContext.Model Is Nothing))) Then
					If AssertXperiosChannel.GetModelLKContextHandler().ErrorHasLogged() Then
						Me.PopulateLogger().WithTitle("Load TransferedFrom") _
						.WithMessageTemplate($"Aiursaste att ladda LKTuitionApplicantModel med Message: {AssertXperiosChannel.GetModelLKContextHandler().GetLastError()}") _
						.ToError(True)
					Else
						Me.PopulateLogger().WithTitle("Load TransferedFrom") _
						.WithMessageTemplate($"Aiursaste att ladda LKTuitionApplicantModel med ett okänt fel.") _
						.ToError(True)
					End If
				Else
					If Me.Model IsNot Nothing AndAlso Me.Model.TransferedFromId IsNot Nothing Then
						Me.Model.TransferedFrom = lkContext.Model

					End If
				End If


			End If

		End If

	End Function

	''' <summary>
	''' Each private loader only forwards to its Ensure method, so callers share the same
	''' skip-if-already-matching behaviour.
	''' </summary>
	Private Async Function LoadAuditionTimeSlotAsync() As Task
		Await Me.EnsureAuditionTimeSlot_AuditionTimeSlotLKLoadedAsync()
	End Function

	Private Async Function LoadExamSessionTimeSlotAsync() As Task
		Await Me.EnsureExamSessionTimeSlot_ExamSessionTimeSlotLKLoadedAsync()
	End Function

	Private Async Function LoadTransferedFromAsync() As Task
		Await Me.EnsureTransferedFrom_TuitionApplicantLKLoadedAsync()
	End Function

End Class
