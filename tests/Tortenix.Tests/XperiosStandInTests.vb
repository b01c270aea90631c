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

''' <summary>
''' The set-up the Xperios view-model tests share: the data server's stand-in (stubs/DataServer) in
''' process, the proxies and the platform bound as App_Startup binds them (the platform a stand-in
''' that keeps the errors), and a customer's database picked as DatabaseManagerViewModel leaves it.
''' </summary>
Public MustInherit Class XperiosStandInTests
    Implements IDisposable

    Protected ReadOnly Folder As String
    Protected ReadOnly Server As StandInServer
    Private ReadOnly RunBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads
    Private ReadOnly IsDesignMode As Boolean = Bootstrapper.IsDesignMode
    Protected ReadOnly Customer As CustomerModel
    Protected ReadOnly Platform As New TestPlatform

    ''' <param name="FolderName">Names the test's folder under the temporary path.</param>
    ''' <param name="CustomerNoBase">The customer's number is drawn above it.</param>
    ''' <param name="Bind">The test's own bindings, made before the view models are.</param>
    Protected Sub New(FolderName As String, CustomerNoBase As Integer, Optional Bind As Action = Nothing)
        Folder = Path.Combine(Path.GetTempPath(), "tortenix-" & FolderName & "-" & Guid.NewGuid.ToString("N"))
        Customer = New CustomerModel With {.CustomerID = Guid.NewGuid, .CustomerNo = CustomerNoBase + New Random().Next(1, 99999), .APIKey0 = Guid.NewGuid}
        Server = New StandInServer(Path.Combine(Folder, "server"))
        Tortenix.Core.BaseProxy.InternetConnection = True
        ProxyHelper.DataProxyAssembly = GetType(CreditReasonProxy).Assembly
        Bootstrapper.IsDesignMode = False
        Bootstrapper.Bind(Of IErrorLogProxy, ErrorLogProxy)()
        Bootstrapper.RunBackgroundThreads = False
        Bootstrapper.PlatformHelper = CType(Platform.GetTransparentProxy(), IPlatformHelper)
        Bind?.Invoke()
        XperiosViewModel.DatabaseManagerViewModel = New DatabaseManagerViewModel
        XperiosViewModel.ConsoleViewModel = New ConsoleViewModel
        XperiosViewModel.CurrentConfiguration = New Configuration_SelectSummaryModel With {.StartAcademicYearMonth = 9, .EducationSystem = ConfigurationModel.EducationSystemEnum.English}
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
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
    ''' The customer's database picked: the customer stored in the master database, its key the
    ''' proxies send, the user (and, SignedIn, the directory's contact of the user signed in), the
    ''' local database opened; Syncing, the first sync of this session is still to come.
    ''' </summary>
    Protected Async Function PickDatabaseAsync(Optional SignedIn As Boolean = False, Optional Syncing As Boolean = False) As Task
        Using Master As New CustomerProxy(True)
            Dim Saved = Await Master.UpdateCustomerModelAsync(Customer)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
        ProxyHelper.CustomerNo = Customer.CustomerNo
        ProxyHelper.CustomerAPIKey = Customer.APIKey0.ToString.ToUpper
        XperiosViewModel.CurrentCustomerModel = Customer
        XperiosViewModel.CurrentUserModel = New UserModel With {.UserID = Guid.NewGuid, .LicenceAllocated = True, .ContactModel = New ContactModel With {.ContactID = Guid.NewGuid}, .UserRightModels = New List(Of UserRightModel)}
        If SignedIn Then
            Dim Contact As New ZendevioContactViewModel With {.ZendevioContactModel = New ZendevioContactModel}
            Contact.ZendevioID = Guid.NewGuid
            XperiosViewModel.ZendevioContactViewModel = Contact
        End If
        LocalDatabase.LocalDatabasePath = Path.Combine(Folder, "cache")
        LocalDatabase.IsMobile = False
        LocalDatabase.ForceResync = False
        Dim Opened = Await LocalDatabase.OpenLocalDatabase(Customer.CustomerNo, False)
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        LocalDatabase.IsNewDatabase = False
        If Syncing Then XperiosViewModel.DatabaseManagerViewModel.FirstSyncOfThisSession = True
    End Function

    ''' <summary>
    ''' The platform's UI calls (030's PlatformHelper in the program): the messages shown are kept
    ''' (errors also apart), UI work runs at once and questions are answered Yes; any other call
    ''' throws NotSupportedException.
    ''' </summary>
    Protected Class TestPlatform
        Inherits RealProxy

        Public ReadOnly Errors As New Concurrent.ConcurrentQueue(Of String)
        Public ReadOnly Messages As New Concurrent.ConcurrentQueue(Of String)

        Public Sub New()
            MyBase.New(GetType(IPlatformHelper))
        End Sub

        Public Sub Clear()
            Dim Shown As String = Nothing
            While Errors.TryDequeue(Shown)
            End While
            While Messages.TryDequeue(Shown)
            End While
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Dim Result As Object = Nothing
            Select Case Method.MethodName
                Case NameOf(IPlatformHelper.DisplayErrorMessage)
                    Dim Shown = Method.Args(0) & ": " & If(TryCast(Method.Args(1), IErrorContext)?.Message, If(TryCast(Method.Args(1), Exception)?.Message, Method.Args(1)))
                    Errors.Enqueue(Shown)
                    Messages.Enqueue(Shown)
                Case NameOf(IPlatformHelper.DisplayMessage)
                    Messages.Enqueue(Method.Args(0) & ": " & CStr(Method.Args(1)))
                Case NameOf(IPlatformHelper.InvokeUI)
                    CType(Method.Args(0), Action).Invoke()
                Case NameOf(IPlatformHelper.Question)
                    Result = If(Method.ArgCount = 2, CObj(True), CObj(1))
                Case NameOf(IPlatformHelper.QuestionAsync)
                    Result = If(Method.ArgCount = 2, CObj(Task.FromResult(True)), CObj(Task.FromResult(1)))
                Case Else
                    Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
            End Select
            Return New ReturnMessage(Result, Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    ''' <summary>The views (030's ViewLoader in the program): a menu item's view is a stand-in that takes its data context.</summary>
    Protected Class MenuItemViews
        Inherits RealProxy

        Public Sub New()
            MyBase.New(GetType(IViewLoader))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            Return New ReturnMessage(If(Method.MethodName.StartsWith("GetMenuItem"), New XperiosConsoleTests.TestView, Nothing), Nothing, 0, Method.LogicalCallContext, Method)
        End Function
    End Class

    ''' <summary>
    ''' The command factory (030's GenericCommand in the program): a command is its action.
    ''' </summary>
    Protected Class TestCommands
        Implements Tortenix.Core.ICommandFactory, Tortenix.Xperios.Core.ICommandFactory

        Public Function CreateCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements Tortenix.Core.ICommandFactory.CreateCommandInstance, Tortenix.Xperios.Core.ICommandFactory.CreateCommandInstance
            Return action
        End Function

        Public Function CreateTextChangedCommandInstance(action As Action(Of Object), predicate As Func(Of Object, Boolean)) As Object Implements Tortenix.Core.ICommandFactory.CreateTextChangedCommandInstance, Tortenix.Xperios.Core.ICommandFactory.CreateTextChangedCommandInstance
            Return action
        End Function
    End Class

End Class
