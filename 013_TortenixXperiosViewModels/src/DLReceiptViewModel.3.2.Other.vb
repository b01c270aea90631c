Imports System.ComponentModel.DataAnnotations
Imports System.Threading
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLReceiptViewModel
            Await Task.Run(Async Function()
                               Await CardTransactionViewModel.GetLookupData(Me, Result, New LookupServerRequestContext(Me.AcademicYear, m_CardTransaction_CardTransactionLK.AcademicYear, TortenixXperiosApp))
                               Await CheckChangeTriggers()
                           End Function
                           )


End Class
