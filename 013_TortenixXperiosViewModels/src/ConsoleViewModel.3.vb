' Brings the console view model up after startup: notification parameters pick the display mode,
' the instance is marked initialised, then the local database is treated as open. Opening clears
' cached adverts, refreshes the user, flags the database open, may start a background sync, and
' runs post-open checks only for an existing database. Failures become a fatal error on the
' returned reply, and an outdated WebView2 adds a notification.
Imports Azure.Core

Imports VelneNor.SDK

Imports Tortenix.Xperios.Core

Partial Public Class ConsoleViewModel
    Inherits BaseViewModel
    Implements IConsoleViewModel, IHelpPopup

    Public Async Function InitialiseConsoleViewModelAsync() As Task(Of ServerReplyContext) Implements IConsoleViewModel.InitialiseConsoleViewModelAsync

        Dim Response As New ServerReplyContext

        ' ProcessNotificationParamsAsync returns False as written, so the display mode is always
        ' reset to Home here.
        If Await ProcessNotificationParamsAsync() = False Then
            XperiosViewModel.ConsoleViewModel.DisplayMode = ConsoleViewDisplayModeEnum.Home
        End If

        Initialised = True

        Return Await DatabaseConnectedAsync()

    End Function

    Private Async Function ProcessNotificationParamsAsync() As Task(Of Boolean)
        Dim CurrentParams = Me.NotificationParams
        Await Task.Delay(1)
        Return False
    End Function


    Private Async Function DatabaseConnectedAsync() As Task(Of ServerReplyContext)
        Dim Response As New ServerReplyContext

        Try
            AdvertsLoaded = Nothing

            Me.RefreshCurrentUser()

            'Tell the server the database is ready to be sync'ed
            Me.DatabaseIsOpen = True

            'If Background Threads are enabled, then start Database Sync Loop
            If Bootstrapper.RunBackgroundThreads = True Then
                ' The task is started without being awaited, so initialisation carries on while
                ' the sync loop runs.
                Task.Run(AddressOf Me.FireOffLocalDatabaseSyncTaskAsync)
            End If


            'Run post database initialisation actions (e.g. Check database version etc)
            If LocalDatabase.IsNewDatabase = False Then
                Response = Await RunPostLocalDatabaseOpenFunctionsAsync()
            End If


        Catch ex As Exception
            Response.SetFatalError("Initialise Console ViewModel", ex, "InitiaseViewModel", "")
        End Try


        'Check WebView2 version
        Dim WebView2Major As Integer
        ' Only the part before the first dot is parsed, so "128.0.2739.42" gives 128 and triggers
        ' the notice; a version that will not parse triggers it too.
        If Not Integer.TryParse(Split(XperiosViewModel.WebView2Version, ".")(0), WebView2Major) OrElse WebView2Major < 129 Then
            Me.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Message_Notification, $"Tortenix XPERIOS requires WebView2 V129.0.0.0 or later for HTML editing.  Your current version is {XperiosViewModel.WebView2Version}" & vbNewLine & "Plese ensure you have the latest version of Microsoft Edge Installed", "https://vendor.example/system-requirements", Nothing)
        End If

        Return Response

    End Function

    Public Async Function InitialTableSyncCompleteAsync() As Task(Of ServerReplyContext) Implements IConsoleViewModel.InitialTableSyncCompleteAsync
        'Run post database initialisation actions (e.g. Check database version etc)
        Return Await RunPostLocalDatabaseOpenFunctionsAsync()

    End Function




End Class
