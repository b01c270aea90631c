Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class ActivityPlanViewModelCollection
    Implements IHelpPopup, IActivityClientViewModel, IExcelViewModel

    ''' <summary>
    ''' Does nothing unless the diary has a current venue entry. That entry becomes
    ''' SelectedActivity, and the change is applied through its plan year.
    ''' </summary>
    Private Async Function DiariseAsync() As Task

        'Make sure we are on the diary
        If DiaryViewModelCollection.CurrentVenueListViewModel Is Nothing Then
            Return
        End If

        ' set toolbar events correctly
        Using ToolbarCoordinator.BeginScope
            RootViewModel.StartScreenUpdate("Updating", 0)

            SelectedActivity = DiaryViewModelCollection.CurrentVenueListViewModel

            ' Set before DiariseEntryChangedAsync so that call sees it when it applies the
            ' change.
            ActivityPlanViewModelCollection.ApplyChangeToAllFollowing = True

            ' Load the pupil lookup
            Await ActivityPlanViewModelCollection.CurrentListViewModel.LoadPupilListLookupAsync()

            'Change the venue
            Dim ReplyContext = Await (SelectedActivity.ActivityPlanViewModel.CurrentActivityPlanYearViewModel.DiariseEntryChangedAsync(SelectedActivity, False, Nothing))

            ' On failure the plan is not marked modified and stays in its current schedule
            ' mode. The steps after this If still run in both cases.
            If Not ReplyContext.Success Then
                ' display error message
                BaseViewModel.DisplayErrorMessage("Apply Diary Changes", ReplyContext.ErrorContext, True, Nothing)
            Else
                SelectedActivity.ActivityPlanViewModel.ParentCollection.ShowAppointmentEdit = False
                SelectedActivity.ActivityPlanViewModel.ParentCollection.Modified = True
                SelectedActivity.ActivityPlanViewModel.ScheduleMode = ActivityPlanViewModel.ScheduleModeEnum.ViewMode
                SelectedActivity.RootViewModel.Modified = True
            End If

            ' Editing is switched off whether or not the change was applied.
            SelectedActivity.ParentCollection.AllowEdit = False
            ' set toolbar events correct
            SelectedActivity.ToolbarCoordinator.RequestToolbarRefresh()
            SelectedActivity.RootViewModel.EndScreenUpdate()
        End Using
    End Function

    ''' <summary>
    ''' Passing Nothing only clears the loading marker. Nothing is loaded or selected.
    ''' </summary>
    Private Async Function ProcessCurrentListViewModelChangedAsync(CurrentListViewModel As ActivityPlanViewModel) As Task

        If CurrentListViewModel IsNot Nothing Then
            ' mark as loading
            CurrentlyLoadingDetailForActivityPlan = CurrentListViewModel.ActivityPlan

            ' load current activity plan year
            Dim ReplyContext = Await CurrentListViewModel.LoadCurrentYearActivityPlanYearLookupAsync(LKAcademicYearViewModel)
            ' If the year lookup fails, no academic year or terms are selected and
            ' SelectedAction is not invoked.
            If Not ReplyContext.Success Then
                Return
            End If

            ' select the academic year
            If DiaryViewModelCollection IsNot Nothing Then
                ' This can be Nothing if the plan has no current year, which clears the
                ' diary's selection.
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

    ''' <summary>
    ''' With ClearList True the list is emptied before the fetch, so a failed fetch leaves it
    ''' empty. With ClearList False the results are merged in, and plans whose Code is already
    ''' listed are skipped.
    ''' </summary>
    Public Async Function GetLookupByGroupIDAsync(GroupID As Guid,
                                         Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Using ActivityGoalProxy As New ActivityPlanProxy(UseMaster, False)

            'Retrieve [LKActivityPlanModel] models
            Dim LKActivityPlanModelListReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await ActivityGoalProxy.ActivityPlanLookupByGroupIDAsync(GroupID)

            'Did we retrieve the [LKActivityPlanModel] model correctly ?
            If Not LKActivityPlanModelListReplyContext.Success Then
                ' Returns the server's error without adding any items.
                Return LKActivityPlanModelListReplyContext.ToServerReplyContext()
            End If

            For Each LKActivityPlanModel As LKActivityPlanModel In LKActivityPlanModelListReplyContext.ModelList

                'If the item alreay exists then skip it
                If Not ClearList AndAlso VmList.Any(Function(p) p.LKActivityPlanViewModel.Code = LKActivityPlanModel.Code) Then
                    Continue For
                End If
                Await New ActivityPlanViewModel(Me, True, Nothing, New LKActivityPlanViewModel With {.LKActivityPlanModel = LKActivityPlanModel}, False).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same rules as GetLookupByGroupIDAsync, but filtered by ledger code.
    ''' </summary>
    Public Async Function GetLookupByLedgerCodeAsync(LedgerCode As Guid,
                                                     Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using ActivityGoalProxy As New ActivityPlanProxy(UseMaster, False)

            'Retrieve [LKActivityPlanModel] models
            Dim LKActivityPlanModelListReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await ActivityGoalProxy.ActivityPlanLookupByLedgerCodeAsync(LedgerCode)

            'Did we retrieve the [LKActivityPlanModel] model correctly ?
            If Not LKActivityPlanModelListReplyContext.Success Then
                Return LKActivityPlanModelListReplyContext.ToServerReplyContext
            End If

            For Each LKActivityPlanModel As LKActivityPlanModel In LKActivityPlanModelListReplyContext.ModelList

                'If the item alreay exists then skip it
                If Not ClearList AndAlso VmList.Any(Function(p) p.LKActivityPlanViewModel.Code = LKActivityPlanModel.Code) Then
                    Continue For
                End If

                Await New ActivityPlanViewModel(Me, True, Nothing, New LKActivityPlanViewModel With {.LKActivityPlanModel = LKActivityPlanModel}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same rules as GetLookupByGroupIDAsync, but filtered by service type.
    ''' </summary>
    Public Async Function GetLookupByServiceTypeAsync(ServiceType As Guid,
                                                     Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using ActivityGoalProxy As New ActivityPlanProxy(UseMaster, False)

            'Retrieve [LKActivityPlanModel] models
            Dim LKActivityPlanModelListReplyContext As ServerLKModelListReplyContext(Of LKActivityPlanModel) = Await ActivityGoalProxy.ActivityPlanLookupByServiceTypeAsync(ServiceType)

            'Did we retrieve the [LKActivityPlanModel] model correctly ?
            If Not LKActivityPlanModelListReplyContext.Success Then
                Return LKActivityPlanModelListReplyContext.ToServerReplyContext()
            End If

            For Each LKActivityPlanModel As LKActivityPlanModel In LKActivityPlanModelListReplyContext.ModelList

                'If the item alreay exists then skip it
                If Not ClearList AndAlso VmList.Any(Function(p) p.LKActivityPlanViewModel.Code = LKActivityPlanModel.Code) Then
                    Continue For
                End If
                Await New ActivityPlanViewModel(Me, True, Nothing, New LKActivityPlanViewModel With {.LKActivityPlanModel = LKActivityPlanModel}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function

End Class
