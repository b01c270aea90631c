Option Explicit On

Imports System.Windows
Imports System.Windows.Media.Animation
Imports Tortenix.Xperios
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels
Imports Tortenix.Xperios.WPF


''' <summary>
''' Splash window that decides what happens after start-up. It sets DialogResult from a background
''' task, so it must be opened with ShowDialog. True means carry on to the console, database
''' selection or registration (with more than one database, or none, after the database manager's
''' window). False means stop: an update was launched, initialisation failed or that window was
''' cancelled.
''' </summary>
Public Class winSplash
    Private UpdateProcessed As Boolean = False
    Private Assembly As Reflection.Assembly

    Public ReadOnly Property ProductImageStream As IO.Stream
        Get
            ' Called on every read of the binding. The resource name is the assembly name plus
            ' ".XperiosProductImage.png". If no such resource exists, the stream is Nothing and
            ' the image stays blank.
            Assembly = Assembly.GetExecutingAssembly
            Return Me.Assembly.GetManifestResourceStream(Me.Assembly.GetName.Name & ".XperiosProductImage.png")
        End Get
    End Property

    Public ReadOnly Property ProductSlogan As String
        Get
            Return "Setting a New Standard for Tuition Management"
        End Get
    End Property

    Private Sub winSplash_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

        ' Production is the default. The "local" switch below may override it, so this must run
        ' before the argument loop.
        Xperios.Shared.DataProxy.ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.Production
        Bootstrapper.IsDesignMode = False

        ' Dummy Values for now
        If Debugger.IsAttached Then Bootstrapper.InTestMode = True

        ' Set the App Mode
        XperiosViewModel.IsUpdatingAvailable = Not Debugger.IsAttached
        ' Under a debugger, update checks and the help popup are off by default. The
        ' "checkforupdates" and "showhelppopup" switches turn them back on.
        Bootstrapper.ShowHelpPopup = Not Debugger.IsAttached

        ' Switches are separated by single spaces and matched as whole words, ignoring case.
        ' Repeated spaces give empty entries that match nothing. Unknown words are ignored.
        Dim Args = Split(Command, " ")

        For Each Arg In Args
            If Arg.Equals("local", StringComparison.CurrentCultureIgnoreCase) Then
                ' Force Local Database to be selected by Default   
                Xperios.Shared.DataProxy.ProxyHelper.DataMgrInstance = DataMgrInstanceEnum.Local
            ElseIf Arg.Equals("checkforupdates", StringComparison.CurrentCultureIgnoreCase) Then
                ' Force Updates to always be checked for
                XperiosViewModel.IsUpdatingAvailable = True
            ElseIf Arg.Equals("showids", StringComparison.CurrentCultureIgnoreCase) Then
                ' Force Showing IDs for Development Reasons only
                Bootstrapper.InShowIDsMode = True
            ElseIf Arg.Equals("notasks", StringComparison.CurrentCultureIgnoreCase) Then
                ' Force NO background call backs
                Bootstrapper.RunBackgroundThreads = False
            ElseIf Arg.Equals("noadmin", StringComparison.CurrentCultureIgnoreCase) Then
                ' Force NO Administration Mode
                Bootstrapper.InNoAdminMode = True
            ElseIf Arg.Equals("test", StringComparison.CurrentCultureIgnoreCase) Then
                ' Force Test Mode
                Bootstrapper.InTestMode = True
            ElseIf Arg.Equals("showhelppopup", StringComparison.CurrentCultureIgnoreCase) Then
                Bootstrapper.ShowHelpPopup = True
            ElseIf Arg.Equals("update", StringComparison.CurrentCultureIgnoreCase) Then
                ' Set when this run processes an update. It skips the intro animation and the
                ' update check.
                UpdateProcessed = True
            End If
        Next

        Xperios.ViewModels.XperiosViewModel.DatabaseManagerViewModel = New ViewModels.DatabaseManagerViewModel
        Xperios.ViewModels.XperiosViewModel.DatabaseManagerViewModel.ShowSupportAction = Sub()
                                                                                             Dispatcher.Invoke(Sub()
                                                                                                                   Dim SupportWindow As New winSupportOptions With {.DataContext = XperiosViewModel.DatabaseManagerViewModel}
                                                                                                                   XperiosViewModel.DatabaseManagerViewModel.CloseAction = Sub() SupportWindow.Close()
                                                                                                                   SupportWindow.ShowDialog()
                                                                                                               End Sub)
                                                                                         End Sub

        ' In test mode, Staging is used unless LocalDirect is set.
        If Bootstrapper.InTestMode AndAlso Not XperiosViewModel.DatabaseManagerViewModel.LocalDirect Then XperiosViewModel.DatabaseManagerViewModel.Staging = True

        Dim LogFolder = XperiosViewModel.LogFolder

        Try
            Dim Folder As New System.IO.DirectoryInfo(LogFolder)
            If Not Folder.Exists Then Folder.Create()
            ' Deletes logs created more than 7 days ago. The whole loop is in one Try, so one file
            ' that can't be deleted stops the rest silently.
            For Each Log In Folder.GetFiles.Where(Function(x) x.CreationTime < Now.AddDays(-7))
                Log.Delete()
            Next
        Catch ex As Exception
            ' Ignore

        End Try

        Try
            ' The name holds a two-digit year, then month, day, 24-hour time and seconds, so the
            ' logs sort in time order. A second start within the same second opens the same file
            ' and overwrites it.
            Bootstrapper.LogFileWriter = New IO.StreamWriter(IO.Path.Combine(LogFolder, String.Format("Xperios_{0:yyMMddHHmmss}.log", Now)))
            Bootstrapper.LogFileWriter.WriteLine(Now.ToString & " - Starting")
        Catch ex As Exception
            ' Logging continues to a writer that discards its output
            Bootstrapper.LogFileWriter = New IO.StreamWriter(IO.Stream.Null)
        End Try
        Bootstrapper.LogFileWriter.Flush()

        ' Storyboard1 fades in the 15 boxes 0.08s apart. The last box ends at 1.12 + 0.25 = 1.37s,
        ' and the slogan ends at 1.40 + 0.40 = 1.80s, when Completed fires.
        Dim Swoosh = DirectCast(Me.FindResource("Storyboard1"), Storyboard)
        Dim Swoosh2 = DirectCast(Me.FindResource("Storyboard2"), Storyboard)
        Dim Swoosh3 = DirectCast(Me.FindResource("Storyboard3"), Storyboard)
        Dim Ready As Boolean = False
        ' Ready is polled below. It is only waited on when Storyboard1 was begun, because the
        ' "update" switch skips both the animation and the wait.
        AddHandler Swoosh.Completed, Sub(Storyboard, StoryboardEventArgs)
                                         Ready = True
                                     End Sub
        ' Boxes fade out over 0.42 + 0.15 = 0.57s, then the image and slogan fade over 0.30s.
        AddHandler Swoosh2.Completed, Sub(Storyboard, StoryboardEventArgs)
                                          Swoosh3.Begin()
                                      End Sub

        ' Don't show splash screens if updating
        If Not UpdateProcessed Then Swoosh.Begin()

        ' Keeps track of whether an update has been checked
        Dim updatesRequired = False

        ' If the application is updating then make sure that the expensive code 
        ' to connect to a database etc. doesn't run
        ' Ensure that Check For Updates is Asynchronous 
        ' >> Always return a value so this can be handled synchronously (avoiding silly delays)
        Task.Run(Async Function()

                     Bootstrapper.LogFileWriter.WriteLine(Now.ToString & " - XperiosViewModel.IsUpdatingAvailable " & CStr(XperiosViewModel.IsUpdatingAvailable))

                     ' With updates disabled, this skips straight to database set-up, leaving the
                     ' intro on screen with no fade-out.
                     If XperiosViewModel.IsUpdatingAvailable Then

                         ' Handle when we are checking for updates
                         If UpdateProcessed Then
                             Try
                                 Dispatcher.Invoke(Sub() Swoosh3.Begin())
                             Catch ex As Exception
                                 ' Ignore
                             End Try
                         Else
                             Dim newProxy = New Xperios.Shared.DataProxy.ConnectionManagerProxy

                             ' Complete Check For Updates and Login Together
                             Try
                                 Bootstrapper.LogFileWriter.WriteLine(Now.ToString & " - CheckForUpdateAsync")
                                 ' The result is read through UpdateManager.UpdateAvailable. Any
                                 ' exception closes the splash with False. After
                                 ' ConfigureAwait(False) this runs on a pool thread, so the UI is
                                 ' only touched through Dispatcher.
                                 Dim ServerReply = Await Xperios.ViewModels.UpdateManager.CheckForUpdateAsync.ConfigureAwait(False)
                             Catch ex As Exception
                                 Dispatcher.Invoke(Sub() DialogResult = False)
                                 Exit Function
                             End Try

                             ' Adds a delay with the splash screen displayed. We should probably record this as a metric in the future
                             Do Until Ready
                                 ' Holds the splash until the intro finishes, checking every
                                 ' 150ms.
                                 Await Task.Delay(150)
                             Loop

                             If UpdateManager.UpdateAvailable Then

                                 Dim procApp = Reflection.Assembly.GetExecutingAssembly.Location
                                 ' The match is case-sensitive. For example,
                                 ' "C:\src\Tortenix\bin\Tortenix.exe" loses three segments and
                                 ' becomes "C:\src\Tortenix.Xperios.Updater\bin\".
                                 If procApp.EndsWith("\bin\Tortenix.exe") Then
                                     procApp = procApp.Substring(0, procApp.LastIndexOf("\"))
                                     procApp = procApp.Substring(0, procApp.LastIndexOf("\"))
                                     procApp = procApp.Substring(0, procApp.LastIndexOf("\"))
                                     procApp &= "\Tortenix.Xperios.Updater\bin\"
                                 Else
                                     ' Otherwise the updater is expected in the same folder as
                                     ' this executable.
                                     procApp = procApp.Substring(0, procApp.LastIndexOf("\"))
                                 End If

                                 Try
                                     ' Only these switches are passed on. Any non-Production
                                     ' instance, including "local", is passed as "staging".
                                     Dim NewArgs As String = ""
                                     If Bootstrapper.InNoAdminMode Then NewArgs &= "noadmin "
                                     If Bootstrapper.InShowIDsMode Then NewArgs &= "showids "
                                     If Not Bootstrapper.RunBackgroundThreads Then NewArgs &= "notasks "
                                     If Xperios.Shared.DataProxy.ProxyHelper.DataMgrInstance <> DataMgrInstanceEnum.Production Then NewArgs &= "staging "
                                     If Bootstrapper.InTestMode Then NewArgs &= "test "

                                     Dim Info As New ProcessStartInfo With {.FileName = procApp & "\Tortenix.Xperios.UpdaterX64.exe", .WindowStyle = ProcessWindowStyle.Hidden, .UseShellExecute = True, .Arguments = NewArgs}
                                     Process.Start(Info)

                                 Catch ex As Exception
                                     MsgBox("Failed to Start Reconfiguration - " & procApp & "\Tortenix.Xperios.UpdaterX64.exe - " & ex.Message)
                                 End Try

                                 ' The splash closes with False whether or not the updater
                                 ' started.
                                 Dispatcher.Invoke(Sub() DialogResult = False)
                                 Exit Function
                             End If
                         End If

                         ' Finish our splash screen
                         Try
                             Dispatcher.Invoke(Sub() Swoosh2.Begin())
                         Catch ex As Exception
                             ' In some cases MainWindow will display whilst we are executing this code
                         End Try

                     End If

                     Bootstrapper.LogFileWriter.WriteLine(Now.ToString & " - updatesRequired " & CStr(updatesRequired))

                     If updatesRequired Then Exit Function

                     ' Created before database set-up because every branch below sets up its view.
                     XperiosViewModel.ConsoleViewModel = New ConsoleViewModel

                     Try
                         ' The ViewModel looks through Environment variables to see if the ConnectionProvider file
                         ' has been specified. In future versions we will present the ability to register via the GUI.
                         Dim ServerReply = Await XperiosViewModel.DatabaseManagerViewModel.InitialiseDatabaseManagerViewModelAsync
                         If Not ServerReply.Success Then
                             Dispatcher.Invoke(Sub() DialogResult = False)
                             Exit Function
                         End If
                     Catch ex As Exception
                         MsgBox("Debug: InitialiseDatabaseManagerViewModelAsync Exception " & ex.Message)
                         Dispatcher.Invoke(Sub() DialogResult = False)
                         Exit Function
                     End Try

                     ' At this point we have decided whether we need to use the Database Manager to discover which database to connect to.
                     ' There are two options here -> 
                     '       1. Go straight to the database selection screen and then open selected database (we don't know which database to open)
                     '       2. Attempt to connect to the assumed database, if successful then go to the console screen.
                     Select Case XperiosViewModel.DatabaseManagerViewModel.DatabaseConnections.Count
                         Case 1
                             Try
                             ' Attempt to connect to the only existing database
                             Dim ServerReply = Await XperiosViewModel.DatabaseManagerViewModel.ValidateDataConnectionAsync.ConfigureAwait(False)
                             ' Check if connection succeeded
                             If Not ServerReply.Success Then
                                 ' No connection made, report the error
                                 Dispatcher.Invoke(Sub()
                                                       Call New PlatformHelper().WPF_DisplayErrorMessage("Connecting to Database", ServerReply.ErrorContext, False)
                                                       DialogResult = False
                                                   End Sub)
                                 Exit Function
                             Else
                                 ' Connection made
                                 ServerReply = Await XperiosViewModel.ConsoleViewModel.InitialiseConsoleViewModelAsync
                                 If Not ServerReply.Success Then
                                     Dispatcher.Invoke(Sub() Call New PlatformHelper().WPF_DisplayErrorMessage("Start Console", ServerReply.ErrorContext, False))
                                 End If
                             End If
                             Catch ex As Exception
                                 Dispatcher.Invoke(Sub() DialogResult = False)
                                 Exit Function
                             End Try

                         Case > 1
                             Xperios.ViewModels.XperiosViewModel.ConsoleViewModel.DisplayMode = ConsoleViewDisplayModeEnum.SelectDatabase
                             Dispatcher.Invoke(Sub() DialogResult = GetConnection())

                             Exit Function
                         Case Else
                             Xperios.ViewModels.XperiosViewModel.ConsoleViewModel.SetViewToRegisterDatabase()
                             Dispatcher.Invoke(Sub() DialogResult = GetConnection())

                             Exit Function
                     End Select

                     ' Reached only by the single-database path after the console is initialised.
                     Dispatcher.Invoke(Sub() DialogResult = True)

                 End Function)

    End Sub

    Private Sub winSplash_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' Runs on every close, whatever DialogResult was.
        XperiosViewModel.DatabaseManagerViewModel.Cancelled = True

    End Sub

    ''' <summary>
    ''' Shows the database manager modally. It returns False when that window left Cancelled set.
    ''' </summary>
    Private Function GetConnection() As Boolean
        Dim TestWindow As New winDatabaseManager
        TestWindow.DataContext = Xperios.ViewModels.XperiosViewModel.DatabaseManagerViewModel

        XperiosViewModel.DatabaseManagerViewModel.CloseAction = AddressOf TestWindow.Close

        TestWindow.ShowDialog()

        If XperiosViewModel.DatabaseManagerViewModel.Cancelled Then
            Return False
        Else
            Return True
        End If

    End Function

End Class
