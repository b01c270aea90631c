' Sets up the WPF application at startup. It fixes the culture to en-GB, binds interfaces to
' implementations in the Bootstrapper and loads the configuration, shutting down if that fails. It
' then builds two HttpClients whose proxy handler and base address come from that configuration,
' and gives the proxy layers functions that sign in and stamp a bearer token on them. Network
' address changes recompute an internet flag shared by two proxy base classes. The splash dialog
' must pass before the console window gets its data context and the WPF bootstrapper starts, and
' exit shuts that bootstrapper down.
Imports System.Globalization
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Net.NetworkInformation
Imports System.Threading
Imports System.Windows
Imports System.Windows.Markup
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Xperios.WPF

''' <summary>
''' Interaction logic for App.xaml
''' </summary>
Partial Public Class Application
    Inherits System.Windows.Application

    ''' <summary>
    ''' Created in App_Startup before either early shutdown path, so Application_Exit finds it set
    ''' on those paths as well.
    ''' </summary>
    Dim WPFBootstrapper As WPFBootstrapper

    Private Sub App_Startup(ByVal sender As Object, ByVal e As System.Windows.StartupEventArgs) Handles Me.Startup
        Dim culture As CultureInfo

        culture = New CultureInfo("en-GB")

        Thread.CurrentThread.CurrentCulture = culture
        Thread.CurrentThread.CurrentUICulture = culture
        CultureInfo.DefaultThreadCurrentCulture = culture
        CultureInfo.DefaultThreadCurrentUICulture = culture
        ' Setting the default thread cultures makes threads created later use en-GB too. WPF
        ' bindings format by the element Language property rather than the thread culture, so the
        ' metadata override is what applies en-GB in the UI. It may be overridden only once per
        ' type.
        FrameworkElement.LanguageProperty.OverrideMetadata(
            GetType(FrameworkElement),
            New FrameworkPropertyMetadata(XmlLanguage.GetLanguage(culture.IetfLanguageTag))
        )

        WPFBootstrapper = New WPFBootstrapper
        ' Startup runs on the UI thread, so this captures the dispatcher's context for later
        ' marshalling.
        Bootstrapper.UIThread_Context = System.Threading.SynchronizationContext.Current

        Bootstrapper.Bind(Of IZendevioAuthentication, Xperios.MSAL.ZendevioAuthentication)()
        Bootstrapper.Bind(Of ICommandFactory, Xperios.WPF.GenericCommand)()
        ' 043's base view models and the Zendevio ones ask for it under 024's name of the same interface.
        Bootstrapper.Bind(Of Core.ICommandFactory, Xperios.WPF.GenericCommand)()
        Bootstrapper.Bind(Of IErrorLogProxy, ErrorLogProxy)()
        Bootstrapper.Bind(Of IViewLoader, ViewLoader)()
        Bootstrapper.Bind(Of IHelpManager, HelpManager)()
        Bootstrapper.Bind(Of IStyleManager, StyleManager)()
        Bootstrapper.Bind(Of IVisualFactory, VisualFactory)()
        Bootstrapper.Bind(Of IInsightWindowLoader, InsightWindowLoader)()
        Bootstrapper.Bind(Of IIconProvider, XperiosIcons)()
        Bootstrapper.Bind(Of IPlatformHelper, PlatformHelper)()
        Bootstrapper.Bind(Of ISpreadsheetViewModel, SpreadsheetViewModel)()
        Bootstrapper.Bind(Of ISpreadsheetImportViewModel, SpreadsheetImportViewModel)()
        Bootstrapper.Bind(Of IExcelManager, ExcelManager)()
        ' A factory delegate is bound here instead of a type, so callers pass the parent view
        ' model to get a new ImageManagerViewModel.
        Bootstrapper.Bind(Of Func(Of IUpdateableViewModel, IImageManagerViewModel))(Function(Parent) New ImageManagerViewModel(Parent))
        Bootstrapper.Bind(Of Xperios.Core.IOAuthentication, Xperios.MSAL.OAuthentication)()

        ' The configuration must load before httpClientHandler and the DataServerAddress lookup
        ' below read its proxy and server settings.
        If Not Bootstrapper.PlatformHelper.LoadConfig().Success Then
            System.Windows.Application.Current.Shutdown()
            Exit Sub
        End If

        ProxyHelper.DataProxyAssembly = GetType(AcademicYearProxy).Assembly

        XperiosLanguage.ViewModelAssembly = GetType(AcademicYearViewModel).Assembly

        ' httpClientHandler builds a new handler on each call, so the two clients do not share
        ' one. Requests time out after one minute.
        Dim webClient As HttpClient = New HttpClient(httpClientHandler) With {
          .Timeout = TimeSpan.FromMinutes(1)
      }
        ' The Zendevio proxies pick their own server, so they get a client of their own.
        Dim zendevioClient As New HttpClient(httpClientHandler) With {.Timeout = TimeSpan.FromMinutes(1)}
        ' A client that already has an address keeps it, so the setting points every proxy at that server.
        Dim DataServerAddress = Bootstrapper.PlatformHelper.TortenixConfigViewModel.DataServerAddress
        ' An empty or missing address leaves BaseAddress unset. A non-absolute string makes New
        ' Uri throw.
        If Not String.IsNullOrEmpty(DataServerAddress) Then
            webClient.BaseAddress = New Uri(DataServerAddress)
            zendevioClient.BaseAddress = New Uri(DataServerAddress)
        End If

        ' Each call signs in again and overwrites the Authorization header on this one shared
        ' client. Both Xperios proxy layers (039 and the shared 054) and the Zendevio proxies need it.
        TortenixBaseProxy.SetWebAccessDefaults(Function() ConfigureHttpClientAsync(webClient))
        Xperios.Shared.DataProxy.TortenixBaseProxy.SetWebAccessDefaults(Function() ConfigureHttpClientAsync(webClient))
        Zendevio.DataProxy.ZendevioBaseProxy.SetWebAccessDefaults(Function() ConfigureHttpClientAsync(zendevioClient))
        ' Sets the flag once at startup, because the handler added next runs only when an address
        ' changes.
        SetInternetConnection()

        AddHandler NetworkChange.NetworkAddressChanged, AddressOf AddressChangedCallback

        EventManager.RegisterClassHandler(GetType(Window), FrameworkElement.LoadedEvent, New RoutedEventHandler(AddressOf OnAnyWindowLoaded))

        ' Initialization and startup code
        MainWindow = New Xperios.WPF.ConsoleView

        Dim SplashScreen As New winSplash
        SplashScreen.ShowDialog()
        ' DialogResult is a nullable Boolean. If the splash closes without setting it, the
        ' comparison yields Nothing, which If treats as not true, so startup continues unless
        ' QuitStartup is set.
        If SplashScreen.DialogResult = False OrElse XperiosViewModel.QuitStartup Then
            System.Windows.Application.Current.Shutdown()
            Exit Sub
        End If

        MainWindow.DataContext = XperiosViewModel.ConsoleViewModel


        WPFBootstrapper.StartUp(True)
    End Sub


#Region "Ssync Support"

    Public Function httpClientHandler() As HttpClientHandler
        If Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost = "" Then
            Return New HttpClientHandler() With {
     .UseDefaultCredentials = True} 'NetworkCredentials are null to use the default credentials from the OS.

        ElseIf Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost = "bypass" Then
            Return New HttpClientHandler() With {
     .UseProxy = False, .Proxy = Nothing}
        Else
            Return New HttpClientHandler() With {
      .Credentials = New NetworkCredential(
        Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyUsername,
        Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyPassword),
      .UseProxy = True,
      .Proxy = New WebProxy() With {
         .Credentials = New NetworkCredential(
         Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyUsername,
         Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyPassword),
         .Address = New System.Uri("http://" & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost & ":" & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyPort)
       }
    }

        End If
    End Function



#End Region

    Private Sub AddressChangedCallback(ByVal sender As Object, ByVal e As EventArgs)
        SetInternetConnection()
    End Sub

    ''' <summary>
    ''' The flag is true once any interface is Up, is not loopback and does not have exactly the
    ''' excluded Hyper-V description. Both base proxies get the same value, and the toolbar
    ''' refreshes only once the console view model exists.
    ''' </summary>
    Private Sub SetInternetConnection()
        Dim UpAndRunning As Boolean
        Dim interfaces = NetworkInterface.GetAllNetworkInterfaces()
        UpAndRunning = False
        For Each i As NetworkInterface In interfaces
            If i.OperationalStatus = OperationalStatus.Up And i.Description <> "Hyper-V Virtual Ethernet Adapter" Then
                Select Case i.NetworkInterfaceType
                    Case NetworkInterfaceType.Loopback

                    Case Else
                        UpAndRunning = True
                        Exit For
                End Select
            End If
        Next

        BaseProxy.InternetConnection = UpAndRunning
        ' The shared proxies (054's cache, sync and connection check) wait on 024's flag.
        Core.BaseProxy.InternetConnection = UpAndRunning
        XperiosViewModel.ConsoleViewModel?.BroadcastRefreshToolbar()
    End Sub

    Private Sub Application_Exit(sender As Object, e As ExitEventArgs) Handles Me.[Exit]
        WPFBootstrapper.Shutdown()
    End Sub

    Private Sub OnAnyWindowLoaded(sender As Object, e As RoutedEventArgs)
    End Sub

    ''' <summary>
    ''' Resolves the authentication service on each call and returns the same client instance it was
    ''' given, after signing in and setting its header.
    ''' </summary>
    Private Async Function ConfigureHttpClientAsync(HttpClient As HttpClient) As Task(Of HttpClient)
        Dim ZendevioAuthentication As IZendevioAuthentication = Bootstrapper.Resolve(Of IZendevioAuthentication)()

        ' Runs before the token is read, so ZendevioClaim reflects the sign-in that just finished.
        Await ZendevioAuthentication.SignInAsync(Nothing)

        HttpClient.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", ZendevioAuthentication.ZendevioClaim.AccessToken)

        Return HttpClient
    End Function


End Class
