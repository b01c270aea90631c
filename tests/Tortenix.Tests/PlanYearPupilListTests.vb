Imports System.IO
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Bootstrapper = Tortenix.Core.ViewModels.Bootstrapper
Imports LocalDatabase = Tortenix.Xperios.Shared.DataProxy.LocalDatabase
Imports ProxyHelper = Tortenix.Xperios.Shared.DataProxy.ProxyHelper
Imports Xunit

' Pupil activities: PupilActivityViewModelCollection.PupilActivityLookupByActivityPlanAsync, the
' pupil list an activity plan's year loads (ActivityPlanViewModel.LoadPupilListLookupAsync): the
' year's diary with its owners and event delegates read, and its tuition applications listed, through
' 013's view models on the picked database's local cache (filled as the sync fills it), the data
' server's stand-in behind it.
<Collection("LocalDatabase")>
Public Class PlanYearPupilListTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("pa", 500000)
    End Sub

    <Fact>
    Public Async Function APlanYearsPupilListReadsItsDiaryAndListsItsTuitionApplications() As Task
        Await PickDatabaseAsync()
        Dim PlanID = Guid.NewGuid, ThisYear = Guid.NewGuid, PlanYearID = Guid.NewGuid, DelegateID = Guid.NewGuid
        Dim Venue As New ContactModel With {.ContactID = Guid.NewGuid, .ContactName = "Hall"}
        Dim Service As New ServiceTypeModel With {.ServiceType = Guid.NewGuid, .ServiceTypeDsc = "Piano"}
        Dim Lesson As New ActivityModel With {.Activity = Guid.NewGuid}
        Dim Applicant As New TuitionApplicantModel With {.TuitionApplicant = Guid.NewGuid, .ActivityPlan = PlanID, .AcademicYear = ThisYear, .VenueContactID = Venue.ContactID, .ServiceType = Service.ServiceType, .Activity = Lesson.Activity}
        Dim Elsewhere As New TuitionApplicantModel With {.TuitionApplicant = Guid.NewGuid, .ActivityPlan = Guid.NewGuid, .AcademicYear = ThisYear, .VenueContactID = Venue.ContactID, .ServiceType = Service.ServiceType, .Activity = Lesson.Activity}
        ' The local tables the pupil list reads (the sync makes them).
        For Each Table In {"ActivityPlanYear", "Diary", "ActivityPlan", "TuitionApplicant", "EventDelegate", "Contact", "AcademicYear", "Activity", "ActivityRate", "Centre", "Pupil", "Remission", "School", "ServiceType", "Subsidy", "Subject", "GroupMember", "DLInvoice", "Event"}
            Dim Proxy = ProxyHelper.GetProxyInstance(Table)
            Assert.True(CType(CType(ProxyHelper.GetProxyGetValidateMethod(Table), Reflection.MethodInfo).Invoke(Proxy, Nothing), ServerReplyContext).Success, Table)
        Next
        ' The applications' venue, service type and activity, which their lookup rows join.
        Using Proxy As New ContactProxy
            Dim Synced = Await Proxy.UpdateContactListToSyncAsync(True, {Venue}.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Using Proxy As New ServiceTypeProxy
            Dim Synced = Await Proxy.UpdateServiceTypeListToSyncAsync(True, {Service}.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Using Proxy As New ActivityProxy
            Dim Synced = Await Proxy.UpdateActivityListToSyncAsync(True, {Lesson}.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Using Proxy As New TuitionApplicantProxy
            Dim Synced = Await Proxy.UpdateTuitionApplicantListToSyncAsync(True, {Applicant, Elsewhere}.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Using Proxy As New EventDelegateProxy
            Dim Synced = Await Proxy.UpdateEventDelegateListToSyncAsync(True, {New EventDelegateModel With {.EventDelegate = DelegateID}}.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        ' A lesson of the year with its teacher as owner, and the year's event session with its delegate.
        Using Proxy As New DiaryProxy
            Dim Synced = Await Proxy.UpdateDiaryListToSyncAsync(True, {New DiaryModel With {.ActivityPlanYear = PlanYearID, .Owner = Guid.NewGuid, .StartDateTime = Date.Today},
                                                                       New DiaryModel With {.ActivityPlanYear = PlanYearID, .EventDelegate = DelegateID, .StartDateTime = Date.Today.AddDays(7)}}.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Dim Plan As New ActivityPlanViewModel(Contact.ActivityPlanViewModelCollection, True, New ActivityPlanModel With {.ActivityPlan = PlanID}, Nothing, False)
        Dim Year As New ActivityPlanYearViewModel(Plan.ActivityPlanYearViewModelCollection, True, New ActivityPlanYearModel With {.ActivityPlanYear = PlanYearID, .ActivityPlan = PlanID, .AcademicYear = ThisYear})
        Await Plan.ActivityPlanYearViewModelCollection.SetCurrentListItemAsync(Year)
        Assert.Same(Year, Plan.CurrentActivityPlanYearViewModel)

        Dim Reply = Await Plan.LoadPupilListLookupAsync(Year)
        Assert.True(Reply.Success, Reply.ErrorContext?.Message)
        Assert.Equal({Applicant.TuitionApplicant}, Plan.PupilActivityViewModelCollection.VmList.Select(Function(x) DirectCast(x, TuitionApplicantViewModel).LKTuitionApplicantViewModel.ID).ToArray())
        Assert.True(Year.PupilActivitiesLoaded)
    End Function

End Class
