Imports Tortenix.Core
Imports Tortenix.Core.Types
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Zendevio.DataProxy

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel

    Partial Friend NotInheritable Class SyncUpload

        ''' <summary>
        ''' The progress bar stays visible until the upload has been awaited. Each progress callback
        ''' writes its count straight into it.
        ''' </summary>
        Friend Async Function SyncDatabase() As Task
            XperiosViewModel.ConsoleViewModel.ShowSyncUploadProgress = True

            Dim Reply = Await LocalDatabase.UploadSyncDatabaseAsync(
                XperiosViewModel.CurrentCustomer.CustomerNo,
                XperiosViewModel.ZendevioContactViewModelCollection.CurrentListViewModel.ZendevioID,
                Sub(BytesProcessed As Integer)
                    XperiosViewModel.ConsoleViewModel.SyncUploadProgress = BytesProcessed
                End Sub,
                Sub()
                    LocalDatabase.SyncInProgress = False
                End Sub)

            ' This clears the flag again after the await, as the completion callback also does. So
            ' it ends False once the upload returns, whether or not that callback ran.
            LocalDatabase.SyncInProgress = False

            XperiosViewModel.ConsoleViewModel.ShowSyncUploadProgress = False

        End Function

    End Class

End Class
