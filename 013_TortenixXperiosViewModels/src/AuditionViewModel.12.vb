' Handles commands for an audition screen and keeps time slot allocation counts current. Each
' command first goes to the base class; what it leaves unhandled is matched here for adding,
' removing and reordering audition items and for adding or removing time slots. Any other command
' goes to the applicant collection and then to the contact ledger collection. When an applicant
' changes time slot, the slot counts are adjusted, the model is marked modified and the slot
' columns are notified.
#Region " Imports "

Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Attributes
Imports Tortenix.Xperios.Core.Extensions
Imports Tortenix.Xperios.Core.Reflection
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums
#End Region

Partial Public Class AuditionViewModel

#Region " Methods "

	Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

		' The base class gets first claim on every command, so its handling takes priority over
		' the cases below.
		Dim Reply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)

		If Reply.CommandProcessed Then
			Return Reply
		End If

		Select Case CStr(Param)
		Case "AddItem"
			Dim NewItem = AddAuditionItem()
			NewItem.Audition = ID
			NewItem.AuditionItemDsc = "New Item"
			' The new item is placed one past the highest position in the filtered list, for
			' example after positions 1, 2 and 5 it gets 6.
			NewItem.Position = (AuditionItemViewModelCollection.VmFilteredList.Max(Function(i) i.Position)) + 1
			Call AuditionItemViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ByIndex)
			Return New CommandReplyContext(True)
		Case "RemoveItem"
			Call AuditionItemViewModelCollection.DeleteCurrent()
			Return New CommandReplyContext(True)
		Case "MoveDown"
			' SkipWhile drops the items before the current one and Skip(1) drops the current one,
			' leaving its successor. The result is Nothing when the current item is last or is not
			' in the filtered list, and then nothing is swapped.
			Dim SelectedVM = AuditionItemViewModelCollection.VmFilteredList.SkipWhile(Function(i) i IsNot AuditionItemViewModelCollection.CurrentListViewModel).Skip(1).FirstOrDefault
			If SelectedVM Is Nothing Then
				Return New CommandReplyContext(True)
			End If
			' Swapping the two Position values, rather than moving objects, is what reorders the
			' items; the refresh then rebuilds the list from those values.
			Dim p1 = AuditionItemViewModelCollection.CurrentListViewModel.Position
			AuditionItemViewModelCollection.CurrentListViewModel.Position = SelectedVM.Position
			SelectedVM.Position = p1
			Call AuditionItemViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ByIndex)
			Return New CommandReplyContext(True)
		Case "MoveUp"
			' Reversing the list first makes the same skip pattern return the item before the
			' current one.
			Dim SelectedVM = AuditionItemViewModelCollection.VmFilteredList.Reverse.SkipWhile(Function(i) i IsNot AuditionItemViewModelCollection.CurrentListViewModel).Skip(1).FirstOrDefault
			If SelectedVM Is Nothing Then
				Return New CommandReplyContext(True)
			End If
			Dim p1 = AuditionItemViewModelCollection.CurrentListViewModel.Position
			AuditionItemViewModelCollection.CurrentListViewModel.Position = SelectedVM.Position
			SelectedVM.Position = p1
			Call AuditionItemViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ByIndex)
			Return New CommandReplyContext(True)
		Case "AddTimeSlot"
			Dim NewItem = AddAuditionTimeSlot()

			With NewItem
				' Keeps the hour and minute of the new slot's time but moves it onto the
				' audition's StartDate, with seconds set to zero.
				.SlotTime = New Date(StartDate.Year, StartDate.Month, StartDate.Day, NewItem.SlotTime.Hour, NewItem.SlotTime.Minute, 0)
			End With

			With NewItem
				Dim AdjustedTime As New Date
				AdjustedTime = .SlotTime
				' Rounds to the nearest 5 minutes: 14:52 becomes 14:50, 14:53 becomes 14:55, and
				' 14:58 goes to 15:00 through AddHours. That last route is needed because the Date
				' constructor rejects minute 60.
				If (AdjustedTime.Minute Mod 5) <> 0 Then
					If AdjustedTime.Minute > 57 Then
						AdjustedTime = New Date(AdjustedTime.Year, .SlotTime.Month, AdjustedTime.Day, AdjustedTime.Hour, 0, 0).AddHours(1)
					Else
						If (AdjustedTime.Minute Mod 5) > 2 Then
							AdjustedTime = New Date(AdjustedTime.Year, .SlotTime.Month, AdjustedTime.Day, AdjustedTime.Hour, AdjustedTime.Minute + (5 - (AdjustedTime.Minute Mod 5)), 0)
						Else
							AdjustedTime = New Date(AdjustedTime.Year, .SlotTime.Month, AdjustedTime.Day, AdjustedTime.Hour, AdjustedTime.Minute - (AdjustedTime.Minute Mod 5), 0)
						End If
					End If
					.SlotTime = AdjustedTime
				End If
				' Each new slot gets a default duration of 60 and 10 available spaces.
				.Duration = 60
				.AvailableSpaces = 10
			End With

			Call AuditionTimeSlotViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ByIndex)
			Call ToolbarCoordinator.RefreshToolbarOnce

			Return New CommandReplyContext(True)
		Case "RemoveTimeSlot"
			Call AuditionTimeSlotViewModelCollection.DeleteCurrent()
			Call ToolbarCoordinator.RefreshToolbarOnce

			Return New CommandReplyContext(True)
		Case Else
			' Applicant commands also switch the statistics view from the attendee chart to the
			' income chart.
			Reply = Await AuditionApplicantViewModelCollection.ProcessCommandAsync(Param)
			If Reply.CommandProcessed Then
				AttendeesStatisticsViewModel.ShowIncomeAnalysisChart = True
				AttendeesStatisticsViewModel.ShowAttendeeAnalysisChart = False
				Call ToolbarCoordinator.RefreshToolbarOnce

				Return Reply
			End If

			Reply = Await ContactLedgerViewModelCollection.ProcessCommandAsync(Param)
			Return Reply
		End Select

	End Function

	''' <summary>
	''' Moves one allocation from the source slot to the destination slot. Either one may be null,
	''' so assigning or unassigning an applicant adjusts only one count, and a slot id not in the
	''' filtered list is skipped.
	''' </summary>
	Private Async Function ProcessTimeSlotChangeAsync(ApplicantViewModel As AuditionApplicantViewModel, DestinationTimeSlot? As Guid, SourceTimeSlot? As Guid) As Task(Of ServerReplyContext)

		Dim Reply As ServerReplyContext

		Reply = Await ApplicantViewModel.EnsureItemLoadedAsync()

		If DestinationTimeSlot.HasValue Then
			Dim DestinationTimeSlotVM = AuditionTimeSlotViewModelCollection.VmFilteredList.Where(Function(tsvm) tsvm.AuditionTimeSlot = DestinationTimeSlot).FirstOrDefault

			If DestinationTimeSlotVM IsNot Nothing Then
				With DestinationTimeSlotVM
					.AllocatedSpaces += 1
				End With
				AuditionTimeSlotViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ByIndex)
			End If
		End If

		If SourceTimeSlot.HasValue Then
			Dim SourceTimeSlotVM = AuditionTimeSlotViewModelCollection.VmFilteredList.Where(Function(tsvm) tsvm.AuditionTimeSlot = SourceTimeSlot).FirstOrDefault

			If SourceTimeSlotVM IsNot Nothing Then
				With SourceTimeSlotVM
					.AllocatedSpaces -= 1
				End With
				AuditionTimeSlotViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ByIndex)
			End If
		End If


		' The columns are notified because their over-capacity flag and label are read from the
		' changed allocation counts.
		Modified = True

		RaisePropertyChanged(NameOf(TimeSlotApplicantLists))

		For Each Column In TimeSlotApplicantLists
			Column.RaisePropertyChanged(NameOf(Column.ExceededAvailable))
			Column.RaisePropertyChanged(NameOf(Column.ColLabel))
		Next

		Return New ServerReplyContext()

	End Function

	Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

		' ID is set before the call because the overload takes only the dependants mask.
		Me.ID = ID
		Dim Reply = Await GetItemAsync(IncludeDependantsMask)

		Return Reply

	End Function

#End Region

End Class
