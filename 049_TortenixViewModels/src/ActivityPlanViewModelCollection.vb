Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' The activity plans of one record card (a school's or a centre's venue plans, or the plans a
''' data import builds). It holds the lookups its plan rows share, the academic year terms that
''' the plan years read, and saves the plans before each plan's years.
''' </summary>
Public Class ActivityPlanViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ActivityPlanViewModel)

    ''' <summary>
    ''' CreateMode is a plan being set up from a booking: its changes are not passed up to the
    ''' record card.
    ''' </summary>
    Public Enum ActivityPlanModeEnum
        EditMode = 0
        CreateMode = 1
    End Enum

    ''' <summary>
    ''' Whose schedule the plans belong to; the venue field shows only for a venue's plans.
    ''' </summary>
    Public Enum ScheduleTypeEnum
        Pupil = 0
        Venue = 1
    End Enum

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = False)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

#End Region

#Region " Properties "

    Public Property ActivityPlanMode As ActivityPlanModeEnum = ActivityPlanModeEnum.EditMode

    Public Property ScheduleType As ScheduleTypeEnum = ScheduleTypeEnum.Pupil

    ''' <summary>
    ''' The venue whose plans are listed (set by GetActivityPlanLookupsForVenueAsync); its
    ''' diary entries are written under this contact category and location.
    ''' </summary>
    Public Property ControllingVenueID As Guid
    Public Property ControllingVenueName As String
    Public Property ControllingVenueContactCategory As Integer

    ''' <summary>
    ''' The terms of every academic year, loaded with the lookups; the plan years look up their
    ''' terms here by TermNo.
    ''' </summary>
    Public Property LKAcademicYearTermModelList As New List(Of LKAcademicYearTermModel)

    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public Property ActivityLK As List(Of LKActivityViewModel)
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
    Public Property GroupLK As List(Of LKGroupViewModel)
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Public Property TeacherLK As List(Of LKTeacherViewModel)

    ''' <summary>
    ''' The teachers that may be picked: archived teachers are left out.
    ''' </summary>
    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If TeacherLK Is Nothing Then Return Nothing
            Return TeacherLK.Where(Function(x) Not x.Archive).ToList
        End Get
    End Property

#End Region

#Region " Lookups "

    ''' <summary>
    ''' Loads each lookup once; a failed lookup leaves an empty list.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded Then Return True
        LookupsLoaded = True

        Dim AcademicYearReply = Await New AcademicYearProxy().AcademicYearLookupAsync("", False)
        AcademicYearLK = If(AcademicYearReply.Success, AcademicYearReply.ModelList.Select(Function(m) New LKAcademicYearViewModel With {.LKAcademicYearModel = m}).ToList, New List(Of LKAcademicYearViewModel))

        Dim TermReply = Await New AcademicYearTermProxy().AcademicYearTermLookupAsync("", False)
        LKAcademicYearTermModelList = If(TermReply.Success, TermReply.ModelList.ToList, New List(Of LKAcademicYearTermModel))

        Dim ActivityReply = Await New ActivityProxy().ActivityLookupAsync("", False)
        ActivityLK = If(ActivityReply.Success, ActivityReply.ModelList.Select(Function(m) New LKActivityViewModel With {.LKActivityModel = m}).ToList, New List(Of LKActivityViewModel))

        Dim ActivityRateReply = Await New ActivityRateProxy().ActivityRateLookupAsync("", False)
        ActivityRateLK = If(ActivityRateReply.Success, ActivityRateReply.ModelList.Select(Function(m) New LKActivityRateViewModel With {.LKActivityRateModel = m}).ToList, New List(Of LKActivityRateViewModel))

        Dim GroupReply = Await New GroupProxy().GroupLookupAsync("", False)
        GroupLK = If(GroupReply.Success, GroupReply.ModelList.Select(Function(m) New LKGroupViewModel With {.LKGroupModel = m}).ToList, New List(Of LKGroupViewModel))

        Dim ServiceTypeReply = Await New ServiceTypeProxy().ServiceTypeLookupAsync("", False)
        ServiceTypeLK = If(ServiceTypeReply.Success, ServiceTypeReply.ModelList.Select(Function(m) New LKServiceTypeViewModel With {.LKServiceTypeModel = m}).ToList, New List(Of LKServiceTypeViewModel))

        Dim TeacherReply = Await New TeacherProxy().TeacherLookupAsync("", False)
        TeacherLK = If(TeacherReply.Success, TeacherReply.ModelList.Select(Function(m) New LKTeacherViewModel With {.LKTeacherModel = m}).ToList, New List(Of LKTeacherViewModel))

        RaisePropertyChanged("")
        Return True
    End Function

    ''' <summary>
    ''' Lists the plans held at a venue (a school or a centre), as lookup rows whose models load
    ''' when a plan is edited. The venue field then shows on each plan.
    ''' </summary>
    Public Async Function GetActivityPlanLookupsForVenueAsync(VenueID As Guid, VenueName As String, ContactCategory As Integer) As Task(Of ServerReplyContext)
        ScheduleType = ScheduleTypeEnum.Venue
        ControllingVenueID = VenueID
        ControllingVenueName = VenueName
        ControllingVenueContactCategory = ContactCategory
        Await LoadLookups()
        Dim reply = Await New ActivityPlanProxy().ActivityPlanLookupByVenueIDAsync(VenueID, False)
        If reply.Success Then
            vmList.Clear()
            For Each row In reply.ModelList
                Dim vm As New ActivityPlanViewModel(Me, True, Nothing, New LKActivityPlanViewModel With {.LKActivityPlanModel = row})
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        Else
            DisplayErrorMessage("Get Activity Plans for " & VenueName, reply.ErrorContext, Nothing)
        End If
        Return reply
    End Function

#End Region

#Region " Update "

    ''' <summary>
    ''' Saves the changed plans (sync rows, deletions, then the models), then each plan's years;
    ''' the first failure is returned and the rest is skipped.
    ''' </summary>
    Public Async Function UpdateActivityPlans() As Task(Of ServerReplyContext)
        Dim reply As New ServerReplyContext
        Dim proxy As New ActivityPlanProxy

        Dim changed = vmList.Where(Function(x) x.ItemModel IsNot Nothing AndAlso x.ItemModel.IsAddedOrModifiedOrDeleted).ToList
        Dim syncList As New List(Of syncActivityPlanModel)
        Dim deletedList As New List(Of Guid)
        For Each item In changed
            If item.ItemModel.IsDeleted Then
                deletedList.Add(item.ItemModel.ActivityPlan)
            Else
                Dim m = item.ItemModel
                syncList.Add(New syncActivityPlanModel With {
                    .ActivityPlan = m.ActivityPlan, .ActivityPlanDsc = m.ActivityPlanDsc, .ActivityPlanType = m.ActivityPlanType,
                    .ServiceType = m.ServiceType, .Debtor = m.Debtor, .VenueID = m.VenueID, .StartDate = m.StartDate, .EndDate = m.EndDate,
                    .Activity = m.Activity, .PupilID = m.PupilID, .GroupID = m.GroupID, .ProgressPupils = m.ProgressPupils,
                    .LinkedToTerms = m.LinkedToTerms, .IgnoreBankHolidays = m.IgnoreBankHolidays})
            End If
        Next

        If syncList.Count > 0 Then
            reply = Await proxy.UpdateActivityPlanListToSyncAsync(True, syncList, False)
            If Not reply.Success Then Return reply
        End If
        If deletedList.Count > 0 Then
            reply = Await proxy.DeleteActivityPlanListToSyncAsync(True, deletedList, False)
            If Not reply.Success Then Return reply
        End If
        If changed.Count > 0 Then
            reply = Await proxy.UpdateActivityPlanListAsync(changed.Select(Function(x) x.ItemModel).ToList, False)
            If Not reply.Success Then Return reply
        End If

        For Each item In vmList
            If item.ActivityPlanYearViewModelCollection IsNot Nothing Then
                reply = Await item.ActivityPlanYearViewModelCollection.UpdateActivityPlanYears()
                If Not reply.Success Then Return reply
            End If
        Next
        Return reply
    End Function

#End Region

End Class
