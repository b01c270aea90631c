' Saves a collection of diary view models to the server in one batch and then copies the saved
' changes to a sync store. UpdateListAsync runs per-item hooks, sends the changed models through
' DiaryProxy, refreshes each saved item's lookup model, and builds sync copies or delete IDs for
' items whose lookup view model has ModifyProperties set. It then runs the after-update hooks. Any
' failed ServerReplyContext is returned at once, so no later step runs in that call. Changes are
' accepted and deleted items are removed from VmList only after every step has succeeded.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Partial Public Class DiaryViewModelCollection
	Inherits ListBaseViewModelCollection(Of DiaryViewModel)

	''' <summary>
	''' ObjectStateAction decides, through IsUpdateRequired, which item states count as pending
	''' work; the default covers adds, modifications and deletes. With an empty VmList, the new,
	''' untouched Context is returned.
	''' </summary>
	Public Overloads Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.AddModifyDelete) As Task(Of ServerReplyContext)

		Dim Context As New ServerReplyContext

		' The proxy follows this collection's UseMaster setting.
		Dim proxy As New DiaryProxy(Me.UseMaster, False)

#Region "User code"
		' These lists collect the sync payload: full copies for added or modified items and bare
		' IDs for deleted ones.
		Dim ModelsForSyncing As New List(Of DiaryModel)
		Dim ItemsToDelete As New List(Of System.Guid)
#End Region

		' This hook runs for every item, whatever its state, and the first failure stops the
		' update before anything is sent.
		For Each vm In VmList
			Context = Await vm.BeforeUpdateProcessUserCodeAsync
			If Not Context.Success Then Return Context
		Next

		For Each vm In From x As DiaryViewModel In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)
			Context = Await vm.BeforeUpdateUserCodeAsync
			If Not Context.Success Then Return Context
		Next

		' The list is built after the hooks have run, so a hook can change which items need
		' saving.
		Dim ItemsToUpdate = (From x As DiaryViewModel In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select x.ItemModel).ToList

		If ItemsToUpdate.Count > 0 Then
			Context = Await proxy.UpdateDiaryModelListAsync(ItemsToUpdate)
			If Not Context.Success Then Return Context

			If Context.Success Then
				For Each vm In From x As DiaryViewModel In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified()
					' Each added or modified item costs one lookup call, and a failed or empty
					' lookup is skipped rather than aborting the save.
					Dim l = Await proxy.DiaryLookupItemAsync(vm.DiaryID)
					If l.Success AndAlso vm.LKDiaryViewModel IsNot Nothing Then
						If l.Model IsNot Nothing Then
							vm.LKDiaryViewModel.LKDiaryModel = l.Model
						End If
					End If
				Next
			Else
				Return Context
			End If

			For Each vm As DiaryViewModel In From x As DiaryViewModel In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)
				' Only items whose lookup view model exists and has ModifyProperties set go to the
				' sync store; all others were saved above but are not synced.
				If vm.LKDiaryViewModel?.ModifyProperties Then
					If vm.ItemModel.IsAddedOrModified Then
						Dim MyDiaryModel As New DiaryModel
						MyDiaryModel.DiaryID = vm.DiaryID
						MyDiaryModel.Owner = vm.Owner
						MyDiaryModel.Subject = vm.Subject
						MyDiaryModel.Location = vm.Location
						MyDiaryModel.SubLocation = vm.SubLocation
						MyDiaryModel.Description = vm.Description
						' ContactCategory must hold a value here, because reading Value on an
						' empty Nullable throws.
						MyDiaryModel.ContactCategory = vm.ContactCategory.Value
						MyDiaryModel.ActivityPlanYear = vm.ActivityPlanYear
						MyDiaryModel.AcademicYearTerm = vm.AcademicYearTerm
						MyDiaryModel.AcademicYear = vm.AcademicYear
						MyDiaryModel.SessionNo = vm.SessionNo
						MyDiaryModel.MadeUp = vm.MadeUp
						MyDiaryModel.MakeUp = vm.MakeUp
						MyDiaryModel.Duration = vm.Duration
						MyDiaryModel.StartDateTime = vm.StartDateTime
						MyDiaryModel.VenueRoom = vm.VenueRoom
						MyDiaryModel.TaskResult = vm.TaskResult
						MyDiaryModel.DiaryEntryType = vm.DiaryEntryType
						MyDiaryModel.Virtual = vm.Virtual
						MyDiaryModel.AllDayEvent = vm.AllDayEvent
						MyDiaryModel.Reminder = vm.Reminder
						MyDiaryModel.ReminderMinutesBeforeStart = vm.ReminderMinutesBeforeStart
						MyDiaryModel.RegisterKey = vm.RegisterKey
						MyDiaryModel.Assessment = vm.Assessment
						MyDiaryModel.TeachingGroup = vm.TeachingGroup
						MyDiaryModel.Cost = vm.Cost
						MyDiaryModel.PaymentType = vm.PaymentType
						MyDiaryModel.TeacherContract = vm.TeacherContract
						MyDiaryModel.AdhocPayment = vm.AdhocPayment
						MyDiaryModel.TravelDistance = vm.TravelDistance
						MyDiaryModel.TravelAllowance = vm.TravelAllowance
						MyDiaryModel.BreakAllowance = vm.BreakAllowance
						MyDiaryModel.LastNotification = vm.LastNotification
						MyDiaryModel.TuitionApplicant = vm.TuitionApplicant
						MyDiaryModel.ConsultationEventSession = vm.ConsultationEventSession
						MyDiaryModel.ConsultationEventBooking = vm.ConsultationEventBooking
						MyDiaryModel.CustomerConfirmed = vm.CustomerConfirmed
						MyDiaryModel.CustomerDisputed = vm.CustomerDisputed
						MyDiaryModel.CustomerDisputedReason = vm.CustomerDisputedReason
						MyDiaryModel.PayClaimProcessed = vm.PayClaimProcessed
						MyDiaryModel.OriginalDiaryID = vm.OriginalDiaryID
						MyDiaryModel.CreditProcessed = vm.CreditProcessed
						MyDiaryModel.PupilOffset = vm.PupilOffset
						MyDiaryModel.SchoolID = vm.SchoolID
						MyDiaryModel.CentreID = vm.CentreID
						MyDiaryModel.TeacherID = vm.TeacherID
						MyDiaryModel.GroupMemberID = vm.GroupMemberID
						MyDiaryModel.EventDelegate = vm.EventDelegate

						ModelsForSyncing.Add(MyDiaryModel)
					ElseIf vm.ItemModelBase.IsDeleted Then
						ItemsToDelete.Add(vm.DiaryID)
					End If
				End If
			Next

			If ModelsForSyncing.Count > 0 Then
				' Sync updates are sent before sync deletes, so if the update call fails, the
				' deletes are not sent.
				Context = Await proxy.UpdateDiaryListToSyncAsync(True, ModelsForSyncing)
				If Not Context.Success Then Return Context
			End If

			If ItemsToDelete.Count > 0 Then
				Context = Await proxy.DeleteDiaryListToSyncAsync(True, ItemsToDelete)
				If Not Context.Success Then Return Context
			End If

			' After-update hooks run only for items that were added, modified or deleted, and only
			' after both sync calls have succeeded.
			For Each vm In From x As DiaryViewModel In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted()
				Context = Await vm.AfterUpdateUserCodeAsync()
				If Not Context.Success Then Return Context
			Next

			If Me.RootViewModel IsNot Nothing Then
				' Progress advances by one for each call that sent items, not once per item.
				Me.RootViewModel.UpdateProgress += 1
			End If
		End If

		For Each vm In VmList
			Context = Await vm.AfterUpdateProcessUserCodeAsync
			If Not Context.Success Then
				' Only the item whose hook failed has Modified cleared, and no item's changes are
				' accepted.
				vm.Modified = False
				Return Context
			End If
		Next

		'Accepts changes. Removes deleted items.
		For Each vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
			' ToList copies the filtered items so that items can be removed from VmList inside the
			' loop.
			vm.ItemModel.AcceptAllChanges()
			If vm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
				VmList.Remove(vm)
			End If
		Next

		' The returned context is the last one produced, normally from the last
		' AfterUpdateProcessUserCodeAsync call.
		Return Context
	End Function

End Class
