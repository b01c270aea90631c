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

' Round 4 (HSM): a group membership's and a study membership's own save (SaveDataAsync, through the
' kind's UpdateAsync and its proxy) against the data server's stand-in (stubs/DataServer).
<Collection("LocalDatabase")>
Public Class Round4HSMTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-round4hsm-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer
    Private ReadOnly RunBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads
    Private ReadOnly IsDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly Customer As New CustomerModel With {.CustomerID = Guid.NewGuid, .CustomerNo = 600000 + New Random().Next(1, 99999), .APIKey0 = Guid.NewGuid}
    Private ReadOnly Platform As New TestPlatform
    Private ReadOnly PupilID As Guid = Guid.NewGuid
    Private ReadOnly ServiceTypeID As Guid = Guid.NewGuid
    Private ReadOnly VATCodeID As Guid = Guid.NewGuid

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
    ''' The customer's database picked: its key the proxies send, the local database opened.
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
        LocalDatabase.LocalDatabasePath = Path.Combine(Folder, "cache")
        LocalDatabase.IsMobile = False
        LocalDatabase.ForceResync = False
        Dim Opened = Await LocalDatabase.OpenLocalDatabase(Customer.CustomerNo, False)
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        LocalDatabase.IsNewDatabase = False
    End Function

    <Fact>
    Public Async Function GroupMembershipSavedOnAPupilsCardIsStored() As Task
        Await PickDatabaseAsync()
        Dim Card As New ContactViewModel
        Card.SetRootViewModel(Card)
        Card.InitialiseViewModel()
        Dim GroupID = Guid.NewGuid
        Dim MemberID = Guid.NewGuid
        Dim Row As New LKGroupMemberModel With {.GroupMemberID = MemberID}
        Dim Member As New GroupMemberViewModel(Card.PupilActivityViewModelCollection, True, New GroupMemberModel With {.GroupMemberID = MemberID, .GroupID = GroupID, .PupilID = PupilID, .ServiceType = ServiceTypeID, .Status = "A", .VATCode = VATCodeID},
                                               New LKGroupMemberViewModel With {.LKGroupMemberModel = Row})

        Dim Saved = Await Member.SaveDataAsync()

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Assert.False(Member.Modified)
        Using Proxy As New GroupMemberProxy
            Dim Stored = Assert.Single((Await Proxy.GetGroupMemberModelListByPupilIDAsync(PupilID)).ModelList)
            Assert.Equal(New Guid?(GroupID), Stored.GroupID)
            Assert.Equal("A", Stored.Status)
        End Using
        ' The card's row shows the membership as saved.
        Assert.Equal("A", Row.Status)
        Assert.Equal(New Guid?(GroupID), Row.GroupID)
    End Function

    <Fact>
    Public Async Function StudyMembershipSavedOnAPupilsCardIsStored() As Task
        Await PickDatabaseAsync()
        Dim Card As New ContactViewModel
        Card.SetRootViewModel(Card)
        Card.InitialiseViewModel()
        Dim StudyID = Guid.NewGuid
        Dim Member As New StudyMemberViewModel(Card.PupilActivityViewModelCollection, True, New StudyMemberModel With {.StudyMember = Guid.NewGuid, .Study = StudyID, .PupilID = PupilID, .ServiceType = ServiceTypeID, .Status = "A", .VATCode = VATCodeID})

        Dim Saved = Await Member.SaveDataAsync()

        Assert.True(Saved.Success, Saved.ErrorContext?.Message)
        Assert.False(Member.Modified)
        Using Proxy As New StudyMemberProxy
            Dim Stored = Assert.Single((Await Proxy.GetStudyMemberModelListByPupilIDAsync(PupilID)).ModelList)
            Assert.Equal(New Guid?(StudyID), Stored.Study)
            Assert.Equal("A", Stored.Status)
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
