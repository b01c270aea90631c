Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports VelneNor.SDK

Partial Public Class GroupEquipmentOrderViewModel
    ''' <summary>
    ''' Completes only once the invoice lookup has finished loading.
    ''' </summary>
    Private Async Function EnsureInvoiceLookupsLoadedAsync() As Task

        Await EnsureInvoiceTransID_DLInvoiceLKLoadedAsync()

    End Function

    Private Async Function EnsureGroupMemberLookupsLoadedAsync() As Task

        Await EnsureGroupMemberID_GroupMemberLKLoadedAsync()

    End Function
End Class

