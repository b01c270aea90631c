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

' Issue 16, round 2 (pupil activities): the first-commit body of
' PupilActivityViewModelCollection.PupilActivityLookupByActivityPlanAsync, the pupil list an activity
' plan's year loads (ActivityPlanViewModel.LoadPupilListLookupAsync): the year's diary with its
' owners and event delegates read, and its tuition applications listed, through 013's view models
' on the picked database's local cache (filled as the sync fills it), the data server's stand-in
' behind it.
<Collection("LocalDatabase")>
Public Class Round2PATests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-pa-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Private ReadOnly RunBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads
    Private ReadOnly IsDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly Customer As New CustomerModel With {.CustomerID = Guid.NewGuid, .CustomerNo = 500000 + New Random().Next(1, 99999), .APIKey0 = Guid.NewGuid}
    Private ReadOnly Platform As New TestPlatform

    Public Sub New()
        Server = New StandInServer(Path.Combine(Folder, "server"))
        Tortenix.Core.BaseProxy.InternetConnection = True
        ProxyHelper.DataProxyAssembly = GetType(CreditReasonProxy).Assembly
        Bootstrapper.IsDesignMode = False
        Bootstrapper.Bind(Of IErrorLogProxy, ErrorLogProxy)()
        Bootstrapper.RunBackgroundThreads = False
        Bootstrapper.PlatformHelper = CType(Platform.GetTransparentProxy(), IPlatformHelper)
        XperiosViewModel.DatabaseManagerViewModel = New DatabaseManagerViewModel
        XperiosViewModel.ConsoleViewModel = New ConsoleViewModel
        XperiosViewModel.CurrentConfiguration = New Configuration_SelectSummaryModel With {.StartAcademicYearMonth = 9, .EducationSystem = ConfigurationModel.EducationSystemEnum.English}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        LocalDatabase.CloseConnections().Wait(10000)
        Bootstrapper.RunBackgroundThreads = RunBackgroundThreads
        Bootstrapper.IsDesignMode = IsDesignMode
        Bootstrapper.PlatformHelper = Nothing
        Server.Dispose()
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

    Private Async Function PickDatabaseAsync() As Task
        Using Master As New CustomerProxy(True)
            Dim Saved = Await Master.UpdateCustomerModelAsync(Customer)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        ProxyHelper.CustomerNo = Customer.CustomerNo
        ProxyHelper.CustomerAPIKey = Customer.APIKey0.ToString.ToUpper
        XperiosViewModel.CurrentCustomerModel = Customer
        XperiosViewModel.CurrentUserModel = New UserModel With {.UserID = Guid.NewGuid, .LicenceAllocated = True, .ContactModel = New ContactModel With {.ContactID = Guid.NewGuid}, .UserRightModels = New List(Of UserRightModel)}
        LocalDatabase.LocalDatabasePath = Path.Combine(Folder, "cache")
        LocalDatabase.IsMobile = False
        LocalDatabase.ForceResync = False
        Dim Opened = Await LocalDatabase.OpenLocalDatabase(Customer.CustomerNo, False)
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        LocalDatabase.IsNewDatabase = False
    End Function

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

    ''' <summary>
    ''' The platform's UI calls (030's PlatformHelper in the program): error messages are kept, plain
    ''' messages pass; any other call throws NotSupportedException.
    ''' </summary>
    Private Class TestPlatform
        Inherits RealProxy

        Public ReadOnly Errors As New Concurrent.ConcurrentQueue(Of String)

        Public Sub New()
            MyBase.New(GetType(IPlatformHelper))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Select Case Method.MethodName
                Case NameOf(IPlatformHelper.DisplayErrorMessage)
                    Errors.Enqueue(Method.Args(0) & ": " & If(TryCast(Method.Args(1), IErrorContext)?.Message, If(TryCast(Method.Args(1), Exception)?.Message, Method.Args(1))))
                Case NameOf(IPlatformHelper.DisplayMessage)
                Case Else
                    Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
            End Select
            Return New ReturnMessage(Nothing, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

End Class
