' Supplies the toolbar, toolbar visibility rules, help-popup timer, start-up display choice,
' filtered list and service-type lookup filtering for a collection of activity plan view models.
' DefineMenuToolBar registers each button with a visibility lambda that calls ShowToolBarTool with
' the same key, so visibility is re-evaluated from current state rather than fixed at creation.
' ShowToolBarTool first gates on the root view model's type and selected tab, then decides per key
' from the plan mode, display type, selected sub-tab and current item. GetFilteredList narrows
' VmList in stages: academic year, a GUID or text filter, teacher involvement, tuition categories,
' and finally the tuition/activity split setting.
Imports MetroBS.ExtensionMethods
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Mvvm
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Utilities

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup, IActivityClientViewModel, IExcelViewModel


    ''' <summary>
    ''' Appends every button to ToolBarItems and returns that same list. Each key must match a Case
    ''' label in ShowToolBarTool, or Case Else hides the button permanently; separators carry no
    ''' visibility action.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' Add to Toolbar Items Collection and supply a unique key and Toolbar Tip description string
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep1", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ActivityPlanListView", .ToolBarToolTip = "List View", .ButtonPath = "ListView", _
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("ActivityPlanListView")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ActivityPlanGridView", .ToolBarToolTip = "Grid View", .ButtonPath = "GridView", _
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("ActivityPlanGridView")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Excel", .ToolBarToolTip = "Excel", .ButtonPath = "Excel", _
                                       .ToolBarItemVisibleAction = Function() ShowToolBarTool("Excel")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddActivityPlan", .ToolBarToolTip = "Add Activity", .ButtonPath = "ActivityAdd", _
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddActivityPlan")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "EditActivityPlan", .ToolBarToolTip = "Edit Activity", .ButtonPath = "ActivityEdit", _
                                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("EditActivityPlan")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "EditRecurrence", .ToolBarToolTip = "Edit Activity Recurrence", .ButtonPath = "ActivityRecurrence", _
                                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("EditRecurrence")})
        ' This button reuses the ActivityEdit icon, so only its tooltip tells it apart from the
        ' Edit Activity button.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "EditDiaryEntry", .ToolBarToolTip = "Edit Scheduled Diary Entry", .ButtonPath = "ActivityEdit", _
                                             .ToolBarItemVisibleAction = Function() ShowToolBarTool("EditDiaryEntry")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ViewActivity", .ToolBarToolTip = "Exit Edit Activity", .ButtonPath = "ActivityView", _
                                            .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewActivity")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "CommitActivity", .ToolBarToolTip = "Commit Activity", .ButtonPath = "ActivitySave", _
                                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("CommitActivity")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DeleteActivity", .ToolBarToolTip = "Delete Activity", .ButtonPath = "ActivityDelete", _
                                   .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteActivity")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ReCalculate", .ToolBarToolTip = "Recalculate the Cost", .ButtonPath = "Calculate", _
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("ReCalculate")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Diarise", .ToolBarToolTip = "Diarise from this Session forward", .ButtonPath = "Diarise", _
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("Diarise")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "DeleteMakeup", .ToolBarToolTip = "Remove Makeup", .ButtonPath = "DeleteMakeup", _
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteMakeup")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Sep2", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ViewApplications", .ToolBarToolTip = "View Applications as list", .ButtonPath = "ActivityApplications",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewApplications")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ViewApplicationsGrid", .ToolBarToolTip = "View Applications as Grid", .ButtonPath = "ActivityApplicationsGrid",
                                           .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewApplicationsGrid")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "AddPupil", .ToolBarToolTip = "Add Pupil", .ButtonPath = "AddPupil",
                                    .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddPupil")})
        ' These two tooltips go through the language lookup, with the English text as the
        ' fallback; the other tooltips are fixed strings.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "EditDiaryAppointments", .ToolBarToolTip = XperiosLanguage.GetLanguageString("EditDiaryAppointments", "Edit Diary Appointments"), .ButtonPath = "EditRecord",
                                .ToolBarItemVisibleAction = Function() ShowToolBarTool("EditDiaryAppointments")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ViewDiaryAppointments", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ViewDiaryAppointments", "View Diary Appointments"), .ButtonPath = "ViewRecord",
                                   .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewDiaryAppointments")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "VirtualLesson", .ToolBarToolTip = "Start Virtual Lesson", .ButtonPath = "VideoCall",
                                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("VirtualLesson")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ShowDiaryOptions", .ToolBarToolTip = "Options", .ButtonPath = "Configuration",
                               .ToolBarItemVisibleAction = Function() ShowToolBarTool("ShowDiaryOptions")})

        Return ToolBarItems
    End Function

    ''' <summary>
    ''' Although the return type is nullable, every path returns True or False. The global checks
    ''' come first, so no per-key rule is reached when the root view model is the wrong type or on
    ''' the wrong tab.
    ''' </summary>
    Public Overloads Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim bVisible As Boolean? = False
        ' Only Group, Contact and Event roots can show any of these buttons.
        If (TypeOf RootViewModel IsNot GroupViewModel) AndAlso (TypeOf RootViewModel IsNot ContactViewModel) AndAlso (TypeOf RootViewModel IsNot EventViewModel) Then Return False

        ' On a contact root the buttons appear only on tabs 3, 4 and 5; an event root has no tab
        ' check at all.
        If TypeOf RootViewModel Is ContactViewModel AndAlso RootViewModel.SelectedTabIndex <> 3 AndAlso RootViewModel.SelectedTabIndex <> 4 AndAlso RootViewModel.SelectedTabIndex <> 5 Then Return False
        If TypeOf RootViewModel Is GroupViewModel AndAlso RootViewModel.SelectedTabIndex <> 2 Then Return False

        Select Case ToolBarItemKey
            Case "ActivityPlanListView"
                ' The list/grid pair shows the button for the view not currently displayed, e.g.
                ' while in grid display only the List View button is visible, and only in
                ' ViewMode.
                Return ActivityPlanDisplayType <> ActivityPlanDisplayTypeEnum.ActivityPlanList AndAlso IsParentOnScheduleView AndAlso ActivityPlanMode = ActivityPlanModeEnum.ViewMode
            Case "ActivityPlanGridView"
                Return ActivityPlanDisplayType <> ActivityPlanDisplayTypeEnum.ActivityPlanGrid AndAlso IsParentOnScheduleView AndAlso ActivityPlanMode = ActivityPlanModeEnum.ViewMode
            Case "AddPupil"
                ' Adding a pupil requires an indirect-tuition plan selected and the sub-tab at
                ' index 2.
                Return (IsParentOnScheduleView AndAlso ActivityPlanMode = ActivityPlanModeEnum.ViewMode AndAlso CurrentListViewModel IsNot Nothing AndAlso ServiceTypeModel.IsIndirectTuitionServiceType(CurrentListViewModel.ServiceType_ServiceTypeCategory) AndAlso ActivityPlanSelectedTab = 2)
            Case "Excel"
                Return ActivityPlanDisplayType = ActivityPlanDisplayTypeEnum.ActivityPlanGrid
            Case "AddActivityPlan"
                ' Adding is allowed in ViewMode or before any mode is set, either with nothing
                ' selected or while on sub-tab 0.
                Return IsParentOnScheduleView AndAlso (ActivityPlanMode = ActivityPlanModeEnum.ViewMode OrElse ActivityPlanMode = ActivityPlanModeEnum.NotSet) AndAlso (CurrentListViewModel Is Nothing OrElse ActivityPlanSelectedTab = 0)
            Case "EditActivityPlan"
                Return IsParentOnScheduleView AndAlso (CurrentListViewModel IsNot Nothing) AndAlso (ActivityPlanMode = ActivityPlanModeEnum.ViewMode) AndAlso (CurrentListViewModel IsNot Nothing AndAlso ActivityPlanSelectedTab = 0)
            Case "EditRecurrence"
                ' Besides the normal edit conditions, recurrence editing requires the selected
                ' plan's current academic year to be visible.
                Return IsParentOnScheduleView AndAlso (CurrentListViewModel IsNot Nothing) AndAlso (ActivityPlanMode = ActivityPlanModeEnum.ViewMode) AndAlso (CurrentListViewModel IsNot Nothing AndAlso ActivityPlanSelectedTab = 0 AndAlso CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentActivityPlanYearVisible)
            Case "EditDiaryEntry"
                ' AndAlso short-circuits, so ScheduleMode is read only after CurrentListViewModel
                ' is known to be non-null; a diary entry must also be selected in the venue list
                ' on sub-tab 1.
                Return IsParentOnScheduleView AndAlso (CurrentListViewModel IsNot Nothing) AndAlso (CurrentListViewModel.ScheduleMode = ActivityPlanViewModel.ScheduleModeEnum.ActivityView) AndAlso (ActivityPlanSelectedTab = 1) AndAlso DiaryViewModelCollection IsNot Nothing AndAlso DiaryViewModelCollection.CurrentVenueListViewModel IsNot Nothing
            Case "ViewActivity"
                ' The exit button shows on sub-tab 0 in any of the three editing modes, or on
                ' sub-tab 1 when the selected plan's schedule is not in ActivityView.
                If (IsParentOnScheduleView AndAlso (((ActivityPlanSelectedTab = 0) AndAlso ((ActivityPlanMode = ActivityPlanModeEnum.EditMode) OrElse (ActivityPlanMode = ActivityPlanModeEnum.CreateMode) OrElse (ActivityPlanMode = ActivityPlanModeEnum.EditRecurrenceMode))) OrElse ((CurrentListViewModel IsNot Nothing) AndAlso (ActivityPlanSelectedTab = 1) AndAlso (Not (CurrentListViewModel.ScheduleMode = ActivityPlanViewModel.ScheduleModeEnum.ActivityView))))) Then
                    Return True
                End If
                ' FindVenueMode shows the exit button even when the parent is not on the schedule
                ' view.
                Return ActivityPlanMode = ActivityPlanModeEnum.FindVenueMode
            Case "CommitActivity"
                If Not IsParentOnScheduleView Then Return False
                ' In CreateMode, commit needs a non-empty description. If CreateMode has no new
                ' plan, control drops to the ElseIf, which returns False because CreateMode is
                ' neither edit mode.
                If ActivityPlanMode = ActivityPlanModeEnum.CreateMode AndAlso NewActivityPlanViewModel IsNot Nothing Then
                    If NewActivityPlanViewModel.ActivityPlanDsc = "" Then Return False
                    Return True
                ElseIf ActivityPlanMode <> ActivityPlanModeEnum.EditMode AndAlso ActivityPlanMode <> ActivityPlanModeEnum.EditRecurrenceMode Then
                    Return False
                Else
                    Return True
                End If
            Case "DeleteActivity"
                Return IsParentOnScheduleView AndAlso (CurrentListViewModel IsNot Nothing) AndAlso (ActivityPlanMode = ActivityPlanModeEnum.ViewMode) AndAlso (CurrentListViewModel IsNot Nothing AndAlso ActivityPlanSelectedTab = 0)
            Case "ViewApplications"
                ' Both application views are offered only for a contact root with at least one
                ' item in the filtered list.
                Return IsParentOnScheduleView AndAlso (ActivityPlanSelectedTab = 0) AndAlso (ActivityPlanMode = ActivityPlanModeEnum.ViewMode) AndAlso (TypeOf RootViewModel Is ContactViewModel) AndAlso Me.VmFilteredList.Count > 0
            Case "ViewApplicationsGrid"
                Return IsParentOnScheduleView AndAlso (ActivityPlanSelectedTab = 0) AndAlso (ActivityPlanMode = ActivityPlanModeEnum.ViewMode) AndAlso (TypeOf RootViewModel Is ContactViewModel) AndAlso Me.VmFilteredList.Count > 0
            Case "EditDiaryAppointments"
                ' Edit and View Diary Appointments are mutually exclusive, switched by
                ' AllowAppointmentEdit, so exactly one of them shows on the diary view.
                Return IsParentOnDiaryView AndAlso Not AllowAppointmentEdit
            Case "ViewDiaryAppointments"
                Return IsParentOnDiaryView AndAlso AllowAppointmentEdit
            Case "ShowDiaryOptions"
                ' Options is hidden while the options are already showing.
                Return IsParentOnDiaryView AndAlso Not ShowOptions
            Case "VirtualLesson"
                Return IsParentOnDiaryView AndAlso SelectedActivity IsNot Nothing
            Case "Diarise"  'Diarise from this session onwards
                ' Diarise and DeleteMakeup share their conditions and split on the selected diary
                ' entry's MakeUp flag: regular entries can be diarised forward, makeup entries can
                ' be removed.
                Return IsParentOnScheduleView AndAlso ActivityPlanSelectedTab = 1 AndAlso ActivityPlanMode = ActivityPlanModeEnum.ViewMode AndAlso DiaryViewModelCollection IsNot Nothing AndAlso DiaryViewModelCollection.CurrentVenueListViewModel IsNot Nothing AndAlso DiaryViewModelCollection.CurrentVenueListViewModel.MakeUp = False
            Case "DeleteMakeup"
                Return IsParentOnScheduleView AndAlso ActivityPlanSelectedTab = 1 AndAlso ActivityPlanMode = ActivityPlanModeEnum.ViewMode AndAlso DiaryViewModelCollection IsNot Nothing AndAlso DiaryViewModelCollection.CurrentVenueListViewModel IsNot Nothing AndAlso DiaryViewModelCollection.CurrentVenueListViewModel.MakeUp = True
            Case "ReCalculate"
                If Not IsParentOnScheduleView Then Return False
                ' Recalculation applies only to standard or hourly tuition plans, and only when a
                ' year is selected in the plan's year collection.
                If CurrentListViewModel IsNot Nothing AndAlso (CurrentListViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.StandardTuition OrElse CurrentListViewModel.ServiceType_ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.HourlyTuition) Then
                    If CurrentListViewModel.ActivityPlanYearViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso ActivityPlanMode = ActivityPlanModeEnum.ViewMode AndAlso ActivityPlanSelectedTab = 0 Then Return True
                End If
                Return False
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Delegates to the selected plan's pupil activity collection. It returns Nothing, not False,
    ''' when there is no selected plan or no such collection, so callers can tell "no answer" from
    ''' "hidden".
    ''' </summary>
    Public Function ShowTuitionApplicantToolBarTool(ToolBarItemKey As String) As Boolean?
        If CurrentListViewModel Is Nothing OrElse CurrentListViewModel.PupilActivityViewModelCollection Is Nothing Then Return Nothing
        Return CurrentListViewModel.PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)
    End Function

    ''' <summary>
    ''' The same hint is returned for every control name.
    ''' </summary>
    Public Overridable Function GetHelpText(ControlName As String) As String Implements IHelpPopup.GetHelpText
        Return "Enter the first few characters of the name"
    End Function

    Public Property HelpPopupEnabled As Boolean Implements IHelpPopup.HelpPopupEnabled
        Get
            Return m_HelpPopupEnabled
        End Get
        Set(ByVal value As Boolean)
            ' The timer is started or stopped only when ChangePropertyValue returns True, so
            ' setting the current value again does not create a second timer or dispose the
            ' running one.
            If ChangePropertyValue(m_HelpPopupEnabled, value) Then
                If value = True Then
                    ' DoHelpPopup first runs after 10 seconds and then every 10 seconds on a
                    ' thread-pool thread, not on the UI thread.
                    If HelpTimer Is Nothing Then HelpTimer = New Threading.Timer(AddressOf DoHelpPopup, Nothing, 10000, 10000)
                Else
                    If HelpTimer IsNot Nothing Then
                        ' Setting both times to Infinite stops further callbacks before the timer
                        ' is disposed and cleared, so the next enable creates a fresh timer.
                        HelpTimer.Change(System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)
                        HelpTimer.Dispose()
                        HelpTimer = Nothing
                    End If
                End If
                RaisePropertyChanged("HelpPopupEnabled")
            End If
        End Set
    End Property

    Public Property ShowHelpPopup As Boolean
        Get
            Return m_ShowHelpPopup
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_ShowHelpPopup, value) Then RaisePropertyChanged("ShowHelpPopup")
        End Set
    End Property

    ''' <summary>
    ''' Base initialisation runs first; grid display is then chosen if either the schedule or the
    ''' waiting-pupil grid preference is set for the current user.
    ''' </summary>
    Public Overloads Overrides Sub InitialiseViewModel()
        MyBase.InitialiseViewModel()
        If XperiosViewModel.CurrentUserModel.ShowScheduleAsGrid OrElse XperiosViewModel.CurrentUserModel.ShowWaitingPupilsAsGrid Then
            Me.ActivityPlanDisplayType = ActivityPlanDisplayTypeEnum.ActivityPlanGrid
        End If
    End Sub

    ''' <summary>
    ''' Filters are applied in a fixed order, and some stages return early, so later stages do not
    ''' always run; see the year and GUID branches.
    ''' </summary>
    Public Overloads Overrides Function GetFilteredList() As System.Collections.Generic.IEnumerable(Of ActivityPlanViewModel)

        ' Year 0 returns the whole unfiltered list, skipping the text, teacher, tuition and split
        ' filters below.
        If AcademicYearNo = 0 Then Return VmList

        Dim AcademicYearDate = New Date(AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)

        Dim ActivityList = From f In VmList
                               Where f.Academic_Year_No = AcademicYearNo

        ' A 36-character filter that parses as a GUID selects the plan by its key across all of
        ' VmList, ignoring the academic year, and returns at once. If parsing fails, the text is
        ' used as an ordinary search string.
        If ListFilter.Length = 36 Then
            Dim Activity As Guid
            If Guid.TryParse(ListFilter, Activity) Then
                ActivityList = From f In VmList
                                      Where f.ActivityPlan = Activity

                Return From f In ActivityList Select f
            End If
        End If

        ' For a teacher owner, only plans whose key appears in TeacherInvolementYears are kept;
        ' with no involvement list this stage is skipped.
        If ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Teacher AndAlso TeacherInvolementYears IsNot Nothing Then
            'Find all the Activities this contact is involved in
            ActivityList = From f In ActivityList
                          Where (TeacherInvolementYears.Exists(Function(z) f.ActivityPlan = z.Key))
        End If
        Dim ActivitiesQueryPublic As IOrderedEnumerable(Of ActivityPlanViewModel)
        Dim ActivitiesQueryPrivate As IOrderedEnumerable(Of ActivityPlanViewModel)
        ' With no search text, the year-filtered plans are simply sorted by plan description.
        If ListFilter = "" Then
            ActivitiesQueryPublic = From a As ActivityPlanViewModel In ActivityList
                                    Order By a.ActivityPlanDsc
            ActivitiesQueryPrivate = Nothing
            ActivityList = ActivitiesQueryPublic
        Else
            ' Take runs before Order By, so the items kept are the first matches in source order,
            ' not the first alphabetically. For example, with a limit of 2 and matches C, A, B in
            ' that order, C and A are kept and shown as A, C. A Nothing description yields no
            ' match.
            ActivitiesQueryPublic = From a As ActivityPlanViewModel In
                                    (From f In ActivityList
                                        Where f.ActivityPlanDsc?.IndexOf(ListFilter, StringComparison.OrdinalIgnoreCase) >= 0).Take(XperiosViewModel.LookupTakeNo)
                                    Order By a.ActivityPlanDsc
            ' A second search matches on the activity description with its own limit, so the
            ' combined result can exceed LookupTakeNo.
            ActivitiesQueryPrivate = From a As ActivityPlanViewModel In
                                    (From f In ActivityList
                                        Where f.Activity_ActivityDsc?.IndexOf(ListFilter, StringComparison.OrdinalIgnoreCase) >= 0).Take(XperiosViewModel.LookupTakeNo)
                                    Order By a.Activity_ActivityDsc
            ' Union puts plan-description matches first and appends activity-description matches
            ' not already present, so a plan matching both appears once.
            ActivityList = ActivitiesQueryPublic.Union(ActivitiesQueryPrivate)
        End If

        ' When any tuition categories are chosen, only tuition-type plans in one of those
        ' categories survive; an empty filter keeps everything.
        If Me.ServiceTypeTuitionFilter.Any Then
            ActivityList = From f In ActivityList
                       Where ServiceTypeModel.IsTuitionServiceType(CType(f.ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) AndAlso Me.ServiceTypeTuitionFilter.Contains(CType(f.ServiceType_ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum))
        End If

        ' Non-tuition plans are dropped only when a configuration exists and it splits tuition
        ' from activity plans; a Nothing flag counts as tuition.
        Return From f In ActivityList
               Where Not (f.ActivityPlanType_NonTuitionActivity.GetValueOrDefault(False) AndAlso (XperiosViewModel.CurrentConfiguration IsNot Nothing AndAlso XperiosViewModel.CurrentConfiguration.SplitTuitionAndActivityPlans))
    End Function

    ''' <summary>
    ''' Only the ServiceType lookup is narrowed here, chosen by schedule owner type; every other
    ''' lookup name falls through to the base implementation.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As System.Collections.Generic.List(Of T)) As System.Collections.Generic.List(Of T)
        Select Case LKName
            Case "ServiceType"
                If ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Undefined Then
                    ' An undefined owner sees selectable service types; a contact owner sees
                    ' teacher service types.
                    Return LKList.Where(Function(a As ILKServiceTypeViewModel) a.IsSelectableServiceType).ToList
                ElseIf ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Contact Then
                    Return LKList.Where(Function(a As ILKServiceTypeViewModel) a.IsTeacherServiceType).ToList
                ElseIf ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Room Then
                    ' Rooms and other owners see only unarchived types of a single category,
                    ' OtherNonTuition and Venue respectively; any remaining owner type sees
                    ' calendar service types.
                    Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.OtherNonTuition).ToList
                ElseIf ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Other Then
                    Return LKList.Where(Function(x As ILKServiceTypeViewModel) x.Archive = False AndAlso x.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Venue).ToList
                Else
                    Return LKList.Where(Function(a As ILKServiceTypeViewModel) a.IsCalendarServiceType).ToList
                End If
        End Select
        Return MyBase.FilterLookup(LKName, LKList)
    End Function

    ''' <summary>
    ''' Drop permission is decided entirely by the base class.
    ''' </summary>
    Public Overrides Function DropCanExecute(DropDetail As DropDetail) As Boolean
        Return MyBase.DropCanExecute(DropDetail)
    End Function


End Class
