Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.ViewModels
Imports Tortenix.WPF

''' <summary>
''' V5's splash window, which Startup.vb opens with ShowDialog before the console (025's own
''' winSplash is the current program's). It creates EnsembleViewModel's database manager and
''' console view models, checks for updates and opens the database, then sets DialogResult from a
''' background task: True carries on to the console, False stops because the updater was started
''' or start-up failed.
''' </summary>
Public Class winSplash

    Private Sub winSplash_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

        ' The console's constructor hands the database manager its cancel action, so the manager
        ' comes first.
        EnsembleViewModel.DatabaseManagerViewModel = New DatabaseManagerViewModel
        EnsembleViewModel.ConsoleViewModel = New ConsoleViewModel

        ' Under a debugger no update check is made.
        Dim CheckForUpdates As Boolean = Not Debugger.IsAttached

        Task.Run(Async Function()

                     If CheckForUpdates Then
                         Try
                             Await UpdateManager.CheckForUpdate.ConfigureAwait(False)
                         Catch ex As Exception
                             Dispatcher.Invoke(Sub() DialogResult = False)
                             Exit Function
                         End Try

                         If UpdateManager.UpdateAvailable Then
                             ' UpdateManager keeps the updater beside this executable.
                             Dim procApp = IO.Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location), "Tortenix.Updater.exe")
                             Try
                                 Process.Start(procApp)
                             Catch ex As Exception
                                 MsgBox("Failed to Start Update - " & procApp & " - " & ex.Message)
                             End Try
                             Dispatcher.Invoke(Sub() DialogResult = False)
                             Exit Function
                         End If
                     End If

                     Dim DatabaseManager = EnsembleViewModel.DatabaseManagerViewModel
                     Dim ServerReply As ServerReplyContext
                     Try
                         ' Lists the local databases and, online, signs in and adds the server's.
                         ServerReply = Await DatabaseManager.InitialiseDatabaseManagerViewModel
                     Catch ex As Exception
                         ServerReply = New ServerReplyContext
                         ServerReply.SetFatalError("Initialise Database Manager", ex, "winSplash_Loaded")
                     End Try
                     If Not ServerReply.Success Then
                         Dispatcher.Invoke(Sub() DialogResult = False)
                         Exit Function
                     End If

                     ' One database is opened at once; with more the console asks which, with none
                     ' it offers to register one.
                     Select Case DatabaseManager.DatabaseConnections.Count
                         Case 1
                             ' Offline the console asks for the PIN before the local database opens.
                             If BaseProxy.LiveConnection Then ServerReply = Await DatabaseManager.ValidateDataConnection
                             If ServerReply.Success Then ServerReply = Await EnsembleViewModel.ConsoleViewModel.InitialiseConsoleViewModel
                             If Not ServerReply.Success Then
                                 Dim Reply = ServerReply
                                 Dispatcher.Invoke(Sub()
                                                       Bootstrapper.PlatformHelper.DisplayErrorMessage("Connecting to Database", Reply.ErrorContext, False)
                                                       DialogResult = False
                                                   End Sub)
                                 Exit Function
                             End If
                         Case > 1
                             EnsembleViewModel.ConsoleViewModel.DisplayMode = ConsoleViewModel.DisplayModeEnum.SelectDatabase
                         Case Else
                             EnsembleViewModel.ConsoleViewModel.SetViewToRegisterDatabase()
                     End Select

                     Dispatcher.Invoke(Sub() DialogResult = True)

                 End Function)

    End Sub

End Class
