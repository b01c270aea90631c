' Applies diary changes back to activity plans, and reacts when a different activity plan is
' selected. DiariseAsync takes the diary's current venue entry, loads its record and the pupil
' lookup, then passes it to the plan year's DiariseEntryChangedAsync. It then shows an error or
' marks the collections modified. ProcessCurrentListViewModelChangedAsync flags the plan as
' loading and loads its current-year lookup. It then syncs the diary's year and terms, runs
' SelectedAction and clears the loading flag.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ActivityPlanViewModelCollection
    Implements IHelpPopup, IActivityClientViewModel, IExcelViewModel

    Private Async Function DiariseAsync() As Task

        'Make sure we are on the diary
        If DiaryViewModelCollection.CurrentVenueListViewModel Is Nothing Then
            ' With no diary entry selected there is nothing to apply, so the method leaves before
            ' the screen update starts.
            Return
        End If

        ' set toolbar events correctly
        Using ToolbarCoordinator.BeginScope
            ' This is paired with EndScreenUpdate at the end of the scope, which both the success
            ' and the error branch reach.
            RootViewModel.StartScreenUpdate("Updating", 0)

            SelectedActivity = DiaryViewModelCollection.CurrentVenueListViewModel
            ' A session the list read as a lookup row has no record yet; DiariseEntryChangedAsync reads it.
            Await SelectedActivity.EnsureItemLoadedAsync()

            ActivityPlanViewModelCollection.ApplyChangeToAllFollowing = True

            ' Load the pupil lookup
            Await ActivityPlanViewModelCollection.CurrentListViewModel.LoadPupilListLookupAsync()

            'Change the venue
            Dim ReplyContext = Await (SelectedActivity.ActivityPlanViewModel.CurrentActivityPlanYearViewModel.DiariseEntryChangedAsync(SelectedActivity, False, Nothing))

            If Not ReplyContext.Success Then
                ' display error message
                BaseViewModel.DisplayErrorMessage("Apply Diary Changes", ReplyContext.ErrorContext, True, Nothing)
            Else
                SelectedActivity.ActivityPlanViewModel.ParentCollection.ShowAppointmentEdit = False
                SelectedActivity.ActivityPlanViewModel.ParentCollection.Modified = True
                SelectedActivity.ActivityPlanViewModel.ScheduleMode = ActivityPlanViewModel.ScheduleModeEnum.ViewMode
                SelectedActivity.RootViewModel.Modified = True
            End If

            ' Editing is switched off and the toolbar refreshed whatever the outcome of the
            ' change.
            SelectedActivity.ParentCollection.AllowEdit = False
            ' set toolbar events correct
            SelectedActivity.ToolbarCoordinator.RequestToolbarRefresh()
            SelectedActivity.RootViewModel.EndScreenUpdate()
        End Using
    End Function

    Private Async Function ProcessCurrentListViewModelChangedAsync(CurrentListViewModel As ActivityPlanViewModel) As Task

        ' When Nothing is passed, only the final clearing of the loading flag runs.
        If CurrentListViewModel IsNot Nothing Then
            ' mark as loading
            CurrentlyLoadingDetailForActivityPlan = CurrentListViewModel.ActivityPlan

            ' load current activity plan year
            Dim ReplyContext = Await CurrentListViewModel.LoadCurrentYearActivityPlanYearLookupAsync(LKAcademicYearViewModel)
            ' The early Return skips the clearing at the end of the method, so the loading flag is
            ' cleared here first.
            If Not ReplyContext.Success Then
                CurrentlyLoadingDetailForActivityPlan = Nothing
                Return
            End If

            ' select the academic year
            If DiaryViewModelCollection IsNot Nothing Then
                ' Points the diary at the plan year that was just loaded.
                DiaryViewModelCollection.SelectedActivityPlanYearViewModel = CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel
            End If

            ' select terms
            If ActivityPlanMode = ActivityPlanModeEnum.ViewMode AndAlso CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel IsNot Nothing Then
                ' Terms are only selected in view mode, and only when a current year exists.
                CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel.SelectDiaryTermSummaryViewModel()
            End If

            ' perform the selected action
            SelectedAction?.Invoke(CurrentListViewModel)
        End If

        ' clear loading
        CurrentlyLoadingDetailForActivityPlan = Nothing

    End Function

End Class
