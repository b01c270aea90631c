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

' Issue 16, activity plans (group AP): the first-commit body of
' ActivityPlanViewModel.LoadCurrentYearActivityPlanYearLookupAsync, the load an activity picked on the
' schedule makes of its plan's years for the academic year shown, through 013's view models on the
' picked database's local cache (filled as the sync fills it), the data server's stand-in behind it.
<Collection("LocalDatabase")>
Public Class RestoredAPTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-ap-" & Guid.NewGuid.ToString("N"))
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
