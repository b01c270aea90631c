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

' A tuition application's start date change (issue 16, TuitionApplicantViewModel.52.2
' DefineEditStartDateAsync): the new date posted to the diary service, which reschedules the pupil's
' diary from it, through 013's TuitionApplicantViewModel against the data server's stand-in
' (stubs/DataServer), the picked database set up as DatabaseManagerViewModel leaves it.
<Collection("LocalDatabase")>
Public Class RestoredTATests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-tuition-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Private ReadOnly RunBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads
    Private ReadOnly IsDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly Customer As New CustomerModel With {.CustomerID = Guid.NewGuid, .CustomerNo = 500000 + New Random().Next(1, 99999), .APIKey0 = Guid.NewGuid}
    Private ReadOnly Platform As New TestPlatform
    Private ReadOnly ApplicantID As Guid = Guid.NewGuid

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

    ''' <summary>
    ''' The customer's database picked.
    ''' </summary>
    Private Async Function PickDatabaseAsync() As Task
        Using Master As New CustomerProxy(True)
            Dim Saved = Await Master.UpdateCustomerModelAsync(Customer)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        ProxyHelper.CustomerNo = Customer.CustomerNo
        ProxyHelper.CustomerAPIKey = Customer.APIKey0.ToString.ToUpper
        XperiosViewModel.CurrentCustomerModel = Customer
        XperiosViewModel.CurrentUserModel = New UserModel With {.UserID = Guid.NewGuid, .LicenceAllocated = True, .ContactModel = New ContactModel With {.ContactID = Guid.NewGuid}, .UserRightModels = New List(Of UserRightModel)}
        Dim Contact As New ZendevioContactViewModel With {.ZendevioContactModel = New ZendevioContactModel}
        Contact.ZendevioID = Guid.NewGuid
        XperiosViewModel.ZendevioContactViewModel = Contact
        LocalDatabase.LocalDatabasePath = Path.Combine(Folder, "cache")
        LocalDatabase.IsMobile = False
        LocalDatabase.ForceResync = False
        Dim Opened = Await LocalDatabase.OpenLocalDatabase(Customer.CustomerNo, False)
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        LocalDatabase.IsNewDatabase = False
    End Function

    <Fact>
    Public Async Function AChangedStartDateReschedulesThePupilsDiaryFromIt() As Task
        Await PickDatabaseAsync()
        Dim Before As New DiaryModel With {.Owner = ApplicantID, .TuitionApplicant = ApplicantID, .StartDateTime = New Date(2025, 9, 8, 16, 0, 0)}
        Dim After As New DiaryModel With {.Owner = ApplicantID, .TuitionApplicant = ApplicantID, .StartDateTime = New Date(2025, 10, 6, 16, 0, 0)}
        Using Proxy As New DiaryProxy
            Assert.True((Await Proxy.UpdateDiaryModelListAsync(New List(Of DiaryModel) From {Before, After})).Success)
        End Using
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Dim Applications As New TuitionApplicantViewModelCollection(Contact, Contact, False)
        Dim Card As New TuitionApplicantViewModel(Applications, True, New TuitionApplicantModel With {.TuitionApplicant = ApplicantID, .StartDate = New Date(2025, 9, 1), .Status = "A", .ObjectState = DataEnums.ObjectStateEnum.Unchanged})

        Dim Changed = Await Card.DefineEditStartDateAsync(New Date(2025, 10, 1))

        Assert.True(Changed.Success, Changed.ErrorContext?.Message)
        Assert.Equal(New Date?(New Date(2025, 10, 1)), Card.StartDate)
        Using Proxy As New DiaryProxy
            Assert.Equal({After.DiaryID}, (Await Proxy.GetDiaryModelListByTuitionApplicantAsync(ApplicantID)).ModelList.Select(Function(x) x.DiaryID).ToArray())
        End Using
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
