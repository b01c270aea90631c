' Supplies a group's screen labels and hosts the activity child collections that the group exposes
' through its two activity interfaces. InitialiseViewModel creates those children before the base
' initialisation runs. ViewModeChanged, PropertyModified and the visibility checks then keep the
' children and the bound visibility flags in step with the group's own fields. Toolbar handling
' works in two steps. First, the toolbars of the base class, the pupil-activity collection, the
' contact ledger and the activity plan are merged. Then ShowToolBarTool takes the base answer,
' applies tab-specific and plan-mode overrides, and passes any still-undecided tool to the child
' collections.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDKCore

Partial Public Class GroupViewModel
    Implements IPupilActivityParentViewModel, IActivityServiceViewModel

    ''' <summary>
    ''' Each label passes a lookup key and the English fallback text to the language lookup. The key
    ''' is not always the property name, so check the key before renaming an entry.
    ''' </summary>
    Public ReadOnly Property Billing_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Billing_Header", "Billing")
        End Get
    End Property

#Region " Labels "
    Public ReadOnly Property TabDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail")
        End Get
    End Property

    Public ReadOnly Property TabMembers_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabMembers_Label", "Members")
        End Get
    End Property

    ''' <summary>
    ''' Uses the shared "Instructions" key rather than a TabInstructions_Label key, so this tab
    ''' label shows whatever text is stored under that key.
    ''' </summary>
    Public ReadOnly Property TabInstructions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
        End Get
    End Property

    Public ReadOnly Property TabCatalogue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabCatalogue_Label", "Catalogue")
        End Get
    End Property

    ''' <summary>
    ''' The key is "Subjects_Header", so this tab shares its text with any other use of that header
    ''' key.
    ''' </summary>
    Public ReadOnly Property TabSubjects_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Subjects_Header", "Subjects")
        End Get
    End Property

    Public ReadOnly Property TabEvidence_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Evidence_Label", "Evidence")
        End Get
    End Property

#End Region

#Region " Group Subject Property "
    ''' <summary>
    ''' These labels call the unqualified GetLanguageString rather than the qualified lookup used
    ''' above.
    ''' </summary>
    Public ReadOnly Property DragSubject_Label As String
        Get
            Return GetLanguageString("DragSubject_Label", "Drag Subject from the Available List")
        End Get
    End Property

    Public ReadOnly Property DragSubject_ToolTip As String
        Get
            Return GetLanguageString("DragSubject_ToolTip", "Drag Subject Items off or onto this list")
        End Get
    End Property

    ''' <summary>
    ''' The property name and its lookup key differ ("GroupSubjects_ColLabel"). Bindings use the
    ''' property name and the lookup uses the key, so renaming one does not rename the other.
    ''' </summary>
    Public ReadOnly Property AuditionSubjects_ColLabel As String
        Get
            Return GetLanguageString("GroupSubjects_ColLabel", "Group Subject(s)")
        End Get
    End Property

    Public ReadOnly Property AvailableSubject_ColLabel As String
        Get
            Return GetLanguageString("AvailableSubject_ColLabel", "Avaliable Subject")
        End Get
    End Property

    Public ReadOnly Property DragSubjectItem_ToolTip As String
        Get
            Return GetLanguageString("DragSubjectItem_ToolTip", "Drag any Items from here over to the list of selected Subjects for this Group")
        End Get
    End Property

#End Region

#Region " Tab Labels "
    Public ReadOnly Property TabActivity_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabActivity_Label", "Activity")
        End Get
    End Property
#End Region


