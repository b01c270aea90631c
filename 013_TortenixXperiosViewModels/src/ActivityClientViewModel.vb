' Holds the shared state of a collection of pupil activity view models: lookup lists, filter and
' sort settings, the view mode, selection helpers, parent-type checks and tab visibility flags.
' Each lookup property either keeps its own backing field or, when the collection is a dependency
' view model, asks the parent view model for the value by property name through GetValue. Setters
' pass the backing field to ChangePropertyValue and raise PropertyChanged only when it reports a
' change, often also raising dependent property names. The view mode setter runs inside a toolbar
' coordinator scope. In that scope it changes the current item's edit flag or the grid visibility,
' raises the tab visibility names, calls PupilActivityViewModeChanged and then requests a toolbar
' refresh.
Imports System.Xml.Serialization
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ExtenionMethods
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.Base

Partial Public Class PupilActivityViewModelCollection
    Inherits ListBaseViewModelCollection(Of IPupilActivityViewModel)
    Implements IPupilActivityViewModelCollection
    Implements IActivityClientViewModel
    Implements IExcelViewModel

#Region "Common"

    ''' <summary>
    ''' In dependency mode the getter skips m_AuditionLK and returns the parent's "AuditionLK"
    ''' value. A list assigned to a dependency instance is stored, but this getter does not return
    ''' it. The other lookup pairs below follow the same pattern.
    ''' </summary>
    Public Property AuditionLK As List(Of LKAuditionViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return m_AuditionLK
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKAuditionViewModel))("AuditionLK")
            End If
        End Get
        Set(ByVal value As List(Of LKAuditionViewModel))
            m_AuditionLK = value
        End Set
    End Property
    ''' <summary>
    ''' Recomputed on every read by passing AuditionLK to FilterLookup with the "Learning Duration"
    ''' key. In dependency mode the parent's "AvailableAuditionLK" is returned as is and no
    ''' filtering happens here.
    ''' </summary>
    Public ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return FilterLookup(Of LKAuditionViewModel)("Learning Duration", AuditionLK)
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKAuditionViewModel))("AvailableAuditionLK")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same parent-or-field rule as AuditionLK. The string passed to GetValue must match the
    ''' parent's property name exactly.
    ''' </summary>
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return m_TeacherLK
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
            End If
        End Get
        Set(ByVal value As List(Of LKTeacherViewModel))
            m_TeacherLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtered from TeacherLK with the same "Learning Duration" key as the other activity lookups.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return FilterLookup(Of LKTeacherViewModel)("Learning Duration", TeacherLK)
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKTeacherViewModel))("AvailableTeacherLK")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Event lookup list: the backing field is used when standalone, and the parent's "EventLK" is
    ''' used in dependency mode.
    ''' </summary>
    Public Property EventLK As List(Of LKEventViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return m_EventLK
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKEventViewModel))("EventLK")
            End If
        End Get
        Set(ByVal value As List(Of LKEventViewModel))
            m_EventLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtered from EventLK on each read, so a change to EventLK shows up on the next read. No
    ''' change notification is raised for it here.
    ''' </summary>
    Public ReadOnly Property AvailableEventLK As List(Of LKEventViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return FilterLookup(Of LKEventViewModel)("Learning Duration", EventLK)
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKEventViewModel))("AvailableEventLK")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Centre lookup list, resolved the same way as the other lookups.
    ''' </summary>
    Public Property CentreLK As List(Of LKCentreViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return m_CentreLK
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKCentreViewModel))("CentreLK")
            End If
        End Get
        Set(ByVal value As List(Of LKCentreViewModel))
            m_CentreLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtered from CentreLK with the "Learning Duration" key, or taken from the parent's
    ''' "AvailableCentreLK" when this is a dependency view model.
    ''' </summary>
    Public ReadOnly Property AvailableCentreLK As List(Of LKCentreViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return FilterLookup(Of LKCentreViewModel)("Learning Duration", CentreLK)
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKCentreViewModel))("AvailableCentreLK")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Study lookup list. This is separate from LKStudyViewModelCollection below, which has its own
    ''' field and raises change notification.
    ''' </summary>
    Public Property StudyLK As List(Of LKStudyViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return m_StudyLK
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKStudyViewModel))("StudyLK")
            End If
        End Get
        Set(ByVal value As List(Of LKStudyViewModel))
            m_StudyLK = value
        End Set
    End Property
    ''' <summary>
    ''' Filtered from StudyLK on each read, using the same key as the other activity lookups.
    ''' </summary>
    Public ReadOnly Property AvailableStudyLK As List(Of LKStudyViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return FilterLookup(Of LKStudyViewModel)("Learning Duration", StudyLK)
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKStudyViewModel))("AvailableStudyLK")
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gender lookup list, resolved like the others.
    ''' </summary>
    Public Property GenderLK As List(Of LKGenderViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return m_GenderLK
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKGenderViewModel))("GenderLK")
            End If
        End Get
        Set(ByVal value As List(Of LKGenderViewModel))
            m_GenderLK = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the activity lookups above, gender entries are filtered with the "Gender" key.
    ''' </summary>
    Public ReadOnly Property AvailableGenderLK As List(Of LKGenderViewModel)
        Get
            If IsDependancyViewModel = False Then
                Return FilterLookup(Of LKGenderViewModel)("Gender", GenderLK)
            Else
                Return CType(ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKGenderViewModel))("AvailableGenderLK")
            End If
        End Get
    End Property

    Public Property FilterServiceTypeCategorySet As ServiceTypeModel.ServiceTypeCategorySetEnum
        Get
            Return m_FilterServiceTypeCategorySet
        End Get
        Set(ByVal value As ServiceTypeModel.ServiceTypeCategorySetEnum)
            ' ChangePropertyValue receives the backing field, and its result gates the
            ' notification. Assigning the value already held raises nothing.
            If ChangePropertyValue(Of ServiceTypeModel.ServiceTypeCategorySetEnum)(m_FilterServiceTypeCategorySet, value) Then
                RaisePropertyChanged("FilterServiceTypeCategorySet")
            End If
        End Set
    End Property

    Public Property ApplicationSortOrder As ApplicationSortOrderEnum
      Get
        Return m_ApplicationSortOrder
      End Get
      Set(ByVal value As ApplicationSortOrderEnum)
        If ChangePropertyValue(Of ApplicationSortOrderEnum)(m_ApplicationSortOrder, value) Then
          RaisePropertyChanged("ApplicationSortOrder")
          ' The waiting list is notified as well, so bindings re-read it in the new sort order.
          RaisePropertyChanged("VmTuitionWaitingList")
        End If
      End Set
    End Property

    ''' <summary>
    ''' Items that are not in an activity are excluded. This list is only produced while
    ''' ShowRegister is True.
    ''' </summary>
    Public ReadOnly Property VmTuitionActiveList As IEnumerable(Of IPupilActivityViewModel)
      Get

        If ShowRegister = True Then
          ' Each cast comes after its type flag through AndAlso, so an item is only cast to the
          ' type its flag reports. For example, an event delegate that is in an activity matches
          ' the third clause and is included.
          Return VmFilteredList.Where(Function(x As IPupilActivityViewModel) (x.IsTuitionServiceType AndAlso CType(x, TuitionApplicantViewModel).IsInActivity) OrElse (x.IsGroupMemberType AndAlso CType(x, GroupMemberViewModel).IsInActivity) OrElse (x.IsEventDelegateType AndAlso CType(x, EventDelegateViewModel).IsInActivity))
        Else
          ' The result is Nothing rather than an empty sequence when the register is hidden, so
          ' consumers must allow for null.
          Return Nothing
        End If

      End Get
    End Property

    ''' <summary>
    ''' Fixed text, not passed through XperiosLanguage the way SelectProvidedDate is.
    ''' </summary>
    Public ReadOnly Property AcademicYearFilter_Label As String
      Get
        Return "Academic Year"
      End Get
    End Property

    Public ReadOnly Property AcademicYearFilter_ToolTip As String
      Get
        Return "Select the Year Filter"
      End Get
    End Property

    ''' <summary>
    ''' Switching the checkbox also drives FilteredAcademicYear, so the filter value follows the
    ''' check state.
    ''' </summary>
    Public Property AcademicYearFilter_IsChecked As Boolean
      Get
        Return m_AcademicYear_IsChecked
      End Get
      Set
        If ChangePropertyValue(Of Boolean)(m_AcademicYear_IsChecked, Value) Then
          RaisePropertyChanged("AcademicYearFilter_IsChecked")
          ' The grid column visibility depends on the check state, so it is notified together with
          ' it.
          RaisePropertyChanged("ShowAcademicYearInGrid")

          If Value = True Then
            ' Picks the available academic year whose AcademicYearNo equals
            ' XperiosViewModel.CurrentAcademicYearNo. If the lookup is Nothing or no entry
            ' matches, FirstOrDefault leaves the filter as Nothing even though the box is checked.
            FilteredAcademicYear = If(Me.AvailableAcademicYearLK Is Nothing, Nothing, (From x In Me.AvailableAcademicYearLK Where x.AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo).FirstOrDefault)
          Else
            ' Unchecking clears the year filter.
            FilteredAcademicYear = Nothing
          End If


        End If
      End Set
    End Property


    ''' <summary>
    ''' Changing the mode updates the current item and the grid, and notifies the tabs and the
    ''' toolbar. Re-selecting Summary while the item is still in edit state is handled in the Else
    ''' branch.
    ''' </summary>
    Public Property PupilActivityViewMode As IPupilActivityViewModelCollection.PupilActivityViewModeEnum Implements IPupilActivityViewModelCollection.PupilActivityViewMode
        Get
            Return m_PupilActivityViewMode
        End Get
        Set(ByVal value As IPupilActivityViewModelCollection.PupilActivityViewModeEnum)
            If ChangePropertyValue(Of IPupilActivityViewModelCollection.PupilActivityViewModeEnum)(m_PupilActivityViewMode, value) Then
                ' Every notification and the refresh request run inside this scope. End Using
                ' closes the scope even if a step throws.
                Using ToolbarCoordinator.BeginScope()
                    ' For example, EditDetail sets the current item's EditActivity to True, and
                    ' Summary sets it back to False if there is a current item. Neither of these
                    ' two cases changes ShowActivityGrid.
                    Select Case value
                        Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail
                            CurrentListViewModel.EditActivity = True
                        Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
                            If CurrentListViewModel Is Nothing = False Then
                                CurrentListViewModel.EditActivity = False
                            End If

                        Case IPupilActivityViewModelCollection.PupilActivityViewModeEnum.InviteAudition
                            ' InviteAudition and every other mode not named above make the
                            ' activity grid visible.
                            ShowActivityGrid = True

                        Case Else
                            ShowActivityGrid = True
                    End Select


                    ' Raised after the state changes above, so bindings read the updated edit flag
                    ' and grid visibility.
                    RaisePropertyChanged("PupilActivityViewMode")
                    RaisePropertyChanged("ShowAddPupil")
                    RaisePropertyChanged("ShowEditDetail")
                    RaisePropertyChanged("TabDetail_Visible")

                    RaisePropertyChanged("TabFinance_Visible")
                    RaisePropertyChanged("TabInformation_Visible")

                    ' Called after the notifications and before the toolbar refresh, still inside
                    ' the coordinator scope.
                    PupilActivityViewModeChanged()

                    ToolbarCoordinator.RequestToolbarRefresh()
                End Using
            Else
                'Catch when in summary view but trying to go to edit by clicking grid row
                If value = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary _
                    AndAlso CurrentListViewModel Is Nothing = False AndAlso CurrentListViewModel.EditActivity = True Then

                    ' The mode did not change, so no notifications are raised. Only the current
                    ' item's edit flag is reset.
                    CurrentListViewModel.EditActivity = False
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Auto property with no change notification.
    ''' </summary>
    Public Property ParentVenueName As String

#Region "Action"

    ''' <summary>
    ''' Returns a deferred query, so IsSelected is checked when the result is enumerated, not when
    ''' this method is called.
    ''' </summary>
    Public Function SelectedList() As IEnumerable(Of IPupilActivityViewModel)

        If ParentViewModelIsGroup Then
            ' For a group parent, the members tab index chooses the source. Index 0 uses the
            ' parent group's own PupilActivityViewModelCollection, index 1 uses WaitingList and
            ' any other index uses AlumniList.
            If CType(ParentViewModel, GroupViewModel).MembersSelectedTabIndex = 0 Then
                Return CType(ParentViewModel, GroupViewModel).PupilActivityViewModelCollection.VmFilteredList.Where(Function(x As IPupilActivityViewModel) (x.IsSelected))
            ElseIf CType(ParentViewModel, GroupViewModel).MembersSelectedTabIndex = 1 Then
                Return WaitingList.Where(Function(x As IPupilActivityViewModel) (x.IsSelected))
            Else
                Return AlumniList.Where(Function(x As IPupilActivityViewModel) (x.IsSelected))
            End If

        Else
            ' For every other parent, the selection comes from this collection's filtered list.
            Return VmFilteredList.Where(Function(x As IPupilActivityViewModel) (x.IsSelected))
        End If

    End Function

#End Region

    ''' <summary>
    ''' Backing field plus notification, like the other simple flags here.
    ''' </summary>
    Public Property AllowAddPupil As Boolean
        Get
            Return m_AllowAddPupil
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_AllowAddPupil, value) Then
                RaisePropertyChanged("AllowAddPupil")
            End If
        End Set
    End Property

    Public Property AlwaysLoadDebtor As Boolean
        Get
            Return m_AlwaysLoadDebtor
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_AlwaysLoadDebtor, value) Then
                RaisePropertyChanged("AlwaysLoadDebtor")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Auto property: it raises no PropertyChanged, so bindings do not see updates to it.
    ''' </summary>
    Public Property LoadingPupilActivitytList As Boolean

    ''' <summary>
    ''' Notifies only when the value actually changes.
    ''' </summary>
    Public Property ShowLoadingProgress As Boolean
        Get
            Return m_ShowLoadingProgress
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_ShowLoadingProgress, value) Then
                RaisePropertyChanged("ShowLoadingProgress")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Replacing the collection notifies bindings. Assigning the same instance again does not.
    ''' </summary>
    Public Property StudyItemViewModelCollection As StudyItemViewModelCollection
        Get
            Return m_StudyItemViewModelCollection
        End Get
        Set(ByVal value As StudyItemViewModelCollection)
            If ChangePropertyValue(Of StudyItemViewModelCollection)(m_StudyItemViewModelCollection, value) Then
                RaisePropertyChanged("StudyItemViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when there is no current item or it is not a study member. The type flag is
    ''' checked before the cast.
    ''' </summary>
    Public ReadOnly Property CurrentStudyMemberViewModel As StudyMemberViewModel
        Get
            If CurrentListViewModel Is Nothing = False AndAlso CurrentListViewModel.IsStudyMemberType Then
                Return CType(CurrentListViewModel, StudyMemberViewModel)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Study lookup collection with change notification. StudyLK above holds a separate list.
    ''' </summary>
    Public Property LKStudyViewModelCollection As LKStudyViewModelCollection
        Get
            Return m_LKStudyViewModelCollection
        End Get
        Set(ByVal value As LKStudyViewModelCollection)
            If ChangePropertyValue(Of LKStudyViewModelCollection)(m_LKStudyViewModelCollection, value) Then
                RaisePropertyChanged("LKStudyViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Group lookup collection with change notification.
    ''' </summary>
    Public Property LKGroupViewModelCollection As LKGroupViewModelCollection
        Get
            Return m_LKGroupViewModelCollection
        End Get
        Set(ByVal value As LKGroupViewModelCollection)
            If ChangePropertyValue(Of LKGroupViewModelCollection)(m_LKGroupViewModelCollection, value) Then
                RaisePropertyChanged("LKGroupViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same guard as CurrentStudyMemberViewModel, but for group members.
    ''' </summary>
    Public ReadOnly Property CurrentGroupMemberViewModel As GroupMemberViewModel
        Get
            If CurrentListViewModel Is Nothing = False AndAlso CurrentListViewModel.IsGroupMemberType Then
                Return CType(CurrentListViewModel, GroupMemberViewModel)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property AlumniList As IEnumerable(Of IPupilActivityViewModel)
        Get
            ' Every item is cast to GroupMemberViewModel. Deleted items are skipped, items flagged
            ' Alumni are kept and the result is sorted by LastName. The query is deferred, so it
            ' reflects the list at enumeration time.
            Return VmList.Where(Function(x As IPupilActivityViewModel) CType(x, GroupMemberViewModel).ObjectState <> ObjectStateEnum.Deleted AndAlso CType(x, GroupMemberViewModel).Alumni).OrderBy(Function(x As IPupilActivityViewModel) x.LastName)
        End Get
    End Property

    Public ReadOnly Property WaitingList As IEnumerable(Of IPupilActivityViewModel)
        Get
            ' The group members with status Waiting, ordered by LastName, as AlumniList.
            Return VmList.Where(Function(x As IPupilActivityViewModel) CType(x, GroupMemberViewModel).ObjectState <> ObjectStateEnum.Deleted AndAlso CType(x, GroupMemberViewModel).Status = GroupMemberModel.StatusEnum.Waiting).OrderBy(Function(x As IPupilActivityViewModel) x.LastName)
        End Get
    End Property

    ''' <summary>
    ''' Audition lookup collection with change notification.
    ''' </summary>
    Public Property LKAuditionViewModelCollection As LKAuditionViewModelCollection
        Get
            Return m_LKAuditionViewModelCollection
        End Get
        Set(ByVal value As LKAuditionViewModelCollection)
            If ChangePropertyValue(Of LKAuditionViewModelCollection)(m_LKAuditionViewModelCollection, value) Then
                RaisePropertyChanged("LKAuditionViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain auto properties holding the selected item of each list. They raise no notification.
    ''' </summary>
    Public Property CurrentListSelectedItem As IPupilActivityViewModel

    Public Property AlumniGroupMemberListSelectedItem As IPupilActivityViewModel

    Public Property WaitingGroupMemberListSelectedItem As IPupilActivityViewModel

    Public ReadOnly Property ParentViewModelIsAudition As Boolean
        Get
            ' The runtime type must equal the type exactly, so a subclass does not count. With no
            ' parent, ?. yields Nothing, and the check gives False. The following parent checks
            ' work the same way.
            Return ParentViewModel?.GetType() Is GetType(AuditionViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentViewModelIsEvent As Boolean
        Get
            Return ParentViewModel?.GetType() Is GetType(EventViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentViewModelIsExamSession As Boolean
        Get
            Return ParentViewModel?.GetType() Is GetType(ExamSessionViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentViewModelIsStudy As Boolean
        Get
            Return ParentViewModel?.GetType() Is GetType(StudyViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentViewModelIsGroup As Boolean
        Get
            Return ParentViewModel?.GetType() Is GetType(GroupViewModel)
        End Get
    End Property

    Public ReadOnly Property ParentViewModelIsDebtor As Boolean
        Get
            ' The contact-based checks depend on the root ContactViewModel's SelectedTabIndex: 2
            ' here, 7 for pupil and 3 for school. Reordering that view's tabs changes which flag
            ' is true.
            Return RootViewModel?.GetType() Is GetType(ContactViewModel) AndAlso RootViewModel.SelectedTabIndex = 2
        End Get
    End Property

    Public ReadOnly Property ParentViewModelIsPupil As Boolean
        Get
            Return RootViewModel?.GetType() Is GetType(ContactViewModel) AndAlso RootViewModel.SelectedTabIndex = 7
        End Get
    End Property

    Public ReadOnly Property ParentViewModelIsSchool As Boolean
        Get
            Return RootViewModel?.GetType() Is GetType(ContactViewModel) AndAlso RootViewModel.SelectedTabIndex = 3
        End Get
    End Property

    Public ReadOnly Property ParentViewModelIsTuitionApplicant As Boolean
        Get
            ' Exact type check against the tuition applicant parent.
            Return ParentViewModel?.GetType() Is GetType(TuitionApplicantViewModel)
        End Get
    End Property

#End Region

#Region "Tab(s)"

#Region "Tab Visibility"

    ''' <summary>
    ''' True in Summary and EditDetail modes only, and False for every other mode.
    ''' </summary>
    Public ReadOnly Property TabDetail_Visible As Boolean

        Get
            Return (PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary Or PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.EditDetail)
        End Get
    End Property

    ''' <summary>
    ''' Only tuition applicants, group members and event delegates can show the diary. For those it
    ''' follows IsInActivity.
    ''' </summary>
    Public ReadOnly Property TabDiary_Visible As Boolean
        Get
            If CurrentListViewModel Is Nothing = False Then
                If CurrentListViewModel.IsTuitionApplicantType OrElse CurrentListViewModel.IsGroupMemberType OrElse CurrentListViewModel.IsEventDelegateType Then
                    Return CurrentListViewModel.IsInActivity
                End If
            End If

            ' Nothing returned from a Boolean property becomes False.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property TabEvidence_Visible As Boolean
        Get
            If CurrentListViewModel Is Nothing = False Then
                If CurrentListViewModel.IsGroupMemberType Then
                    ' When the parent is a group, the group's own EvidenceRequired setting
                    ' decides. Otherwise the member's GroupID_EvidenceRequired decides. Either
                    ' value counts as required when it is non-zero.
                    Return If(ParentViewModelIsGroup, CType(ParentViewModel, GroupViewModel).EvidenceRequired, CType(CurrentListViewModel, GroupMemberViewModel).GroupID_EvidenceRequired).Value <> 0

                ElseIf CurrentListViewModel.IsTuitionApplicantType Then
                    ' Tuition applicants and hires show the tab only when evidence already exists,
                    ' not when it is merely required.
                    Return CType(CurrentListViewModel, TuitionApplicantViewModel).EvidenceExists

                ElseIf CurrentListViewModel.IsHireType Then
                    Return CType(CurrentListViewModel, HireViewModel).EvidenceExists

                ElseIf CurrentListViewModel.IsAuditionMemberType Then
                    ' Audition members use the same parent-or-item rule as group members.
                    Return If(ParentViewModelIsAudition, CType(ParentViewModel, AuditionViewModel).EvidenceRequired, CType(CurrentListViewModel, AuditionApplicantViewModel).Audition_EvidenceRequired).Value <> 0

                ElseIf CurrentListViewModel.IsEventDelegateType Then
                    ' Event delegates use the same parent-or-item rule as group members.
                    Return If(ParentViewModelIsEvent, CType(ParentViewModel, EventViewModel).EvidenceRequired, CType(CurrentListViewModel, EventDelegateViewModel).EventID_EvidenceRequired).Value <> 0
                Else
                    ' Current items of any other type always show the evidence tab.
                    Return True
                End If
            Else
                ' No current item gives False.
                Return Nothing
            End If

        End Get
    End Property

    Public ReadOnly Property TabFinance_Visible As Boolean
        Get
            If CurrentListViewModel Is Nothing = False Then
                ' Visible when any invoice reference is set. For example, an item with only
                ' Term3InvoiceLineID set still shows the tab. With none of the eight set, the tab
                ' is hidden.
                Return CurrentListViewModel.DepositInvoiceTransID.HasValue _
                     OrElse CurrentListViewModel.InvoiceTransID.HasValue _
                     OrElse CurrentListViewModel.Term1InvoiceLineID.HasValue _
                     OrElse CurrentListViewModel.Term2InvoiceLineID.HasValue _
                     OrElse CurrentListViewModel.Term3InvoiceLineID.HasValue _
                     OrElse CurrentListViewModel.Term4InvoiceLineID.HasValue _
                     OrElse CurrentListViewModel.Term5InvoiceLineID.HasValue _
                     OrElse CurrentListViewModel.Term6InvoiceLineID.HasValue
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property TabJournal_Visible As Boolean
        Get
            ' Requires a current item and Summary mode, and excludes hire services. The null check
            ' comes first, so the later member reads are skipped when there is no current item.
            Return (CurrentListViewModel Is Nothing = False AndAlso PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary AndAlso CurrentListViewModel.ServiceTypeCategory <> ServiceTypeModel.ServiceTypeCategoryEnum.HireService)
        End Get
    End Property

    Public ReadOnly Property TabExperience_Visible As Boolean
        Get
            If CurrentListViewModel Is Nothing Then
                Return False
            ElseIf CurrentListViewModel.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.EventService Then
                ' Event and group services read the matching RequestExperience flag on the current
                ' item, with the cast chosen by ServiceTypeCategory. All other categories hide the
                ' tab.
                Return CType(CurrentListViewModel, EventDelegateViewModel).EventID_RequestExperience
            ElseIf CurrentListViewModel.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.GroupService Then
                Return CType(CurrentListViewModel, GroupMemberViewModel).GroupID_RequestExperience
            Else
                Return False
            End If
        End Get
    End Property

#End Region

#End Region


#Region "IEditorWindowServices Members"

    Public Property ProvidedSelectedDate() As Date
        Get
            Return m_ProvidedSelectedDate
        End Get
        Set(ByVal value As Date)
            ' Changing the date also notifies vmAwaitingProvideList, so that list is re-read for
            ' the new date.
            If ChangePropertyValue(Of Date)(m_ProvidedSelectedDate, value) Then
                RaisePropertyChanged("ProvidedSelectedDate")
                RaisePropertyChanged("vmAwaitingProvideList")
            End If
        End Set
    End Property

    Public ReadOnly Property SelectProvidedDate As String
        Get
            ' Text resolved through XperiosLanguage using the "SelectProvidedDate" key, with the
            ' English wording passed alongside.
            Return XperiosLanguage.GetLanguageString("SelectProvidedDate", "Select Provided Date")
        End Get
    End Property

#End Region

End Class
