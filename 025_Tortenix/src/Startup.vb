Option Strict On
Option Explicit On

Imports System.Windows
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.ComponentModel
Imports Tortenix.WPF
Imports Tortenix.Core.WPF
Imports Tortenix.ViewModels
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.AttributeEditor.ViewModels
Imports Tortenix.Core
Imports System.Net.NetworkInformation

Module Startup
    ''' <summary>
    ''' Classic startup routine that will be called up by the Windows OS on launch.
    ''' </summary>
    <STAThread()> _
    Sub Main()
        DataProxy.TortenixBaseProxy.SetWebAccessDefaults(False)
        ' The Zendevio proxies take their web client from a factory; they get one client of their own.
        Dim ZendevioHttpClient As New Net.Http.HttpClient()
        Zendevio.DataProxy.ZendevioBaseProxy.SetWebAccessDefaults(Function() Task.FromResult(ZendevioHttpClient), False)

        'CATCH NETWORK STATE CHANGE AND UPDATE
        SetInternetConnection()
        ' Set the state once now, then re-check whenever a network address changes.
        AddHandler NetworkChange.NetworkAddressChanged, AddressOf AddressChangedCallback

        Bootstrapper.UIType = Bootstrapper.UITypeEnum.WPF
        ' The view models post their screen updates' ends to this thread's dispatcher (as Xperios'
        ' App_Startup hands them its context), which runs the splash and then the console.
        Bootstrapper.UIThread_Context = New System.Windows.Threading.DispatcherSynchronizationContext(System.Windows.Threading.Dispatcher.CurrentDispatcher)
        Bootstrapper.isDesignMode = System.ComponentModel.DesignerProperties.GetIsInDesignMode(New System.Windows.DependencyObject)
        Dim appBootstrapper As New WPFBootstrapper

        'WIRE UP INTERFACES TO CONCRETE, UI SPECIFIC IMPLEMENTATIONS
        Bootstrapper.Bind(Of Core.WPF.ICommandFactory, GenericCommand)()
        ' V5's view models ask for the command factory under 024's and 014's names of the same interface.
        Bootstrapper.Bind(Of Core.ICommandFactory, GenericCommand)()
        Bootstrapper.Bind(Of Xperios.Core.ICommandFactory, GenericCommand)()
        Bootstrapper.Bind(Of Xperios.Core.IZendevioAuthentication, Xperios.MSAL.ZendevioAuthentication)()
        Bootstrapper.Bind(Of IViewLoader, ViewLoader)()
        Bootstrapper.Bind(Of IHelpManager, HelpManager)()
        Bootstrapper.Bind(Of IStyleManager, StyleManager)()
        Bootstrapper.Bind(Of IVisualFactory, Insight.WPF.VisualFactory)()
        Bootstrapper.Bind(Of IInsightWindowLoader, Insight.WPF.InsightWindowLoader)()
        Bootstrapper.Bind(Of IIconProvider, TortenixIcons)()
        Bootstrapper.Bind(Of IPlatformHelper, PlatformHelper)()
        Bootstrapper.Bind(Of ISpreadsheetViewModel, SpreadsheetViewModel)()
        Bootstrapper.Bind(Of ISpreadsheetImportViewModel, SpreadsheetImportViewModel)()

        LoadSettings(ZendevioHttpClient)

        'SHOW THE SPLASH SCREEN
        Dim win As New winSplash()
        win.ShowDialog()
        ' DialogResult is a nullable Boolean, so only an explicit False stops start-up; Nothing
        ' carries on.
        If win.DialogResult = False Then Return

        Dim consoleView As WPF.ConsoleView = Nothing
        Try
            consoleView = New ConsoleView()
        Catch ex As Exception
            MessageBox.Show("Load Console" & Environment.NewLine & ex.Message, _
                "Fatal Error - Unable to start", _
                MessageBoxButton.OK)
            Return
        End Try
        consoleView.DataContext = EnsembleViewModel.ConsoleViewModel

        Try
            appBootstrapper.Run(consoleView)
        Catch ex As Exception
            MessageBox.Show("Startup" & Environment.NewLine & ex.Message, _
                        "Fatal Error - Unable to start", _
                        MessageBoxButton.OK)
        Finally
            ' Shutdown runs whether Run returns normally or throws.
            appBootstrapper.Shutdown()
        End Try
    End Sub

    ''' <summary>
    ''' V5's settings file beside the executable (Tortenix.Ensemble.Json, which also names the data
    ''' folder); its DataServerAddress, as Xperios' does, points the proxies at that server.
    ''' </summary>
    Private Sub LoadSettings(ZendevioHttpClient As Net.Http.HttpClient)
        Bootstrapper.PlatformHelper.LoadConfig("Ensemble")
        Dim DataServerAddress As String = Bootstrapper.PlatformHelper.TortenixConfigViewModel?.DataServerAddress
        If Not String.IsNullOrEmpty(DataServerAddress) Then
            DataProxy.TortenixBaseProxy.DataServerAddress = DataServerAddress
            ZendevioHttpClient.BaseAddress = New Uri(DataServerAddress)
        End If
    End Sub

    Private Sub AddressChangedCallback(sender As Object, e As EventArgs)
        SetInternetConnection()
    End Sub


    Private Sub SetInternetConnection()
        Dim ifaces As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
        Dim connected As Boolean = False
        For Each d As NetworkInterface In ifaces
            ' Only an interface that is up counts, and the Hyper-V virtual adapter is excluded by
            ' its description. Loopback interfaces fall through without setting the flag, so any
            ' other up interface means connected.
            If d.OperationalStatus = OperationalStatus.Up And d.Description <> "Hyper-V Virtual Ethernet Adapter" Then
                Select Case d.NetworkInterfaceType
                    Case NetworkInterfaceType.Loopback
                    Case Else
                        connected = True
                        Exit For
                End Select
            End If
        Next
        BaseProxy.InternetConnection = connected
        ' A live connection needs both an internet connection and the user not working offline.
        If BaseProxy.InternetConnection AndAlso Not BaseProxy.WorkOffline Then
            BaseProxy.LiveConnection = True
        Else
            BaseProxy.LiveConnection = False
        End If
        ' This also runs before the console exists, when ConsoleViewModel is still Nothing, so the
        ' toolbar refresh is skipped then.
        If Not EnsembleViewModel.ConsoleViewModel Is Nothing Then EnsembleViewModel.ConsoleViewModel.BroadcastRefreshToolbar()
    End Sub

End Module
