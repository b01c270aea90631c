Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
                    Task.Run(Async Function()
                                 Await Me.ParentCollection.ParentUpdateableViewModel.EnsureLKLoadedAsync("PupilID_PupilLK", Me.PupilID)
                             End Function)

End Class
