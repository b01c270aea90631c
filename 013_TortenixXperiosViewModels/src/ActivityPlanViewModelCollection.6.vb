Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums
Imports SkiaSharp

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup
    Implements IActivityClientViewModel
    Implements IExcelViewModel


#Region "Commands"

#Region "Active"
    ''' <summary>
    ''' Commands are handled in two passes. The first Select sets sort order or loads lookups
    ''' and never returns. The second returns for every command it handles. Anything it does not
    ''' handle, including the sort and withdrawal commands, goes through Case Else and then on
    ''' to the base class.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        'Do Stuff
        Select Case CStr(Param)
            ' This only loads the leave reason lookups. The command itself then goes on
            ' through the second Select.
            Case "Withdrawal"
                Await LoadListLookupsAsync(VMActivityPlanListLookupEnum.LeaveReason)
            Case "ApplicationSortName"
                PupilActivityViewModelCollection.ApplicationSortOrder = PupilActivityViewModelCollection.ApplicationSortOrderEnum.ApplcationName

            Case "ApplicationSortDate"
                PupilActivityViewModelCollection.ApplicationSortOrder = PupilActivityViewModelCollection.ApplicationSortOrderEnum.ApplicationDate

            Case "ApplicationSortActivity"
                PupilActivityViewModelCollection.ApplicationSortOrder = PupilActivityViewModelCollection.ApplicationSortOrderEnum.ApplicationActivity

            Case "ApplicationSortTeacher"
                PupilActivityViewModelCollection.ApplicationSortOrder = PupilActivityViewModelCollection.ApplicationSortOrderEnum.ApplicationTeacher
        End Select

        ' Every handled case returns a reply with True. Only commands that match no case here
        ' reach the base class call.
        Select Case CStr(Param)
            Case "ActivityPlanListView"
                ActivityPlanDisplayType = ActivityPlanDisplayTypeEnum.ActivityPlanList
                Return New CommandReplyContext(True)

            Case "ActivityPlanGridView"
                ActivityPlanDisplayType = ActivityPlanDisplayTypeEnum.ActivityPlanGrid
                Return New CommandReplyContext(True)

            Case "AddPupil"
                Await CurrentListViewModel.AddPupilAsync
                Return New CommandReplyContext(True)

            Case "Excel"
                ' The Excel command reports a failed export. ExportToExcel goes through
                ' IExcelManager instead.
                Dim parentReturn = ExcelExport()

                If Not (parentReturn.Success) Then
                    DisplayErrorMessage("Excel", parentReturn.ErrorContext)
                End If

                Return New CommandReplyContext(True)

            Case "SaveDiaryOptions"
                ' The stored user is reloaded and updated, and the in-memory CurrentUserModel
                ' gets the same two values. If the reload fails, nothing changes and
                ' OptionsModified stays set.
                Using db As New UserProxy
                    Dim retUser = Await db.GetUserModelAsync(CurrentUserModel.UserID, 0, False)
                    If retUser.Success Then
                        CurrentUserModel.ScheduleViewMode = Me.ScheduleViewOption
                        CurrentUserModel.TimeslotInterval = Me.TimeslotIntervalOption

                        Dim user = retUser.Model
                        user.ScheduleViewMode = Me.ScheduleViewOption
                        user.TimeslotInterval = Me.TimeslotIntervalOption
                        user.MarkAsModified()

                        Dim retSave = Await db.UpdateUserModelAsync(user)
                        ' OptionsModified is cleared once the stored user has been fetched and
                        ' its update sent.
                        Me.OptionsModified = False
                    End If
                End Using
                Return New CommandReplyContext(True)

            Case "ViewActivity"
                Using ToolbarCoordinator.BeginScope
                    If CurrentListViewModel IsNot Nothing Then
                        CurrentListViewModel.ScheduleMode = ActivityPlanViewModel.ScheduleModeEnum.ViewMode
                        'force an update of the diary as it messes up with preserved rows
                        'On the list view refresh sometimes when the datasource is preserved it gets an issue
                        If DiaryViewModelCollection IsNot Nothing AndAlso
                        DiaryViewModelCollection.CurrentVenueListViewModel IsNot Nothing Then
                            ' Raising AllowEdit makes the bound venue diary read its edit
                            ' state again after the mode change.
                            DiaryViewModelCollection.CurrentVenueListViewModel.RaisePropertyChanged("AllowEdit")
                        End If
                    End If

                    ' Leaving the venue search goes back to the plan being created, not to
                    ' view mode.
                    If ActivityPlanMode = ActivityPlanModeEnum.FindVenueMode Then
                        ActivityPlanMode = ActivityPlanModeEnum.CreateMode
                    Else
                        ActivityPlanMode = ActivityPlanModeEnum.ViewMode
                    End If
                    ToolbarCoordinator.RequestToolbarRefresh
                End Using

                Return New CommandReplyContext(True)

            ' This toggles the panel. The same command while its display type is already
            ' showing hides it. The other command switches the display type. When the panel is
            ' hidden, either command shows it.
            Case "ViewApplications", "ViewApplicationsGrid"
                If CStr(Param) = "ViewApplicationsGrid" Then
                    If Me.ApplicationsVisible = True Then
                        If ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsGrid Then
                            Me.ApplicationsVisible = False
                        Else
                            ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsGrid
                        End If
                    Else
                        Me.ApplicationsVisible = True
                        ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsGrid
                    End If

                Else

                    If Me.ApplicationsVisible = True Then
                        If ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsList Then
                            Me.ApplicationsVisible = False
                        Else
                            ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsList
                        End If
                    Else
                        Me.ApplicationsVisible = True
                        ApplicationsDisplayType = ApplicationsDisplayTypeEnum.ApplicationsList
                    End If

                End If

                ' The waiting list is loaded only when the panel ends up visible.
                If Me.ApplicationsVisible = True Then
                    Dim retLoadWaitingListLookups = Await LoadWaitingListLookupAsync

                End If
                RefreshCollectionList(DataEnums.SetCurrentRecordEnum.CurrentRecord)
                Return New CommandReplyContext(True)

            Case "NextYear"
                Using ToolbarCoordinator.BeginScope
                    ' The year moves by 1 and never past the highest number in AcademicYearLK.
                    ' Max and Min throw if AcademicYearLK is empty.
                    If Me.AcademicYearNo < (From yr In Me.AcademicYearLK Select yr.LKAcademicYearModel.AcademicYearNo).Max Then
                        Me.AcademicYearNo += 1
                    End If
                    ToolbarCoordinator.RequestToolbarRefresh
                End Using
                Return New CommandReplyContext(True)

            Case "PreviousYear"
                Using ToolbarCoordinator.BeginScope
                    ' The year moves down by 1 and never below the lowest number in
                    ' AcademicYearLK.
                    If Me.AcademicYearNo > (From yr In Me.AcademicYearLK Select yr.LKAcademicYearModel.AcademicYearNo).Min Then
                        Me.AcademicYearNo -= 1
                    End If
                    ToolbarCoordinator.RequestToolbarRefresh
                End Using
                Return New CommandReplyContext(True)

            Case "ShowDiaryOptions"
                Me.ShowOptions = True
                Return New CommandReplyContext(True)

            Case "EditDiaryAppointments"
                ' This only changes the flag and refreshes the toolbar at once, with no
                ' coordinator scope.
                Me.AllowAppointmentEdit = True
                ToolbarCoordinator.RefreshToolbarInline
                Return New CommandReplyContext(True)

            Case "ViewDiaryAppointments"
                Me.AllowAppointmentEdit = False
                ToolbarCoordinator.RefreshToolbarInline
                Return New CommandReplyContext(True)

            Case "VirtualLesson"

                Using db As New DiaryProxy

                    ' The virtual room comes from the first teacher diary entry. The list
                    ' needs at least one entry, since ElementAtOrDefault gives Nothing on an
                    ' empty list.
                    Dim retResult = Await db.GetVirtualSessionRoomId(SelectedActivity.ChildTeacherDiaryViewModelList.ElementAtOrDefault(0).DiaryID)
                    If Not (retResult.Success) Then
                        DisplayErrorMessage("Start Virtual Lesson", retResult.ErrorContext)
                        Return New CommandReplyContext(True)

                    End If

                    ' CType throws unless RootViewModel is a ContactViewModel.
                    CType(RootViewModel, ContactViewModel).PrepareVirtualLessonViewModel(retResult.ReplyObject)
                End Using

                Return New CommandReplyContext(True)

            Case "EditDiaryEntry" 'pushed from Diary Popup
                Using ToolbarCoordinator.BeginScope 'check if we need to use a Diary WaitCursor
                    'check if we need to focus on the current diary Venue
                    If DiaryViewModelCollection IsNot Nothing AndAlso
                        DiaryViewModelCollection.CurrentVenueListViewModel IsNot Nothing Then
                        ' The current venue is made the current diary item before the edit, so
                        ' the edit applies to that venue.
                        Await DiaryViewModelCollection.SetCurrentListItemAsync(DiaryViewModelCollection.CurrentVenueListViewModel)
                    End If

                    'use the diary to do this
                    Await DiaryViewModelCollection.EditDiaryEntryAsync
                End Using

                Return New CommandReplyContext(True)

            Case "ExportToExcel"
                Try
                    ' Any exception from the export is caught, and the command still returns
                    ' as handled.
                    CType(Bootstrapper.Resolve(GetType(IExcelManager)), IExcelManager).ExportGridToExcel(Me)
                Catch ex As Exception
                    'unable to export
                End Try

                Return New CommandReplyContext(True)

            Case "Diarise"
                await DiariseAsync
                Return New CommandReplyContext(True)

            Case "ReCalculate"
                Dim reply = Await CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel.RecalculateCostAsync
                Return New CommandReplyContext(True)

            ' In edit mode, unmatched commands go first to the diary edit view model. If it
            ' handles them the command stops; otherwise they go on to the base class.
            Case Else
                'Check that this is not being sent to the diary.
                'this might come from the schedule in the Activity popup form.

                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso
                    EditDiaryInfoViewModel IsNot Nothing Then
                    'If the process of the edit diary indicates the command was handled then exit
                    Dim retEditDiary As CommandReplyContext = Await EditDiaryInfoViewModel.ProcessCommandAsync(Param)
                    If retEditDiary.CommandProcessed Then Return New CommandReplyContext(True)
                End If

        End Select

        'We now call the extended command in the Timesheet
        Return Await MyBase.ProcessCommandAsync(Param)
    End Function
#End Region

#End Region


End Class
