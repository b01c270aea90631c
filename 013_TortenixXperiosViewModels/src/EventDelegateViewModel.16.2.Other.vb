Imports Tortenix.Core
Imports Tortenix.Core.Module
Imports Tortenix.Core.ViewModels
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class EventDelegateViewModel

    ''' <summary>
    ''' Does nothing when a lookup is already cached, whether or not it matches the current key. It
    ''' also returns early when there is no key to load.
    ''' </summary>
    Public Async Function EnsureDepositInvoiceTransID_DLInvoiceLKLoadedAsync() As Task
        ' Reading the property here goes through its getter, so the key check and the background
        ' reload there run first.
        If DepositInvoiceTransID_DLInvoiceLK Is Nothing Then    'Ensure loaded
            If DepositInvoiceTransID Is Nothing Then Exit Function
    Await DepositInvoiceTransID_DLInvoiceLK?.LoadAsync(DepositInvoiceTransID)
        End If
    End Function

End Class
