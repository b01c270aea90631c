Imports System.Reflection
Imports System.Windows

''' <summary>
''' The window of V5's updater: it checks the distribution for new files and applies them
''' (MainWindowViewModel), then starts V5 again beside it and closes. "test" or "staging" on the
''' command line picks the staging distribution.
''' </summary>
Public Class MainWindow

    Dim MainWindowViewModel As MainWindowViewModel

    Private Sub UpdateComplete(ByVal Sender As Object, ByVal e As System.EventArgs)
        If MainWindowViewModel.ProcessCompleted Then
            Dim FileName As String = IO.Path.Combine(IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "Tortenix.V5.exe")
            Try
                Process.Start(FileName)
            Catch ex As Exception
                MsgBox(ex.Message + " - " + FileName)
            End Try
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' This is an Async Sub, so exceptions must be caught here.
    ''' </summary>
    Private Async Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            MainWindowViewModel = New MainWindowViewModel
            DataContext = MainWindowViewModel

            MainWindowViewModel.DistributionType = MainWindowViewModel.DistributionTypeEnum.Production
            For Each Argument In Split(Command(), " ")
                If Argument.ToLower = "test" Or Argument.ToLower = "staging" Then MainWindowViewModel.DistributionType = MainWindowViewModel.DistributionTypeEnum.Staging
            Next

            AddHandler MainWindowViewModel.UpdateComplete, AddressOf UpdateComplete

            Await MainWindowViewModel.CheckForNewFiles()
        Catch ex As Exception
            MsgBox("Processing Software Download " & ex.Message)
        End Try
    End Sub

End Class
