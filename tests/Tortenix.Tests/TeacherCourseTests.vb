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

' A teacher's courses (issue 16): loaded with the teacher's card and saved with it, through 013's
' TeacherViewModel on a contact card against the data server's stand-in (stubs/DataServer), the
' picked database set up as DatabaseManagerViewModel leaves it (as ViewModelDataTests does).
<Collection("LocalDatabase")>
Public Class TeacherCourseTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-courses-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Private ReadOnly RunBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads
    Private ReadOnly IsDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly Customer As New CustomerModel With {.CustomerID = Guid.NewGuid, .CustomerNo = 400000 + New Random().Next(1, 99999), .APIKey0 = Guid.NewGuid}
    Private ReadOnly Platform As New TestPlatform
    Private ReadOnly TeacherID As Guid = Guid.NewGuid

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
    ''' The customer's database picked and the teacher stored on the server.
    ''' </summary>
    Private Async Function PickDatabaseWithTeacherAsync() As Task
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
        Using Proxy As New TeacherProxy
            Dim Saved = Await Proxy.UpdateTeacherModelAsync(New TeacherModel With {.TeacherID = TeacherID, .DateStarted = New Date(2020, 9, 1), .PayReference = "T100"})
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        End Using
    End Function

    ''' <summary>
    ''' The teacher's card as a contact card holds it (ContactViewModel.CreateContactCategoryTypeViewModels),
    ''' its lists defined as a record card's are, loaded as ContactViewModel.LoadTeacherAsync loads it.
    ''' </summary>
    Private Async Function OpenTeacherCardAsync() As Task(Of TeacherViewModel)
        Dim Contact As New ContactViewModel
        Contact.SetRootViewModel(Contact)
        Contact.InitialiseViewModel()
        Dim Card As New TeacherViewModel(False, Contact, Contact, False) With {.ContactViewModel = Contact, .ID = TeacherID}
        Card.DefineDependantViewModels()
        Dim Loaded = Await Card.GetItemAsync(-1)
        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)
        Assert.Equal("T100", Card.PayReference)
        Return Card
    End Function

    <Fact>
    Public Async Function CoursesAddedOnTheTeachersCardAreSavedWithItAndReadBack() As Task
        Await PickDatabaseWithTeacherAsync()
        Dim Card = Await OpenTeacherCardAsync()
        Assert.Empty(Card.TeacherCourseViewModelCollection.VmList)

        For Each Course In {"First aid", "Safeguarding"}
            Dim Added As New TeacherCourseViewModel(Card.TeacherCourseViewModelCollection, True, New TeacherCourseModel With {.TeacherID = TeacherID, .CourseDsc = Course})
        Next
        Dim Saved = Await Card.SaveDataAsync()

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Dim Fresh = Await OpenTeacherCardAsync()
        Assert.Equal({"First aid", "Safeguarding"}, Fresh.TeacherCourseViewModelCollection.VmList.Select(Function(x) x.ItemModel.CourseDsc).OrderBy(Function(x) x).ToArray())
        Assert.Empty(Platform.Errors)
    End Function

    <Fact>
    Public Async Function ACourseDeletedOnTheCardLeavesItsListAndTheServerOnSave() As Task
        Await PickDatabaseWithTeacherAsync()
        Using Proxy As New TeacherCourseProxy
            Dim Stored = {"First aid", "Safeguarding"}.Select(Function(c) New TeacherCourseModel With {.TeacherID = TeacherID, .CourseDsc = c}).ToList()
            Assert.True((Await Proxy.UpdateTeacherCourseModelListAsync(Stored)).Success)
        End Using
        Dim Card = Await OpenTeacherCardAsync()
        Dim Dropped = Card.TeacherCourseViewModelCollection.VmList.Single(Function(x) x.ItemModel.CourseDsc = "First aid")

        Dropped.ItemModel.MarkAsDeleted()
        Dim Saved = Await Card.SaveDataAsync()

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Assert.Equal({"Safeguarding"}, Card.TeacherCourseViewModelCollection.VmList.Select(Function(x) x.ItemModel.CourseDsc).ToArray())
        Dim Fresh = Await OpenTeacherCardAsync()
        Assert.Equal({"Safeguarding"}, Fresh.TeacherCourseViewModelCollection.VmList.Select(Function(x) x.ItemModel.CourseDsc).ToArray())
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
