' Drives the schedule and diary tabs of a school record card. The activity plan collection is
' built on first read, and academic year lookups are fetched on demand. The first visit to the
' schedule or diary tab loads collection lookups, then academic years, then venue plan lookups,
' and sets ScheduleLoaded so later visits skip the load. Every command goes to the plan
' collection, and after the base update step the plans are saved through it and its current item
' leaves edit mode.
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.ViewModels.CollectionsViewModel
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models.UserModel
Imports Tortenix.Core
Imports Tortenix.DataProxy.DataProxy
Imports Zendevio.DataProxy
Partial Public Class SchoolViewModel
    Inherits RecordCardBaseViewModel(Of SchoolModel)
    Implements IContactTypeViewModel, IScheduleParentViewModel

    ''' <summary>
    ''' The values 0 to 3 are compared with the integer TabIndexChanged receives, so their order
    ''' must match the order of the tabs.
    ''' </summary>
    Private Enum TabIndexEnum
        tabSummary
        tabSchedule
        tabDiary
        tabApplication
    End Enum

    Public Enum vmSchoolListLookupEnum
        AcademicYear
        Teacher
        Activity
        ServiceType
        Subject
        LedgerCode
        ActivityCancelReason
        [Group]
        ActivitySection
        ActivityLevel
        [User]
        VenueRoom
    End Enum
#Region "Properties"
    ''' <summary>
    ''' The activity plans held at this school, shown on the schedule and diary tabs; made on
    ''' first use.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            If m_ActivityPlanViewModelCollection Is Nothing Then
                m_ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection(Me, ParentContainerViewModel, Me, True)
            End If
            Return m_ActivityPlanViewModelCollection
        End Get
    End Property

    ''' <summary>
    ''' Loads the list named by ListLookup once, as CentreViewModel.LoadListLookups does; the
    ''' schedule tab asks only for the academic years.
    ''' </summary>
    Public Async Function LoadListLookups(ListLookup As vmSchoolListLookupEnum) As Task
        Select Case ListLookup
            Case vmSchoolListLookupEnum.AcademicYear
                ' The Nothing check makes the list load once; a failed call leaves AcademicYearLK
                ' as Nothing, so a later call tries again.
                If Me.AcademicYearLK Is Nothing Then
                    Dim reply = Await New AcademicYearProxy().AcademicYearLookupAsync("", False)
                    If Not reply.Success Then
                        DisplayErrorMessage("Error Loading AcademicYear Lookup", reply.ErrorContext.ToString)
                    Else
                        ' Each returned model is wrapped in its own lookup view model before the
                        ' list is published.
                        Me.AcademicYearLK = reply.ModelList.Select(Function(m) New LKAcademicYearViewModel With {.LKAcademicYearModel = m}).ToList
                        RaisePropertyChanged("AcademicYearLK")
                    End If
                End If
        End Select
    End Function
#End Region 'Properties
#Region "Methods"
    Public Overrides Async Function AfterUpdateUserCode() As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext
        rc = Await MyBase.AfterUpdateUserCode
        If Me.ActivityPlanViewModelCollection IsNot Nothing Then
            ' This result replaces the one from the base call, so the caller sees only how the
            ' plan update went.
            rc = Await Me.ActivityPlanViewModelCollection.UpdateActivityPlans()
            If Me.ActivityPlanViewModelCollection.CurrentListViewModel IsNot Nothing Then
                Me.ActivityPlanViewModelCollection.CurrentListViewModel.ViewMode = TortenixCoreEnums.ViewModeEnum.None
            End If
        End If
        Return rc
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As String) As Task(Of CommandReplyContext)
        Dim cmdrc As CommandReplyContext
        ' The reply is just the plan collection's reply; this class adds no command handling of
        ' its own.
        cmdrc = Await Me.ActivityPlanViewModelCollection.ProcessCommandAsync(Param)
        Return cmdrc
    End Function

    Public Overrides Async Sub TabIndexChanged(TabIndex As Integer)
        Me.SelectedTabIndex = TabIndex
        Select Case TabIndex
            Case TabIndexEnum.tabSchedule
                ' The schedule and diary tabs share one flag, so moving between them loads the
                ' data only once.
                If Me.ScheduleLoaded = False Then
                    Await Me.LoadSchedule()
                End If
            Case TabIndexEnum.tabDiary
                If Me.ScheduleLoaded = False Then
                    Await Me.LoadSchedule()
                End If
            Case TabIndexEnum.tabApplication
                If Me.ApplicationLinesLoaded = False Then

                End If

        End Select
        ' The toolbar is refreshed after every tab change, whichever tab was chosen.
        Me.ParentRecordCardViewModel.RefreshToolBar()
    End Sub
    Public Async Function LoadSchedule() As Task
        Await Me.ActivityPlanViewModelCollection.LoadLookups()
        Await Me.LoadListLookups(vmSchoolListLookupEnum.AcademicYear)
        Await Me.ActivityPlanViewModelCollection.GetActivityPlanLookupsForVenueAsync(Me.SchoolID, Me.LKSchoolViewModel.ContactName, Me.ContactCategory)

        ' The flag is set only after all three awaits have finished, so if any of them throws, the
        ' next tab visit loads again.
        Me.ScheduleLoaded = True
    End Function
#End Region 'Methods
End Class
