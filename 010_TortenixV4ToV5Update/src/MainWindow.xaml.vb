Imports System.Windows

Public Class MainWindow

    Private V5ManagerViewModel As V5ManagerViewModel

    ''' <summary>
    ''' Raised by the view model when the download of the V5 installation has finished or failed.
    ''' On success the validation goes on in this window; a failure has been shown already and
    ''' the validation can't go on, so the window closes.
    ''' </summary>
    Private Sub UpdateComplete(Sender As Object, e As EventArgs)
        If Not V5ManagerViewModel.ProcessCompleted Then
            Dispatcher.Invoke(Sub() Me.Close())
        End If
    End Sub

    ''' <summary>
    ''' This is an Async Sub, so exceptions must be caught here.
    ''' </summary>
    Private Async Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Try
            V5ManagerViewModel = New V5ManagerViewModel With {
                .DistributionType = V5ManagerViewModel.DistributionTypeEnum.Production
            }
            DataContext = V5ManagerViewModel
            AddHandler V5ManagerViewModel.UpdateComplete, AddressOf UpdateComplete

            Await V5ManagerViewModel.StartValidationProcess()
        Catch ex As Exception
            MsgBox("V5 Manager " & ex.Message)
        End Try
    End Sub

End Class
