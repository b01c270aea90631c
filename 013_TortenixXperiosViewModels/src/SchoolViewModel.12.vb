' Refreshes the school's dependent child lists at two moments: after the school record is updated,
' and whenever the user switches tabs. On a tab switch, each tab's data is loaded on the first
' visit. Later visits only refresh from memory where a flag shows the data is already there:
' ProspectusLoaded, ActivitiesLoaded, or the school's ID being in SLALoaded. Most paths end by
' clearing or setting OnPupilActivityListTab and refreshing the toolbar once. Load failures are
' reported through DisplayErrorMessage, and some of them stop before the toolbar refresh.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.CoreExtension
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore.Models.Signing
Imports VelneNor.SDKCore.Models.Account
Imports Tortenix.Xperios.Core.EnumHelpers
Imports Tortenix.Xperios.Core.Interfaces
Imports Tortenix.Xperios.Client

Partial Public Class SchoolViewModel

' SchoolViewModel.vb
#Region "Update Code - After Update Code"

	''' <summary>
	''' Runs the base post-update step first. If a prospectus item collection exists, its
	''' UpdateListAsync result replaces the base result as the returned value.
	''' </summary>
	Public Overrides Async Function AfterUpdateProcessUserCodeAsync() As Task(Of ServerReplyContext)
		Dim lvRVal As ServerReplyContext = Await MyBase.AfterUpdateProcessUserCodeAsync()

		If ProspectusItemViewModelCollection IsNot Nothing Then
			lvRVal = Await ProspectusItemViewModelCollection.UpdateListAsync(ObjectStateActionEnum.Idle)
		End If

		Return lvRVal
	End Function

