' Runs the updater window. On load it starts an animation, builds the view model, sets its modes
' from command-line words and awaits its check for new files. When the view model raises
' UpdateComplete, the window relaunches tortenix.exe from its own folder with the original
' arguments, unless the process did not complete or it is running in debug, and then closes.
Imports System.Reflection
Imports System.Windows

Public Class MainWindow

    Dim MainWindowViewModel As MainWindowViewModel
    Dim ParamArgs As String = ""

    Private Sub UpdateComplete(ByVal Sender As Object, ByVal e As System.EventArgs)
        'This is raised when the Exit application command is processed.
        If MainWindowViewModel.ProcessCompleted Then
            If Not MainWindowViewModel.RunningInDebug Then
                Dim AssemblyLocation As String = Assembly.GetExecutingAssembly().Location
                AssemblyLocation = AssemblyLocation.Substring(0, AssemblyLocation.LastIndexOf("\"))
                Dim startInfo As New ProcessStartInfo
                Try
                    'Start the updated Tortenix Application
                    startInfo.FileName = AssemblyLocation + "\tortenix.exe"
                    ' A command line of "test showids" becomes "Update test showids".
                    startInfo.Arguments = "Update " + ParamArgs
                    startInfo.WindowStyle = ProcessWindowStyle.Hidden
                    startInfo.UseShellExecute = True
                    Process.Start(startInfo)
                Catch ex As Exception
                    MsgBox(ex.Message + " - " + startInfo.FileName)
                End Try

            End If
        End If
        ' The window closes in every case: after a relaunch, after a failed one, or when the
        ' relaunch is skipped.
        Me.Close()
    End Sub

    Private Async Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try

            CType(Me.FindResource("Storyboard2"), Media.Animation.Storyboard).Begin()

            MainWindowViewModel = New MainWindowViewModel
            DataContext = MainWindowViewModel

            ' Production is the default, and only a "test" or "staging" word switches it to
            ' Staging.
            MainWindowViewModel.DistributionType = MainWindowViewModel.DistributionTypeEnum.Production
            ParamArgs = Command()
            Dim CommandParts() As String = Split(Command(), " ")
            If CommandParts.Length > 0 Then
                For Each Argument In CommandParts
                    ' Words are matched regardless of case, and "test" sets both Staging and test
                    ' mode.
                    If Argument.ToLower = "test" Or Argument.ToLower = "staging" Then MainWindowViewModel.DistributionType = MainWindowViewModel.DistributionTypeEnum.Staging
                    If Argument.ToLower = "test" Then
                        MainWindowViewModel.InTestMode = True
                    ElseIf Argument.ToLower = "showids" Then
                        MainWindowViewModel.InShowIDsMode = True
                    ElseIf Argument.ToLower = "notasks" Then
                        MainWindowViewModel.RunBackgroundThreads = False
                    ElseIf Argument.ToLower = "nosupport" Then
                        MainWindowViewModel.InSupportMode = False
                    End If

                Next
            End If

            ' The handler is attached before the awaited check, so a completion raised by that
            ' check reaches UpdateComplete.
            AddHandler MainWindowViewModel.UpdateComplete, AddressOf UpdateComplete

            Await MainWindowViewModel.CheckForNewFiles()
        Catch ex As Exception
            MsgBox("Processing Software Download " & ex.Message)
        End Try
    End Sub

End Class
