Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModel
                   Task.Run(Async Function()
                                Await GetLKContactViewModelAsync(ContactID:=PupilID, Callback:=Sub(lkpa As LKContactViewModel)
                                                                                                   LKPupilContactViewModel = lkpa
                                                                                               End Sub)
                            End Function)

       ReadOnly Property OrgGrossFee_Formatted As String
           Get
               Return String.Format("{0:c}", OrgGrossFee)
           End Get
       End Property

End Class
