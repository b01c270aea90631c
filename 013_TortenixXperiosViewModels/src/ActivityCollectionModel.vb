' Handles actions on a list of pupil activities: returning a hired resource, re-offering and
' re-inviting event delegates, editing start dates, and requesting hire acceptance. Each action
' returns a ServerReplyContext. When a checked step fails, the action shows an error and returns
' that step's result converted. Otherwise it returns a new empty context. Bulk actions walk
' SelectedViewModelList, mostly inside a UnitOfScreenUpdate that reports progress and is aborted
' on failure. Several actions set Modified on the collection or on RootViewModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection, IActivityClientViewModel, IExcelViewModel

#Region "Methods"

    ''' <summary>
    ''' Loads the assignments of the current list item, which must be a HireViewModel. If the
    ''' current resource assignment has not been returned yet, it loads the given hire and that
    ''' assignment, builds a HireManagerViewModel preset for a return, and shows it in the flyin
    ''' panel.
    ''' </summary>
    Public Async Function ResourceReturnAsync(HireViewModel As HireViewModel) As Task(Of ServerReplyContext)

        Await CType(CurrentListViewModel, HireViewModel).LoadAssignmentsAsync

        Dim rac = ResourceAssignmentViewModelCollection.CurrentListViewModel

        ' With no current assignment, or one already returned, nothing is shown and an empty reply
        ' comes back.
        If rac IsNot Nothing AndAlso rac.DateReturned Is Nothing Then

            With Await HireViewModel.EnsureItemLoadedAsync
                If Not .Success Then
                    DisplayErrorMessage("LoadAsync Hire", .ErrorContext)
                    Return .ToServerReplyContext
                Else
                    Await rac.EnsureItemLoadedAsync

                    ' Clamps today's date into the hire's academic year. For example, a date after
                    ' YearEnd becomes YearEnd, and a date before YearStart becomes YearStart.
                    Dim dr = Now.Date
                    If dr > HireViewModel.AcademicYear_AcademicYearLK.YearEnd Then
                        dr = HireViewModel.AcademicYear_AcademicYearLK.YearEnd
                    ElseIf dr < HireViewModel.AcademicYear_AcademicYearLK.YearStart Then
                        dr = HireViewModel.AcademicYear_AcademicYearLK.YearStart
                    End If

                    ' The default return date stays inside the academic year. The allowed maximum,
                    ' however, runs one year past YearEnd.
                    Dim vm As New HireManagerViewModel(Me.RootViewModel, Me.ParentViewModel) With {.HireViewModel = HireViewModel, .DateReturned = dr, .DateReturnedMinDate = HireViewModel.AcademicYear_AcademicYearLK.YearStart, .DateReturnedMaxDate = HireViewModel.AcademicYear_AcademicYearLK.YearEnd.AddYears(1)}

                    Await vm.DefineForResourceReturnAsync(HireViewModel)

                    Dim view = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucResourceManageAssignments", vm)

                    Dim vdp As New DisplayPanelViewModel With {.View = view, .ViewModel = vm}

                    ' Cancelling and saving both just hide the flyin panel.
                    vm.CloseAction = Sub()
                                         Me.DisplayContainerViewModel.FlyinPanelShow = False
                                     End Sub
                    ' Saving closes the panel, as the dialog base leaves closing to SaveAction.
                    vm.SaveAction =
                        Sub()
                            Me.DisplayContainerViewModel.FlyinPanelShow = False
                        End Sub
                    ' The panel content is assigned before it is made visible.
                    Me.DisplayContainerViewModel.FlyinPanel = vdp
                    Me.DisplayContainerViewModel.FlyinPanelShow = True

                    ' Marks the dialog as changed before the toolbar refresh, so the refresh sees
                    ' it as modified.
                    vm.Modified = True
                    vm.ToolbarCoordinator.RefreshToolbarInline()
                End If
            End With
        End If

        Return New ServerReplyContext()

    End Function

    Private Async Function ReOfferAsync() As Task(Of ServerReplyContext)

        Dim uosu As UnitOfScreenUpdate

        For Each vm In SelectedViewModelList

            ' The exact type comparison skips any selected item whose runtime type is not
            ' EventDelegateViewModel, including derived types.
            If vm.GetType IsNot GetType(EventDelegateViewModel) Then
                Continue For
            End If

            ' Re-offers using the item's own service type. The loop stops at the first failure.
            With Await CType(vm, EventDelegateViewModel).DefineAndReInviteAsync(vm.LKServiceTypeViewModel)
                If Not .Success Then
                    uosu?.AbortScreenUpdate()

                    DisplayErrorMessage("Get Pupil Activity", .ErrorContext)
                    Return .ToServerReplyContext
                End If
            End With

        Next

        ' Reached only when every matching delegate succeeded. Both this collection and the root
        ' are then flagged as changed.
        Modified = True
        RootViewModel.Modified = True

        Return New ServerReplyContext()

    End Function

    Private Async Function ReInviteAsync() As Task(Of ServerReplyContext)

        ' The screen update is sized to the full selection count, even though non-delegate items
        ' are skipped.
        Using ur As New UnitOfScreenUpdate(Me.RootViewModel, "Send Invites", Me.SelectedViewModelList.Count, 50)
            For Each vm In SelectedViewModelList

                If vm.GetType IsNot GetType(EventDelegateViewModel) Then
                    Continue For
                End If

                ' Re-invites using the item's service type and activity description.
                With Await CType(vm, EventDelegateViewModel).ReInviteAsync(vm.LKServiceTypeViewModel, vm.ActivityDsc)
                    If Not .Success Then
                        ur.AbortScreenUpdate()
                        DisplayErrorMessage("Get Pupil Activity", .ErrorContext)
                        Return .ToServerReplyContext
                    End If
                End With
            Next
        End Using

        Modified = True
        RootViewModel.Modified = True

        Return New ServerReplyContext()

    End Function

