Imports System.IO
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.ViewModels
Imports Xunit

' V5's record cards (049) on a department: the card's lookup row comes from V5's local cache (045
' LocalDatabase, the rows its sync brings from the data server), and a changed card that the
' console moves away from asks whether to save, and on Yes sends the record to V5's data service
' (here the data server's stand-in, StandInServer). The debtor picker's list reads the same cache.
<Collection("LocalDatabase")>
Public Class V5CardTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-v5card-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly WasDesignMode As Boolean = Bootstrapper.IsDesignMode
    Private ReadOnly RanBackgroundThreads As Boolean = Bootstrapper.RunBackgroundThreads
    Private ReadOnly WasOffline As Boolean = Tortenix.Core.BaseProxy.WorkOffline
    Private ReadOnly HadInternet As Boolean = Tortenix.Core.BaseProxy.InternetConnection
    Private ReadOnly Console As ConsoleViewModel = EnsembleViewModel.ConsoleViewModel
    Private ReadOnly DatabaseManager As DatabaseManagerViewModel = EnsembleViewModel.DatabaseManagerViewModel

    Public Sub New()
        Bootstrapper.IsDesignMode = False
        Bootstrapper.RunBackgroundThreads = False
        ' As V5's splash opens the one database: its local cache.
        Dim Opened = LocalDatabase.OpenLocalDatabase(300000 + New Random().Next(1, 99999), False, Folder)
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        LocalDatabase.IsNewDatabase = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        LocalDatabase.CloseLocalDatabase()
        TortenixBaseProxy.DataServerAddress = ""
        ProxyHelper.CustomerAPIKey = ""
        TortenixBaseProxy.SetWebAccessDefaults(False)
        Tortenix.Core.BaseProxy.WorkOffline = WasOffline
        Tortenix.Core.BaseProxy.InternetConnection = HadInternet
        Bootstrapper.PlatformHelper = Nothing
        EnsembleViewModel.ConsoleViewModel = Console
        EnsembleViewModel.DatabaseManagerViewModel = DatabaseManager
        Bootstrapper.RunBackgroundThreads = RanBackgroundThreads
        Bootstrapper.IsDesignMode = WasDesignMode
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

    Private Shared Async Function CacheAsync(ParamArray Departments As syncDepartmentModel()) As Task
        Using Proxy As New DepartmentProxy
            Dim Cached = Await Proxy.UpdateDepartmentListToSyncAsync(True, Departments.ToList())
            Assert.True(Cached.Success, Cached.ErrorContext?.Message)
        End Using
    End Function

    <Fact>
    Public Async Function DepartmentCardLooksUpItsOwnRow() As Task
        Dim Strings As New syncDepartmentModel With {.Department = Guid.NewGuid, .DepartmentDsc = "Strings"}
        Await CacheAsync(New syncDepartmentModel With {.Department = Guid.NewGuid, .DepartmentDsc = "Brass"}, Strings)
        Dim Card As New DepartmentViewModel With {.ID = Strings.Department}

        Dim Found = Await CType(Card, IRecordCardBaseViewModel).GetLookupItemAsync()

        Assert.True(Found.Success, Found.ErrorContext?.Message)
        Dim Row = Assert.IsType(Of LKDepartmentViewModel)(Card.LKViewModel)
        Assert.Equal("Strings", Row.DepartmentDsc)
        Assert.Equal(Strings.Department, Card.ID)
    End Function

    ''' <summary>
    ''' The debtor picker's list (LKDebtorViewModelCollection.vmFilteredLK, as winAddPupilToActivity
    ''' binds it) with more debtors matching the typed account number than LookupTakeNo: it lists the
    ''' first by name, though the cache reads "de Souza" after "Young".
    ''' </summary>
    <Fact>
    Public Async Function DebtorListShowsTheFirstDebtorsByName() As Task
        Dim Names = {"Adams", "Young", "de Souza"}
        Using Contacts As New ContactProxy, Debtors As New DebtorProxy
            For i = 0 To Names.Length - 1
                Dim ID = Guid.NewGuid
                Assert.True((Await Contacts.UpdateContactToSyncAsync(True, New syncContactModel With {.ContactID = ID, .Individual = True, .ContactName = "Sam " & Names(i), .Title = "", .FirstName = "Sam", .MiddleName = "", .LastName = Names(i), .KnownAs = "",
                    .Email = "", .WorkEmail = "", .WebSiteURL = "", .LandLine1 = "", .LandLine2 = "", .Mobile1 = "", .Mobile2 = "", .AddressLine1 = "", .AddressLine2 = "", .Town = "", .County = "", .PostCode = "", .CountryCode = "", .Notes = "", .Tags = ""})).Success)
                Assert.True((Await Debtors.UpdateDebtorToSyncAsync(True, New syncDebtorModel With {.Debtor = ID, .AccountNo = "H00" & (i + 1), .DebtorStatus = "A", .DebtAllowanceNotes = "", .DDSortCode = "", .DDAccountNo = "", .DDAccountName = "", .DDRef = ""})).Success)
            Next
        End Using
        Dim TakeNo = EnsembleViewModel.LookupTakeNo
        EnsembleViewModel.LookupTakeNo = 2
        Try
            Dim List As New LKDebtorViewModelCollection With {.LKFilter = "H00"}

            ' The first read starts the load; the list shows once it is loaded.
            Dim Shown = List.vmFilteredLK
            Dim Deadline = Date.Now.AddSeconds(30)
            Do While Shown Is Nothing
                Assert.True(Date.Now < Deadline, "The debtor list did not load")
                Await Task.Delay(50)
                Shown = List.vmFilteredLK
            Loop
            Assert.Equal({"Adams", "de Souza"}, Shown.Select(Function(x) x.LastName).ToArray())
        Finally
            EnsembleViewModel.LookupTakeNo = TakeNo
        End Try
    End Function

    <Fact>
    Public Async Function ChangedCardSavesToTheDataServiceWhenTheUserAnswersYes() As Task
        Dim Platform As New TestPlatform
        Bootstrapper.PlatformHelper = CType(Platform.GetTransparentProxy(), IPlatformHelper)
        Tortenix.Core.BaseProxy.InternetConnection = True
        ' The data server's stand-in, V5's proxies pointed at it as its settings point them, and a
        ' customer's database there (its key in the master database) holding the department.
        Using Server As New StandInServer(Path.Combine(Folder, "server"))
            TortenixBaseProxy.SetWebAccessDefaults(False)
            TortenixBaseProxy.DataServerAddress = Server.Address
            Dim Customer As New CustomerModel With {.CustomerID = Guid.NewGuid, .CustomerNo = 300301, .APIKey0 = Guid.NewGuid}
            Assert.True((Await New CustomerProxy().UpdateCustomerAsync(Customer, True)).Success)
            ProxyHelper.CustomerAPIKey = Customer.APIKey0.ToString.ToUpper
            Dim Model As New DepartmentModel With {.Department = Guid.NewGuid, .DepartmentDsc = "Strings"}
            Assert.True((Await New DepartmentProxy().UpdateDepartmentAsync(Model)).Success)
            Await CacheAsync(New syncDepartmentModel With {.Department = Model.Department, .DepartmentDsc = "Strings"})
            ' The console as winSplash makes it, with the card in its display container as
            ' DisplayRecordCardView puts it there.
            EnsembleViewModel.DatabaseManagerViewModel = New DatabaseManagerViewModel
            EnsembleViewModel.ConsoleViewModel = New ConsoleViewModel
            Dim Container As New CollectionDisplayContainerViewModel With {.DisplayPanelCollectionViewModel = New DisplayPanelCollectionViewModel}
            EnsembleViewModel.ConsoleViewModel.CollectionDisplayContainerViewModel = Container
            Dim Card As New DepartmentViewModel With {.ItemModel = Model}
            Card.Modified = False
            Container.DisplayPanelCollectionViewModel.AddPanel(New CardView, Card)
            Card.DepartmentDsc = "Strings and Harp"

            ' The console moves on (another menu entry): a changed card asks first.
            Assert.True(Container.UpdateRequired())

            Assert.Equal("Would you like to save changes?", Assert.Single(Platform.Questions))
            ' The card's save ends by accepting its model's changes.
            Dim Deadline = Date.Now.AddSeconds(30)
            Do While Model.IsAddedOrModifiedOrDeleted
                Assert.True(Date.Now < Deadline, "The card's save did not finish")
                Await Task.Delay(50)
            Loop
            Dim Read = Await New DepartmentProxy().GetDepartmentAsync(Model.Department)
            Assert.True(Read.Success, Read.ErrorContext?.Message)
            Assert.Equal("Strings and Harp", Read.Model.DepartmentDsc)
        End Using
    End Function

    ''' <summary>
    ''' The record card's view in the console's display panel.
    ''' </summary>
    Private NotInheritable Class CardView
        Implements IDisplayPanelChild

        Public Sub SetDataContext(ViewModel As Object) Implements IDisplayPanelChild.SetDataContext
        End Sub
    End Class

    ''' <summary>
    ''' The platform's UI calls (026's WPF PlatformHelper in V5): the user answers Yes (1) to a
    ''' question that offers Cancel; no other call is made on this path.
    ''' </summary>
    Private Class TestPlatform
        Inherits RealProxy

        Public ReadOnly Questions As New List(Of String)

        Public Sub New()
            MyBase.New(GetType(IPlatformHelper))
        End Sub

        Public Overrides Function Invoke(Message As IMessage) As IMessage
            Dim Method = CType(Message, IMethodCallMessage)
            If Method.MethodName = NameOf(IPlatformHelper.Question) AndAlso Method.ArgCount = 3 Then
                Questions.Add(CStr(Method.Args(1)))
                Return New ReturnMessage(1, Nothing, 0, Method.LogicalCallContext, Method)
            End If
            Return New ReturnMessage(New NotSupportedException(Method.MethodName), Method)
        End Function
    End Class

End Class