#Region " Pupil Activity Properties "

    ''' <summary>
    ''' Each collection setter raises its own name only when ChangePropertyValue returns True.
    ''' ChangePropertyValue is handed an empty name, so the property name is raised here separately.
    ''' </summary>
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            If ChangePropertyValue(Of ContactLedgerViewModelCollection)(m_ContactLedgerViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactLedgerViewModelCollection")
            End If
        End Set
    End Property

    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)

            If ChangePropertyValue(Of DiaryViewModelCollection)(m_DiaryViewModelCollection, value, "") Then
                RaisePropertyChanged("DiaryViewModelCollection")
            End If
        End Set
    End Property

    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If ChangePropertyValue(Of ContactActivityViewModelCollection)(m_ContactActivityViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactActivityViewModelCollection")
            End If
        End Set
    End Property


    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If ChangePropertyValue(Of ActivityPlanViewModelCollection)(m_ActivityPlanViewModelCollection, value, "") Then
                RaisePropertyChanged("ActivityPlanViewModelCollection")
            End If
        End Set
    End Property

    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If ChangePropertyValue(Of ResourceAssignmentViewModelCollection)(m_ResourceAssignmentViewModelCollection, value, "") Then
                RaisePropertyChanged("ResourceAssignmentViewModelCollection")
            End If
        End Set
    End Property


    ''' <summary>
    ''' True only when the main tab is Activity and the activity sub-tab is Schedule. With Activity
    ''' plus Diary, this is False and IsChildOnDiaryView is True. Both values are computed on each
    ''' read and raise no change notification of their own.
    ''' </summary>
    Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
        Get
            Return Me.SelectedTabIndex = TabIndexEnum.Activity AndAlso Me.ActivitySelectedTabIndex = ActivityTabIndexEnum.Schedule
        End Get
    End Property

    Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
        Get
            Return Me.SelectedTabIndex = TabIndexEnum.Activity AndAlso Me.ActivitySelectedTabIndex = ActivityTabIndexEnum.Diary
        End Get
    End Property

    ''' <summary>
    ''' Only CurrentListViewModel is null-checked. PupilActivityViewModelCollection itself must
    ''' already exist, which InitialiseViewModel ensures.
    ''' </summary>
    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            Return Not Me.PupilActivityViewModelCollection.CurrentListViewModel Is Nothing AndAlso Me.PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab
        End Get
    End Property

    ''' <summary>
    ''' A group never reports a payment-schedule view.
    ''' </summary>
    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Maps the group's own LeaveReasonLK and ServiceTypeLK onto the parent-interface names. Both
    ''' are returned as they are, with no filtering.
    ''' </summary>
    Public ReadOnly Property ActivityLeaveReasonLK As List(Of LKLeaveReasonViewModel) Implements IPupilActivityParentViewModel.ActivityLeaveReasonLK
        Get
            Return Me.LeaveReasonLK
        End Get
    End Property

    Public ReadOnly Property ActivityServiceTypeLK As List(Of LKServiceTypeViewModel) Implements IPupilActivityParentViewModel.ActivityServiceTypeLK
        Get
            Return Me.ServiceTypeLK
        End Get
    End Property

    ''' <summary>
    ''' The children are built before MyBase.InitialiseViewModel, so the base initialisation and
    ''' later calls such as ViewModeChanged find them non-null. The activity plan's owner name and
    ''' ID are copied from DisplayName and GroupID at this moment; they are plain assignments and do
    ''' not follow later changes. The pupil collection starts with finance and debtor shown;
    ''' PropertyModified toggles these when the rate checkbox changes.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, True) With {.ShowActivityDscInGrid = False, .ShowActivityTypeInGrid = False, .ShowFinanceInGrid = True, .ShowPupilDetailsInGrid = True, .ShowPupil = True, .ShowDebtor = True, .AllowAddPupil = True, .ShowAcademicYearFilter = True}
        Me.ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
        Me.ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
        Me.DiaryViewModelCollection = New DiaryViewModelCollection(Me, Me, False) With {.RefreshToolBarOnSelectionChanged = False}
        Me.ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection(Me, Me, False) With {.ScheduleOwnerName = Me.DisplayName, .ScheduleOwnerID = Me.GroupID, .ScheduleOwnerType = XperiosEnums.ScheduleOwnerTypeEnum.Group}
        Me.MembersSelectedTabIndex = 0
        MyBase.InitialiseViewModel()
        ' Set after the base call, so it relies on GroupSubjectViewModelCollection being available
        ' once base initialisation has finished.
        GroupSubjectViewModelCollection.DebounceItemSelection = False
    End Sub

    ''' <summary>
    ''' In edit mode with a non-empty GroupDsc, the image description becomes "GroupDsc. FullDsc".
    ''' For example, "Choir" and "Senior choir" give "Choir. Senior choir", and an empty FullDsc
    ''' gives "Choir. ". VB's &lt;&gt; treats Nothing as "", so a null GroupDsc is skipped.
    ''' PropertyModified repeats this rule, so change both together.
    ''' </summary>
    Public Overrides Sub AfterViewModeChanged()
        If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            If Me.GroupDsc <> "" Then
                Me.SetImageDescription(Me.GroupDsc & ". " & Me.FullDsc)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only CentreID gets a custom label. For any other name the method returns False and leaves
    ''' FormattedValue untouched.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Dim Found As Boolean = False
        Select Case PropertyName
            Case "CentreID"
                FormattedValue = GetLanguageString("Centre", "Centre")
                Found = True
            Case Else
                Found = False
        End Select
        Return Found
    End Function

    ''' <summary>
    ''' Pushes the new mode down to the pupil and plan collections; the null checks make this
    ''' harmless before they exist. Dragging is allowed only in edit mode. The base handler runs
    ''' last, after the children have been updated.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If Me.PupilActivityViewModelCollection IsNot Nothing Then
            Me.PupilActivityViewModelCollection.ViewMode = Me.ViewMode
        End If
        If Me.ActivityPlanViewModelCollection IsNot Nothing Then
            Me.ActivityPlanViewModelCollection.ViewMode = Me.ViewMode
        End If
        Me.AllowDrag = Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
        MyBase.ViewModeChanged()
    End Sub

    ''' <summary>
    ''' The parameter is cast to String, so a non-string argument throws, while Nothing matches no
    ''' case and gets True. Statistics and Members are hidden while editing. Waiting and Alumni
    ''' appear only when their lists hold at least one entry. Evidence is hidden when
    ''' EvidenceRequired is unset or zero.
    ''' </summary>
    Public Overrides Function GetTabVisible(param As Object) As Boolean
        Dim ParamName As String = CType(param, String)
        Select Case ParamName
            Case "Catalogue"
                Return True
            Case "Statistics",
                 "Members"
                Return Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            Case "Detail"
                Return True
            Case "Waiting"
                Return Me.PupilActivityViewModelCollection IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.WaitingList.Count > 0
            Case "Alumni"
                Return Me.PupilActivityViewModelCollection IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.AlumniList.Count > 0
            Case "Evidence"
                Return Me.EvidenceRequired.HasValue AndAlso Me.EvidenceRequired.Value <> 0
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' The base records the modification first, and then this method reacts to the specific
    ''' property.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        Select Case PropertyName
            Case "GroupDsc", "FullDsc"
                If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                    If GroupDsc <> "" Then
                        Me.SetImageDescription(Me.GroupDsc & ". " & Me.FullDsc)
                    End If
                End If
            Case "ActivitySection_IsChecked"
                Me.RaisePropertyChanged("TabVisible")
                Me.RaisePropertyChanged("ActivityLevel_Visible")
                Me.RaisePropertyChanged("AgeFrom_Visible")
                Me.RaisePropertyChanged("AgeTo_Visible")
            Case "ActivityRate_IsChecked"
                Me.RaisePropertyChanged("InstallmentOption_Visible")
                Me.RaisePropertyChanged("LedgerCode_Visible")
                Me.RaisePropertyChanged("GAEnabled_Visible")
                Me.RaisePropertyChanged("VATCode_Visible")
                ' A group with an activity rate hides the debtor and finance columns on the pupil
                ' collection; without a rate, they are shown again.
                If Me.ActivityRate.HasValue Then
                    Me.PupilActivityViewModelCollection.ShowDebtor = False
                    Me.PupilActivityViewModelCollection.ShowFinance = False
                Else
                    Me.PupilActivityViewModelCollection.ShowDebtor = True
                    Me.PupilActivityViewModelCollection.ShowFinance = True
                End If
            Case "EvidenceRequired"
                Me.RaisePropertyChanged("TabVisible")
                Me.RaisePropertyChanged("EvidenceDsc_Visible")
            ' These tab flags belong to the pupil collection, so the notification is raised on it
            ' rather than on the group.
            Case "RequestExperience"
                Me.PupilActivityViewModelCollection.RaisePropertyChanged("TabExperience_Visible")
            Case "RequestReason"
                Me.PupilActivityViewModelCollection.RaisePropertyChanged("TabReason_Visible")
            Case "UsePart"
                Me.RaisePropertyChanged("UsePartLevel_Visible")
            ' Picking a service type overwrites LedgerCode with the service type's ledger code,
            ' replacing any value entered before.
            Case "ServiceType"
                Me.LedgerCode = Me.ServiceType_LedgerCode
            Case "Capacity"
                Me.RaisePropertyChanged("OverCapacityOption_Visible")
        End Select

    End Sub

    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case "ServiceType"
                ' Archived entries are always dropped. Each entry is cast to
                ' the lookup's interface; an entry that does not implement it throws
                ' InvalidCastException.
                Return LKList.Where(Function(x) x.Archive = False AndAlso CType(x, ILKServiceTypeViewModel).ServiceTypeCategory = ServiceTypeCategoryEnum.Group).ToList
            Case "ActivityRate"
                ' Only non-archived rates of type "G" are kept. Each case returns a new list,
                ' leaving LKList unchanged; lookups not named here go to the base filter.
                Return LKList.Where(Function(x) x.Archive = False AndAlso CType(x, ILKActivityRateViewModel).ActivityRateType = "G").ToList
            Case "TortenixForm"
                Return LKList.Where(Function(x) x.Archive = False AndAlso CType(x, ILKTortenixFormViewModel).TortenixFormType = TortenixFormTypeEnum.GroupApplication).ToList
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select

    End Function

    ''' <summary>
    ''' Runs after the base preparation on every fetch of the record.
    ''' </summary>
    Public Overrides Sub BeforeGetItem()
        MyBase.BeforeGetItem()

        Me.IncludeDependantsMask = 1

        ' Starts each fetch with a fresh empty list, so entries gathered for an earlier fetch are
        ' discarded.
        Me.ActivityPlanViewModelCollection.ActivityPlansLoaded = New List(Of Guid)

    End Sub


    ''' <summary>
    ''' VATCode needs both the configuration's UseVAT and a checked activity rate. ServiceType and
    ''' CentreID are hidden when their list is missing or holds exactly one option. One centre gives
    ''' Hidden and two give Readonly; an empty list (Count 0) also gives Readonly.
    ''' OverCapacityOption shows only for a Capacity above zero, so 0 hides it.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "ActivityLevel", "AgeFrom", "AgeTo"
                Return If(Me.ActivitySection_IsChecked, TortenixCoreEnums.CheckVisibilityEnum.Editable, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
            Case "VATCode"
                If XperiosViewModel.CurrentConfiguration.UseVAT AndAlso Me.ActivityRate_IsChecked Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Readonly
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hidden
                End If
            Case "InstallmentOption", "LedgerCode", "GAEnabled"
                Return If(Me.ActivityRate_IsChecked, TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
            Case "ServiceType"
                Return If(Me.AvailableServiceTypeLK Is Nothing OrElse Me.AvailableServiceTypeLK.Count = 1, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Readonly)
            Case "CentreID"
                Return If(Me.AvailableCentreLK Is Nothing OrElse Me.AvailableCentreLK.Count = 1, TortenixCoreEnums.CheckVisibilityEnum.Hidden, TortenixCoreEnums.CheckVisibilityEnum.Readonly)
            Case "EvidenceDsc"
                Return If(Me.EvidenceRequired, TortenixCoreEnums.CheckVisibilityEnum.Editable, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
            Case "Genre"
                Return If(XperiosViewModel.CurrentConfiguration.UseGenre, TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
            Case "Department"
                Return If(XperiosViewModel.CurrentConfiguration.UseDepartment, TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
            Case "UsePartLevel"
                Return If(Me.UsePart, TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
            Case "OverCapacityOption"
                Return If(Me.Capacity > 0, TortenixCoreEnums.CheckVisibilityEnum.Readonly, TortenixCoreEnums.CheckVisibilityEnum.Hidden)
            Case Else
                Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
        End Select
    End Function

    ''' <summary>
    ''' Answers only for LKServiceTypeViewModel and returns Nothing for any other type or when
    ''' ServiceTypeLK is null, so callers must allow for Nothing. Unlike FilterLookup, it keeps
    ''' archived entries and filters only by the Group category.
    ''' </summary>
    Public Overrides Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As System.Collections.Generic.IEnumerable(Of ListType)
        If GetType(ListType) Is GetType(LKServiceTypeViewModel) AndAlso Me.ServiceTypeLK IsNot Nothing Then
            Return Me.ServiceTypeLK.Where(Function(x) x.ServiceTypeCategory = ServiceTypeCategoryEnum.Group).ToList
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Once lookups load, AvailableServiceTypeLK and AvailableCentreLK can change, and
    ''' UserCodeCheckVisibility decides these two fields from their counts. The notifications are
    ''' raised before the base call's task is returned.
    ''' </summary>
    Public Overrides Function LoadLookupsCompletedAsync() As Task(Of Boolean)
        Me.RaisePropertyChanged("ServiceType_Visible")
        Me.RaisePropertyChanged("CentreID_Visible")
        Return MyBase.LoadLookupsCompletedAsync()
    End Function


    ''' <summary>
    ''' The base call's return value is ignored; the method relies on the base to fill
    ''' Me.ToolBarItems, which the child toolbars are then merged into. The pupil-activity tools are
    ''' requested for the Group service-type category.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()

        XperiosViewModel.MergeToolbars(Me.ToolBarItems, Me.PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.Group, True))

        XperiosViewModel.MergeToolbars(Me.ToolBarItems, Me.ContactLedgerViewModelCollection.DefineMenuToolBar)

        XperiosViewModel.MergeToolbars(Me.ToolBarItems, Me.ActivityPlanViewModelCollection.DefineMenuToolBar)
        Return Me.ToolBarItems
    End Function

    ''' <summary>
    ''' The base answer is taken first. Navigation and save tools are hidden whenever the activity
    ''' plan is in any mode other than ViewMode or None. The early Return False lines skip the child
    ''' delegation entirely. For example, AddRecord on the Members tab is False however the children
    ''' would answer.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim ToolVisible As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        Select Case ToolBarItemKey
            Case "Popout", "BackScreen", "ExitWindow", "UndoRecord", "SaveAndCloseRecord", "SaveRecord", "ViewRecord"
                If Me.ActivityPlanViewModelCollection.ActivityPlanMode <> ActivityPlanViewModelCollection.ActivityPlanModeEnum.ViewMode AndAlso Me.ActivityPlanViewModelCollection.ActivityPlanMode <> ActivityPlanViewModelCollection.ActivityPlanModeEnum.None Then
                    ToolVisible = False
                End If
            Case "ExtractData", "RunQuery"
                If Not Me.SelectedTabIndex = TabIndexEnum.Detail AndAlso Not Me.SelectedTabIndex = TabIndexEnum.Catalogue Then Return False
            Case "EditRecord"
                If Me.SelectedTabIndex = TabIndexEnum.Catalogue OrElse Me.SelectedTabIndex = TabIndexEnum.Activity Then Return False
            Case "AddRecord"
                If Not Me.SelectedTabIndex = TabIndexEnum.Detail Then Return False
        End Select
        ' Delegation happens only in view mode and only while no answer has been reached. On
        ' Catalogue, the pupil collection is asked first and the contact ledger only if that is
        ' still Nothing. Detail and Members add nothing, so an undecided tool returns Nothing
        ' there.
        If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode AndAlso Not ToolVisible.HasValue Then
            Select Case Me.SelectedTabIndex
                Case TabIndexEnum.Detail
                Case TabIndexEnum.Catalogue
                    ToolVisible = Me.PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)
                    If Not ToolVisible.HasValue Then
                        ToolVisible = Me.ContactLedgerViewModelCollection.ShowToolBarTool(ToolBarItemKey)
                    End If
                Case TabIndexEnum.Members
            End Select
        End If
        Return ToolVisible
    End Function

    ''' <summary>
    ''' The filter-on and filter-off tools share the Catalogue and collection conditions but need
    ''' opposite FilterOn values, so at most one of them shows.
    ''' </summary>
    Public Overrides Function ShowFilterOnTool() As Boolean
        Return Not Me.FilterOn AndAlso Me.SelectedTabIndex = TabIndexEnum.Catalogue AndAlso Me.PupilActivityViewModelCollection IsNot Nothing
    End Function

    Public Overrides Function ShowFilterOffTool() As Boolean
        Return Me.FilterOn AndAlso Me.SelectedTabIndex = TabIndexEnum.Catalogue AndAlso Me.PupilActivityViewModelCollection IsNot Nothing
    End Function

    Public Overrides Function ShowSelectCheckBoxTool() As Boolean
        Return Me.SelectedTabIndex = TabIndexEnum.Catalogue AndAlso Me.PupilActivityViewModelCollection IsNot Nothing
    End Function

    Public Overrides Sub SetFilter(Value As Boolean)
        Me.FilterOn = Value
    End Sub

    ''' <summary>
    ''' For the current members sub-tab, selects the first entry only when nothing is selected, so
    ''' an existing selection is kept. The current tab draws from VmFilteredList, the alumni and
    ''' waiting tabs from their full lists. An empty list leaves the selection Nothing. The toolbar
    ''' is refreshed in every case, including the empty Case Else.
    ''' </summary>
    Private Sub DefineSelectedMember()
        Select Case Me.MembersSelectedTabIndex
            Case MembersTabIndexEnum.tabCurrent
                If Me.PupilActivityViewModelCollection.CurrentListSelectedItem Is Nothing Then
                    Me.PupilActivityViewModelCollection.CurrentListSelectedItem = Me.PupilActivityViewModelCollection.VmFilteredList.FirstOrDefault
                End If
            Case MembersTabIndexEnum.tabAlumni
                If Me.PupilActivityViewModelCollection.AlumniGroupMemberListSelectedItem Is Nothing Then
                    Me.PupilActivityViewModelCollection.AlumniGroupMemberListSelectedItem = Me.PupilActivityViewModelCollection.AlumniList.FirstOrDefault
                End If
            Case MembersTabIndexEnum.tabWaiting
                If Me.PupilActivityViewModelCollection.WaitingGroupMemberListSelectedItem Is Nothing Then
                    Me.PupilActivityViewModelCollection.WaitingGroupMemberListSelectedItem = Me.PupilActivityViewModelCollection.WaitingList.FirstOrDefault
                End If
            Case Else

        End Select
        ToolbarCoordinator.RefreshToolbarOnce()
    End Sub

#End Region

End Class
