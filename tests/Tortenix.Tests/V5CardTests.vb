Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports System.Threading
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Tortenix.ViewModels
Imports Xunit

' V5's record cards (049) on a department: the card's lookup row comes from V5's local cache (045
' LocalDatabase, the rows its sync brings from the data server), and a changed card that the
' console moves away from asks whether to save, and on Yes sends the record to V5's data service.
' V5's proxies call the service's own address through one shared client; here that client hands
' the calls to a local stand-in of the service.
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

    <Fact>
    Public Async Function ChangedCardSavesToTheDataServiceWhenTheUserAnswersYes() As Task
        Dim Platform As New TestPlatform
        Bootstrapper.PlatformHelper = CType(Platform.GetTransparentProxy(), IPlatformHelper)
        Dim Service As New DataServiceStandIn
        V5Client.HandTo(Service)
        Tortenix.Core.BaseProxy.WorkOffline = False
        Tortenix.Core.BaseProxy.InternetConnection = True
        Dim Model As New DepartmentModel With {.Department = Guid.NewGuid, .DepartmentDsc = "Strings"}
        Model.AcceptAllChanges()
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
        Dim Deadline = Date.Now.AddSeconds(30)
        Dim Saved As (Path As String, Body As String) = Nothing
        Do Until Service.Saves.TryPeek(Saved)
            Assert.True(Date.Now < Deadline, "No save reached the data service")
            Await Task.Delay(50)
        Loop
        Assert.EndsWith("/api/Department/UpdateDepartmentAsync", Saved.Path)
        Assert.Contains("""DepartmentDsc"":""Strings and Harp""", Saved.Body)
        Assert.Contains(Model.Department.ToString, Saved.Body)
    End Function

    ''' <summary>
    ''' Stands in for V5's data service: records each call that carries a record and answers every
    ''' call as the service does when it succeeds.
    ''' </summary>
    Private NotInheritable Class DataServiceStandIn
        Inherits HttpMessageHandler

        Public ReadOnly Saves As New Concurrent.ConcurrentQueue(Of (Path As String, Body As String))

        Protected Overrides Async Function SendAsync(Request As HttpRequestMessage, Token As CancellationToken) As Task(Of HttpResponseMessage)
            If Request.Content IsNot Nothing Then Saves.Enqueue((Request.RequestUri.AbsolutePath, Await Request.Content.ReadAsStringAsync()))
            Return New HttpResponseMessage(HttpStatusCode.OK) With {.Content = New StringContent("{""Success"":true}")}
        End Function
    End Class

    ''' <summary>
    ''' V5's proxies share one web client (TortenixBaseProxy's); this hands its calls to the stand-in.
    ''' </summary>
    Private NotInheritable Class V5Client
        Inherits TortenixBaseProxy

        Public Shared Sub HandTo(Service As HttpMessageHandler)
            TortenixHttpClient = New HttpClient(Service)
        End Sub
    End Class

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