#End Region
' End of SchoolViewModel.vb
#Region " General "
' SchoolViewModel_General.vb
#Region "Changed Events"
#Region "Tab Index Changed"

	Public Overrides Async Function TabIndexChangedAsync(ByVal NewTabIndex As Integer) As Task
		Dim lvResult As ServerReplyContext
		Select Case NewTabIndex
			Case ModelTabs.ActivitiesTab
				' Puts the plan into view mode only when no mode is set, so an edit mode chosen
				' earlier survives tab switches.
				If ActivityPlanViewModelCollection.ActivityPlanMode = ActivityPlanModeEnum.None Then
					ActivityPlanViewModelCollection.ActivityPlanMode = ActivityPlanModeEnum.ViewMode
				End If
				' Venue lookups are fetched for this school on every visit to the tab, not just
				' the first.
				lvResult = Await ActivityPlanViewModelCollection.GetActivityPlanLookupsForVenueAsync(SchoolID)
				If lvResult.Success = False Then
					' A failure is shown, but execution continues to reset the tab flag and
					' refresh the toolbar.
					DisplayErrorMessage("LoadAsync Activities", lvResult.ErrorContext, True, Nothing)
				End If
				PupilActivityViewModelCollection.OnPupilActivityListTab = False
				ToolbarCoordinator.RefreshToolbarOnce()
			Case ModelTabs.DiaryTab
				lvResult = Await ActivityPlanViewModelCollection.DiaryPreLoadAsync()
				' On failure the flag reset and toolbar refresh are skipped, unlike the Activities
				' tab.
				If lvResult.Success = False Then
					DisplayErrorMessage("LoadAsync Diary", lvResult.ErrorContext, True, Nothing)
				Else
					PupilActivityViewModelCollection.OnPupilActivityListTab = False
					ToolbarCoordinator.RefreshToolbarOnce()
				End If
			Case ModelTabs.ProspectusTab
				' Only this check guards the lookup load, and this method never sets
				' ProspectusLoaded.
				If ProspectusLoaded = False Then
					lvResult = Await LoadProspectusItemLookupAsync()
					If lvResult.Success = False Then
						DisplayErrorMessage("LoadAsync Prospectus Items", lvResult.ErrorContext, True, Nothing)
						' Returning here leaves OnPupilActivityListTab and the toolbar untouched.
						Return
					End If
				End If
				PupilActivityViewModelCollection.OnPupilActivityListTab = False
				ToolbarCoordinator.RefreshToolbarOnce()
			Case ModelTabs.SlasTab
				' The pupil activity list is shown with the school as the debtor. Pupil, venue,
				' debtor and booker columns are hidden because they are fixed or not needed in
				' this context.
				PupilActivityViewModelCollection.OnPupilActivityListTab = True
				PupilActivityViewModelCollection.ShowPupilDetailsInGrid = False
				PupilActivityViewModelCollection.ShowVenueInGrid = False
				PupilActivityViewModelCollection.ShowDebtor = False
				PupilActivityViewModelCollection.ShowBooker = False
				PupilActivityViewModelCollection.ShowPupil = False
				PupilActivityViewModelCollection.ShowAcademicYearFilter = True
				PupilActivityViewModelCollection.FilterBy = PupilActivityViewModelCollection.FilterByEnum.FilterByDebtor
				PupilActivityViewModelCollection.FilteredKey = SchoolID
				' On later visits the cached list is only re-raised, with no server round trip.
				If ActivitiesLoaded = True Then
					PupilActivityViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ChildViewModel)
					ToolbarCoordinator.RefreshToolbarOnce()
					Return
				End If
				lvResult = Await PupilActivityViewModelCollection.InitViewModelAsync()
				lvResult = Await PupilActivityViewModelCollection.LoadDebtorActivityAsync(SchoolID)
				' Set after both loads so the next visit takes the refresh-only path above.
				ActivitiesLoaded = True
				PupilActivityViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ChildViewModel)
				ToolbarCoordinator.RefreshToolbarOnce()
			Case ModelTabs.SLATab
				' SLALoaded holds school IDs, so each school's SLAs are fetched at most once per
				' collection instance.
				If ActivityPlanViewModelCollection.SLALoaded.Contains(SchoolID) = False Then
					lvResult = Await ActivityPlanViewModelCollection.LoadSLAsAsync(SchoolID)
					' LoadSLAsAsync has already shown the failure.
					If lvResult.Success = False Then Return
					' With no academic year chosen, the SLA whose academic year number matches the current
					' academic year number is selected. If none matches, Nothing is passed.
					If ActivityPlanViewModelCollection.AcademicYear = Nothing Then
						Await ActivityPlanViewModelCollection.SLAViewModelCollection.SetCurrentListItemAsync(ActivityPlanViewModelCollection.SLAViewModelCollection.VmList.Where(Function(lpItem) (lpItem.AcademicYear_AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo)).FirstOrDefault)
					Else
						' With a chosen academic year, the first SLA whose AcademicYear equals it
						' becomes current.
						Await ActivityPlanViewModelCollection.SLAViewModelCollection.SetCurrentListItemAsync(ActivityPlanViewModelCollection.SLAViewModelCollection.VmList.Where(Function(lpItem) (lpItem.AcademicYear = ActivityPlanViewModelCollection.AcademicYear)).FirstOrDefault)
					End If
				Else
					' Re-raises the already-loaded SLA list, then picks the current item by the
					' same rules as the load branch.
					ActivityPlanViewModelCollection.SLAViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.ChildViewModel)
					If ActivityPlanViewModelCollection.AcademicYear = Nothing Then
						Await ActivityPlanViewModelCollection.SLAViewModelCollection.SetCurrentListItemAsync(ActivityPlanViewModelCollection.SLAViewModelCollection.VmList.Where(Function(lpItem) (lpItem.AcademicYear_AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo)).FirstOrDefault)
					Else
						Await ActivityPlanViewModelCollection.SLAViewModelCollection.SetCurrentListItemAsync(ActivityPlanViewModelCollection.SLAViewModelCollection.VmList.Where(Function(lpItem) (lpItem.AcademicYear = ActivityPlanViewModelCollection.AcademicYear)).FirstOrDefault)
					End If
				End If
				PupilActivityViewModelCollection.OnPupilActivityListTab = False
				ToolbarCoordinator.RefreshToolbarOnce()
			Case ModelTabs.NonWorkingTimeTab
				' Resets the non-working-time year to the current academic year on every visit to
				' the tab.
				NonWorkingTimeViewModelCollection.AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo
				PupilActivityViewModelCollection.OnPupilActivityListTab = False
				ToolbarCoordinator.RefreshToolbarOnce()
			Case Else
				' Every other tab only clears the pupil-list flag and refreshes the toolbar.
				PupilActivityViewModelCollection.OnPupilActivityListTab = False
				ToolbarCoordinator.RefreshToolbarOnce()
		End Select
	End Function

#End Region
#End Region
' End of SchoolViewModel_General.vb
#End Region
End Class
