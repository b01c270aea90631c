Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLInvoiceLineViewModel
       ReadOnly Property OrgGrossFee_Formatted As String
           Get
               Return String.Format("{0:c}", OrgGrossFee)
           End Get
       End Property

End Class
