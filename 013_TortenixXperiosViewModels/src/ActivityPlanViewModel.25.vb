Imports Tortenix.Xperios.Core

Partial Public Class ActivityPlanViewModel
#Region "Load Pupil Lookup"

	Public Overloads Async Function LoadPupilListLookupAsync(ActivityPlanYearViewModel As ActivityPlanYearViewModel) As Task(Of ServerReplyContext)
		' The load runs once. The flag is set only after success, so a failed load is retried.
		If ActivityPlanYearViewModel.PupilActivitiesLoaded = False Then

			Dim Rtn As ServerReplyContext = Await PupilActivityViewModelCollection.InitViewModelAsync()
			'pupil activity viewmodel shouldnt have more pupils than pupilviewmodel, there is a possibility though
			Rtn = Await PupilActivityViewModelCollection.PupilActivityLookupByActivityPlanAsync(ActivityPlanYearViewModel)


			If Rtn.Success = False Then
				'shows error message
				Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Get Pupil List", Rtn.ErrorContext)

				'return if failed
				Return Rtn.ToServerReplyContext
			End If

			ActivityPlanYearViewModel.PupilActivitiesLoaded = True
		End If


		Return New ServerReplyContext()

	End Function
#End Region
#Region "Edit Activity"
	Public Async Function PrepareToEditActivityPlanAsync() As Task
		' Load the item first so the saved originals are not empty.
		If ItemModel Is Nothing Then
			Dim Rtn As ServerReplyContext = Await EnsureItemLoadedAsync()
			If Rtn.Success = False Then
				Tortenix.Core.ViewModels.BaseViewModel.DisplayErrorMessage("Get Activity Plan", Rtn.ErrorContext)
				Exit Function
			End If
		End If

		'save values

		OrgStartDate = StartDate
		OrgEndDate = EndDate
		OrgActivityPlanDsc = ActivityPlanDsc
		OrgServiceType = ServiceType
		OrgIgnoreBankHolidays = IgnoreBankHolidays

		' There may be no current year.
		ActivityPlanYearViewModelCollection.CurrentListViewModel?.SaveOriginalValues()
	End Function
#End Region

#Region "Commit Changes To Activity"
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
				Dim YearRtn As ServerReplyContext = Await ItemVM.CommitModifiedChangesAsync()
				If YearRtn.Success = False Then
					Return YearRtn
				End If
			Next
		Next


		Dim rtn As ServerLKModelListReplyContext(Of Models.LKActivityPlanYearModel) = Await CurrentActivityPlanYearViewModelProxy.List.GetAllModfiedItemsAsync(Os)
		If rtn.Success = False Then
			System.Diagnostics.Debug.WriteLine("Failed to get modified items " & rtn.ErrorContext.ToString())
			Return rtn.ToServerReplyContext
		Else
			' Modified plan years take the plan's dates only if the modified items were fetched. A
			' failed fetch is returned to the caller.
			For Each modifieditem As Models.ILKActivityPlanYearModel In CurrentActivityPlanYearViewModelProxy.List.ChangeLog.Values
				modifieditem.ActivityPlanLkvm.EndDate = EndDate
				modifieditem.ActivityPlanLkvm.StartDate = StartDate
			Next
		End If


		Dim Rtn1 As ServerReplyContext = Await CommitModifiedChangesAsync()
		If Rtn1.Success = False Then
			System.Diagnostics.Debug.WriteLine("Save ActivityPlanViewModel failed " & Rtn1.ErrorContext.ToString())
		End If

		' Once the years are saved, the plan's own save result is returned.
		Return Rtn1

	End Function
#End Region
#Region "Add Pupil"
	Friend Async Function AddPupilAsync() As Task
		Dim dialogvm As New AddPupilManagerViewModel(RootViewModel, "Add Pupil")
		dialogvm.InitialiseViewModel()

		Await dialogvm.InitialiseDataloadAsync()
		dialogvm.IconPath = RootViewModel.ToolBarItems.Where(Function(x) x.ToolBarItemKey = "AddPupil").FirstOrDefault.ButtonPath 'to make it the correct icon for dialog, hacky but works
		' The dialog's save names the pupils' diary entries after the plan's venue.
		Await EnsureVenueID_ContactLKLoadedAsync()
		dialogvm.ActivityPlanDsc = ActivityPlanDsc
		dialogvm.ActivityPlanYearViewModel = ActivityPlanYearViewModelCollection.CurrentListViewModel
		Dim DiscView As Object = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucAddPupilManager", dialogvm)

		'create display panel viewmodel
		Dim displayvm As New DisplayPanelViewModel() With {
			.View = DiscView,
			.ViewModel = dialogvm
			}

		'set dialog close and save action
		m_AddPupilManagerViewModel = dialogvm
		dialogvm.CloseAction = AddressOf OnCloseDialog
		dialogvm.SaveAction = AddressOf SaveCloseDialogAsync

		'set view model and show panel
		DisplayContainerViewModel.FlyinPanel = displayvm
		DisplayContainerViewModel.FlyinPanelShow = True

		dialogvm.ToolbarCoordinator.RefreshToolbarInline()
	End Function

	Private m_AddPupilManagerViewModel As AddPupilManagerViewModel

	Private Sub OnCloseDialog()
		DisplayContainerViewModel.FlyinPanelShow = False
	End Sub

	''' <summary>
	''' The dialog's save: its pupils are added to the plan, then the fly-in is closed.
	''' </summary>
	Private Sub SaveCloseDialogAsync()
		m_AddPupilManagerViewModel.SavePupils()
		DisplayContainerViewModel.FlyinPanelShow = False
	End Sub

#End Region
End Class
