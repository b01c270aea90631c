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

' Activity plans: ActivityPlanViewModel.LoadCurrentYearActivityPlanYearLookupAsync, the load an
' activity picked on the schedule makes of its plan's years for the academic year shown, through
' 013's view models on the picked database's local cache (filled as the sync fills it), the data
' server's stand-in behind it.
<Collection("LocalDatabase")>
Public Class PlanYearsLoadTests
    Inherits XperiosStandInTests

    Public Sub New()
        MyBase.New("ap", 500000)
    End Sub

    Private Shared Function AcademicYear(ID As Guid) As LKAcademicYearViewModel
        Return New LKAcademicYearViewModel With {.LKAcademicYearModel = New LKAcademicYearModel With {.AcademicYear = ID}}
    End Function

    <Fact>
    Public Async Function APickedActivityLoadsItsPlansYearsOfTheAcademicYearShown() As Task
        Await PickDatabaseAsync()
        Dim PlanID = Guid.NewGuid, OtherPlanID = Guid.NewGuid, ThisYear = Guid.NewGuid, LastYear = Guid.NewGuid
        Dim Years = {New ActivityPlanYearModel With {.ActivityPlanYear = Guid.NewGuid, .ActivityPlan = PlanID, .AcademicYear = ThisYear},
                     New ActivityPlanYearModel With {.ActivityPlanYear = Guid.NewGuid, .ActivityPlan = PlanID, .AcademicYear = LastYear},
                     New ActivityPlanYearModel With {.ActivityPlanYear = Guid.NewGuid, .ActivityPlan = OtherPlanID, .AcademicYear = ThisYear}}
        ' The local tables the plan-year and diary lookups read (the sync makes them).
        For Each Table In {"ActivityPlanYear", "Diary", "ActivityPlan", "TuitionApplicant", "Subject", "EventDelegate", "GroupMember", "Contact", "ActivityRate"}
            Dim Proxy = ProxyHelper.GetProxyInstance(Table)
            Assert.True(CType(CType(ProxyHelper.GetProxyGetValidateMethod(Table), Reflection.MethodInfo).Invoke(Proxy, Nothing), ServerReplyContext).Success, Table)
        Next
        Using Proxy As New ActivityPlanYearProxy
            Dim Synced = Await Proxy.UpdateActivityPlanYearListToSyncAsync(True, Years.ToList)
            Assert.True(Synced.Success, Synced.ErrorContext?.Message)
        End Using
        ' The plan list of a contact's card (ContactViewModel.InitialiseViewModel), whose diary collection the years read into.
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Dim Plan As New ActivityPlanViewModel(Contact.ActivityPlanViewModelCollection, True, New ActivityPlanModel With {.ActivityPlan = PlanID}, Nothing, False)

        Dim Reply = Await Plan.LoadCurrentYearActivityPlanYearLookupAsync(AcademicYear(LastYear))
        Assert.True(Reply.Success, Reply.ErrorContext?.Message)
        Assert.Equal({Years(1).ActivityPlanYear}, Plan.ActivityPlanYearViewModelCollection.VmList.Select(Function(x) x.ActivityPlanYear).ToArray())

        Reply = Await Plan.LoadCurrentYearActivityPlanYearLookupAsync(AcademicYear(ThisYear))
        Assert.True(Reply.Success, Reply.ErrorContext?.Message)
        Assert.Equal({Years(0).ActivityPlanYear}, Plan.ActivityPlanYearViewModelCollection.VmList.Select(Function(x) x.ActivityPlanYear).ToArray())
        Assert.Empty(Platform.Errors)
    End Function

End Class
