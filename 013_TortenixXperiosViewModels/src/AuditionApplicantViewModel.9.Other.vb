Imports Tortenix.Xperios.Core.CoreInterfaces
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Client

Partial Public Class AuditionApplicantViewModel
        If Me.DLInvoiceLK Is Nothing AndAlso Me.InvoiceTransID IsNot Nothing Then
            ' The check above and this assignment are separated by the Await, so overlapping
            ' calls can each start a load, and the call that finishes last sets the property.
            ' If the loader yields Nothing, a later call will try again.
            Me.DLInvoiceLK = Await JoinLoader.EnsureLKLoaded(Of LKInvoiceViewModel)("tblInvoice", {{"InvoiceTransID", Me.InvoiceTransID}})
        End If

End Class
