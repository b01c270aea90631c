' Sets up the updater window when it loads and reacts to events from its view model. On load it
' creates the view model and binds it as the DataContext. It then picks a distribution type from
' the install folder and from command-line words, wires the view model's events, and only then
' calls InitProcesses. Handlers and flags must be in place before that call so they apply while it
' runs. UpdateComplete closes the window, RefreshImage switches between two storyboard pairs, and
' the hyperlink opens the view model's LinkUrl.
Imports System.Windows
Imports System.Windows.Media.Animation

Partial Public Class MainWindow
    ''' <summary>
    ''' Created in MainWindow_Loaded, so it stays Nothing until the window has loaded.
    ''' </summary>
    Private MainWindowViewModel As MainWindowViewModel

    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        Try
            '----------------------------------------------------
            'ViewModel configue the data and command binding
            'Used along with UpdateViewModel to carry out the updates
            'Runs very different on IDE and Installed modes
            '----------------------------------------------------
            MainWindowViewModel = New MainWindowViewModel()
            DataContext = MainWindowViewModel
            ' Production is the default, and either the folder check or a "staging" argument can
            ' change it.
            MainWindowViewModel.DistributionType = MainWindowViewModel.DistributionTypeEnum.Production

            Dim DirectoryString As String = Reflection.Assembly.GetExecutingAssembly.Location '--Get current Directory
            ' Drops the file name and keeps the folder, so "C:\App\bin\Debug\X.exe" becomes
            ' "C:\App\bin\Debug", which contains "\bin" and selects Staging; Contains here is
            ' case-sensitive.
            DirectoryString = DirectoryString.Substring(0, DirectoryString.LastIndexOf("\"))
            If DirectoryString.Contains("\bin") OrElse DirectoryString.Contains("Test") Then
                MainWindowViewModel.DistributionType = MainWindowViewModel.DistributionTypeEnum.Staging
            End If

            'Note this takes place in the ViewModel, passes Args
            MainWindowViewModel.ParamArgs = Command()
            ' Splits on single spaces, so repeated spaces or an empty command line give empty
            ' items, and these match no switch below.
            Dim ArgList() As String = Split(Command(), " ")
            If ArgList.Length > 0 Then
                For Each item As String In ArgList
                    ' Each word is compared without regard to case, and unknown words are ignored.
                    If item.Equals("staging", StringComparison.CurrentCultureIgnoreCase) Then
                        MainWindowViewModel.DistributionType = MainWindowViewModel.DistributionTypeEnum.Staging
                    ElseIf item.Equals("showids", StringComparison.CurrentCultureIgnoreCase) Then
                        MainWindowViewModel.InShowIDsMode = True
                    ElseIf item.Equals("notasks", StringComparison.CurrentCultureIgnoreCase) Then
                        MainWindowViewModel.RunBackgroundThreads = False
                    ElseIf item.Equals("noadmin", StringComparison.CurrentCultureIgnoreCase) Then
                        MainWindowViewModel.InNoAdminMode = True
                    ElseIf item.Equals("test", StringComparison.CurrentCultureIgnoreCase) Then
                        MainWindowViewModel.InTestMode = True
                    ElseIf item.Equals("newinstall", StringComparison.CurrentCultureIgnoreCase) Then
                        MainWindowViewModel.NewInstall = True
                    End If
                Next
            End If


            ' Attached before InitProcesses so events raised while it runs already reach this
            ' window.
            AddHandler MainWindowViewModel.UpdateComplete, AddressOf UpdateComplete
            AddHandler MainWindowViewModel.RefreshImage, AddressOf RefreshImage
            MainWindowViewModel.InitProcesses() '--Kicks off the process if in GUI mode
        Catch ex As Exception
            ' Any failure during setup is reported here, and the window stays open.
            MsgBox("Processing Software Download " & ex.Message)
        End Try
    End Sub

    Private Sub UpdateComplete(Sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub RefreshImage(Sender As Object, e As UpdateEventArgs)
        'Trying to keep a continue image PreLoad on the screen - starts with the form.
        'Before the animations start (weird errors with the DevWindow Images)
        If e.Value Then
            CType(Resources("FadeAToB"), Storyboard).Begin()
            CType(Resources("FanOutB"), Storyboard).Begin()
        Else
            CType(Resources("FadeBToA"), Storyboard).Begin()
            CType(Resources("FanOutA"), Storyboard).Begin()
        End If
    End Sub

    Private Sub LinkHyperlink_Click(sender As Object, e As RoutedEventArgs)
        Try
            ' UseShellExecute must be True for a URL to open in the default browser, because on
            ' .NET Core it defaults to False.
            Process.Start(New ProcessStartInfo(MainWindowViewModel.LinkUrl) With {.UseShellExecute = True})
        Catch ex As Exception
            MessageBox.Show($"Unable to open link: {ex.Message}")
        End Try
    End Sub

    Private Sub OkButton_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub
End Class
