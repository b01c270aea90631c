Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class GroupMemberViewModel

    ''' <summary>
    ''' Does nothing when no lookup is held. Reading the property here also runs the ID checks
    ''' in its getter, so with no Term3InvoiceLineID no load starts.
    ''' </summary>
    Public Async Function EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync() As System.Threading.Tasks.Task
        If Me.Term3InvoiceLineID_DLInvoiceLineLK IsNot Nothing Then
            Await Me.Term3InvoiceLineID_DLInvoiceLineLK.LoadAsync
        End If
    End Function

End Class
