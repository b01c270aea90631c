Imports Tortenix.Xperios.Core

Partial Public Class ActivityPlanViewModel
	Public Async Function CommitExistingActivityAsync(ByVal AmendTimeAndDuration As Boolean) As Task(Of ServerReplyContext)
		' If several academic years changed, the last non-empty one in the change log sets the
		' plan dates.
		For Each Item As LKAcademicYearViewModel In CurrentAcademicYearViewModelProxy.List.ChangeLog.Values
			If Not Item Is Nothing Then
				StartDate = Item.StartDate
				EndDate = Item.EndDate
			End If
		Next

		For Each ActivityPlanYearModel As DataProxy.ActivityPlanYearProxy In CurrentActivityPlanYearViewModelProxy.List.AllItems
			For Each ItemVM As ActivityPlanYearViewModel In ActivityPlanYearModel.ViewModelList.Values()
				For Each Item As LKAcademicYearViewModel In CurrentAcademicYearViewModelProxy.List.ChangeLog.Values
					If Not Item Is Nothing Then
						If Item.ModifiedProperties.ContainsKey(NameOf(LKAcademicYearViewModel.StartDate)) = True OrElse Item.ModifiedProperties.ContainsKey(NameOf(LKAcademicYearViewModel.EndDate)) = True Then
							If AmendTimeAndDuration = False Then
								' When only the time is kept, a year that runs across the academic
								' start is cut to end there. For example, 1 Aug to 30 Sep with a
								' start of 1 Sep ends on 1 Sep.
								If ItemVM.StartDate < Item.StartDate AndAlso ItemVM.EndDate > Item.StartDate Then
									ItemVM.EndDate = Item.StartDate
								End If
								' A year that runs across the academic end starts there instead. A
								' year spanning both dates is only cut at the start, because its
								' end has already moved.
								If ItemVM.StartDate < Item.EndDate AndAlso ItemVM.EndDate > Item.EndDate Then
									ItemVM.StartDate = Item.EndDate
								End If
							End If
						End If
					End If
				Next

				' Every year is committed, whether or not it was clipped.
				Await ItemVM.CommitModifiedChangesAsync()
			Next
		Next


		Dim rtn As ServerLKModelListReplyContext(Of Models.LKActivityPlanYearModel) = Await CurrentActivityPlanYearViewModelProxy.List.GetAllModfiedItemsAsync(Os)
		If rtn.Success = False Then
			System.Diagnostics.Debug.WriteLine("Failed to get modified items " & rtn.ErrorContext.ToString())
		Else
			' Modified plan years take the plan's dates only if the modified items were fetched. A
			' failed fetch is only logged.
			For Each modifieditem As Models.ILKActivityPlanYearModel In CurrentActivityPlanYearViewModelProxy.List.ChangeLog.Values
				modifieditem.ActivityPlanLkvm.EndDate = EndDate
				modifieditem.ActivityPlanLkvm.StartDate = StartDate
			Next
		End If


		Dim Rtn1 As ServerReplyContext = Await CommitModifiedChangesAsync()
		If Rtn1.Success = False Then
			System.Diagnostics.Debug.WriteLine("Save ActivityPlanViewModel failed " & Rtn1.ErrorContext.ToString())
		End If

		' The plan's own save result is returned, not the results from the years.
		Return Rtn1
	End Function
End Class
