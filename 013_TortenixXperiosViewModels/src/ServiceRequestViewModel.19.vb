' Three private async wrappers, each awaiting one matching Ensure method of the class, so callers
' can request the resource, booker and debtor lookups by a uniform Load name.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class ServiceRequestViewModel

    Private Async Function LoadResourceIDResourceLKAsync() As Task
        ' Any exception from the Ensure call surfaces through this method's returned task.
        Await EnsureResourceID_ResourceLKLoadedAsync()
    End Function

    Private Async Function LoadBookerBookerLKAsync() As Task
        Await EnsureBooker_BookerLKLoadedAsync()
    End Function

    Private Async Function LoadDebtorDebtorLKAsync() As Task
        Await EnsureDebtor_DebtorLKLoadedAsync()
    End Function

End Class