#End Region

#Region "Nested Type: Tuition Applicant"

    ''' <summary>
    ''' Chooses a branch by the kind of the current item: tuition applicant, hire, or group member.
    ''' In each branch, the item prepares its start-date edit, recalculation on change is switched
    ''' on, and the screen enters ChangeStartTuition mode.
    ''' </summary>
    Private Async Function EditStartDateAsync() As Task(Of ServerReplyContext)

        ' If the current item is none of these three kinds, nothing changes and an empty reply is
        ' returned.
        If CurrentListViewModel.IsTuitionApplicantType Then
            With Await DirectCast(CurrentListViewModel, TuitionApplicantViewModel).DefineEditStartDateAsync()
                If Not .Success Then
                    DisplayErrorMessage("Edit Start Date", .ErrorContext)
                    Return .ToServerReplyContext
                End If
            End With
            CurrentListViewModel.PerformCalculationOnChange = True
            PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.ChangeStartTuition

        ElseIf CurrentListViewModel.IsHireType Then
            ' Unlike the other two branches, this one continues without inspecting the result.
            With Await DirectCast(CurrentListViewModel, HireViewModel).DefineEditStartDateAsync()
            End With
            CurrentListViewModel.PerformCalculationOnChange = True
            PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.ChangeStartTuition

        ElseIf CurrentListViewModel.IsGroupMemberType Then
            With Await DirectCast(CurrentListViewModel, GroupMemberViewModel).DefineEditStartDateAsync()
                If Not .Success Then
                    DisplayErrorMessage("Edit Start Date", .ErrorContext)
                    Return .ToServerReplyContext
                End If
            End With
            CurrentListViewModel.PerformCalculationOnChange = True
            PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.ChangeStartTuition
        End If

        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Applies the NewStartDate of the first selected item to every selected item. This requires a
    ''' non-empty selection in which each item is a TuitionApplicantViewModel, since the casts throw
    ''' otherwise.
    ''' </summary>
    Private Async Function UpdateStartDateAsync() As Task(Of ServerReplyContext)

        Using la As UnitOfScreenUpdate = New UnitOfScreenUpdate(RootViewModel, "Change Start Dates", SelectedViewModelList.Count, 50)

        Dim sd As Date? = CType(SelectedViewModelList(0), TuitionApplicantViewModel).NewStartDate
        For Each vm In SelectedViewModelList
            With Await CType(vm, TuitionApplicantViewModel).DefineEditStartDateAsync(sd)
                If Not .Success Then
                    DisplayErrorMessage("Edit Start Date", .ErrorContext)
                    la.AbortScreenUpdate()
                    Return .ToServerReplyContext
                End If
                ' Progress advances once per item that was updated successfully.
                la.IncrementProgress()
            End With
        Next
        End Using

        ' Refreshes the toolbar once, after all items have been updated.
        ToolbarCoordinator.RefreshToolbarInline()

        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' For each selected item, ensures the item is loaded and marks the root as modified. For
    ''' resource-hire items, it also publishes an acceptance-request email through the hire's parent
    ''' collection. The whole loop runs inside a toolbar scope.
    ''' </summary>
    Private Async Function RequestAcceptanceAsync() As Task(Of ServerReplyContext)

        Using tbc = ToolbarCoordinator.BeginScope
            Using uosu As New UnitOfScreenUpdate(RootViewModel, "Request Acceptance", Me.SelectedViewModelList.Count, 50)
                For Each vm In SelectedViewModelList
                    With Await vm.EnsurePupilActivityItemLoadedAsync
                        If Not .Success Then
                            uosu.AbortScreenUpdate()
                            DisplayErrorMessage("Get Member", .ErrorContext)
                            Return .ToServerReplyContext
                        End If
                    End With

                    ' Items that are not resource hires are still loaded and counted, but no email
                    ' is sent for them.
                    If vm.IsResourceHireServiceType Then
                        Dim hire = CType(vm, HireViewModel)
                        Await hire.ParentCollection.PublishHireRequestAcceptanceEmailAsync(hire)
                    End If

                    RootViewModel.Modified = True
                    uosu.IncrementProgress(1)
                Next
                ' Asks for a single toolbar refresh after the loop, while still inside the toolbar
                ' scope.
                ToolbarCoordinator.RequestToolbarRefresh()
            End Using
        End Using

        Return New ServerReplyContext()

    End Function

#End Region

End Class
