' Supplies this view model's required post-update hook, which returns a new ServerReplyContext
' without further work, and private wrappers that each await the matching Ensure…LoadedAsync call
' for one lookup table.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.Utility
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel


#Region "Required Overrides"
    Public Overrides Async Function AfterUpdateUserCodeAsync() As Task(Of ServerReplyContext)

        ' Task.FromResult yields an already-completed task, so the Await returns at once.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

#End Region

#Region "Lookup Table Synchronisation"

    ''' <summary>
    ''' Each Wait wrapper only forwards to its Ensure counterpart, so code awaiting it resumes once
    ''' that call completes.
    ''' </summary>
    Private Async Function WaitInviteAuditionApplicant_AuditionApplicantLKAsync() As Task
        Await Me.EnsureInviteAuditionApplicant_AuditionApplicantLKLoadedAsync()
    End Function

    Private Async Function WaitBooker_BookerLKAsync() As Task
        Await Me.EnsureBooker_BookerLKLoadedAsync()
    End Function

    Private Async Function WaitDebtor_DebtorLKAsync() As Task
        Await Me.EnsureDebtor_DebtorLKLoadedAsync()
    End Function

    Private Async Function WaitTerm1InvoiceLineID_DLInvoiceLineLKAsync() As Task
        Await Me.EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync()
    End Function

    Private Async Function WaitTerm2InvoiceLineID_DLInvoiceLineLKAsync() As Task
        Await Me.EnsureTerm2InvoiceLineID_DLInvoiceLineLKLoadedAsync()
    End Function

#End Region


End Class
