' Sends a group member's edits to the server and gives public async loaders for its lookup lists.
' UpdateAsync runs a before-update hook, then the proxy update of ItemModel, then an after-update
' hook, and returns the first reply that fails. Modified is cleared and lookup data refreshed only
' after all three steps succeed. Each Load...Async method only awaits its matching
' Ensure...LoadedAsync call.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ClientServices

Partial Public Class GroupMemberViewModel

#Region " Column Definitions "
#End Region

#Region "Update"

    ''' <summary>
    ''' Updates the item on the server
    ''' </summary>
    Protected Overrides Async Function UpdateAsync() As Task(Of ServerReplyContext)

        ' A failed pre-update hook returns before any proxy is built, so nothing is sent to the
        ' server.
        Dim updateReply As ServerReplyContext = Await Me.BeforeUpdateUserCodeAsync()
        If Not (updateReply.Success) Then
            Return updateReply
        End If

        Dim GroupMemberProxy As New GroupMemberProxy(Me.UseMaster, False)

        ' If the server rejects the update, the after-hook is skipped and Modified stays True, so
        ' the item still counts as unsaved.
        updateReply = Await GroupMemberProxy.UpdateGroupMemberModelAsync(Me.ItemModel)
        If Not (updateReply.Success) Then
            Return updateReply
        End If

        updateReply = Await Me.AfterUpdateUserCodeAsync()
        If Not (updateReply.Success) Then
            Return updateReply
        End If

        ' On success the reply returned is the after-hook's.
        Me.Modified = False
        ' Reuses the proxy built with UseMaster, so lookup data comes from the same source as the
        ' update.
        Await Me.UpdateLKDataAsync(GroupMemberProxy)

        Return updateReply

    End Function

#End Region

#Region "Look Up Data"

#End Region

#Region "Invoice Lines"

#Region "  AuditionApplicant_AuditionApplicantLK "

    ''' <summary>
    ''' Whatever this loader does beyond waiting, such as loading more than once, is decided by the
    ''' Ensure method.
    ''' </summary>
    Public Async Function LoadAuditionApplicant_AuditionApplicantLKAsync() As Task

        Await Me.EnsureAuditionApplicant_AuditionApplicantLKLoadedAsync()

    End Function

#End Region


#Region "  InviteAuditionApplicant_AuditionApplicantLK "

    Public Async Function LoadInviteAuditionApplicant_AuditionApplicantLKAsync() As Task

        Await Me.EnsureInviteAuditionApplicant_AuditionApplicantLKLoadedAsync()

    End Function

#End Region


#Region "  Booker_BookerLK "

    Public Async Function LoadBooker_BookerLKAsync() As Task

        Await Me.EnsureBooker_BookerLKLoadedAsync()

    End Function

#End Region


#Region "  Debtor_DebtorLK "

    Public Async Function LoadDebtor_DebtorLKAsync() As Task

        Await Me.EnsureDebtor_DebtorLKLoadedAsync()

    End Function

#End Region


#Region "  Term1InvoiceLineID_DLInvoiceLineLK "

    Public Async Function LoadTerm1InvoiceLineID_DLInvoiceLineLKAsync() As Task

        Await Me.EnsureTerm1InvoiceLineID_DLInvoiceLineLKLoadedAsync()

    End Function

#End Region


#Region "  Term2InvoiceLineID_DLInvoiceLineLK "

    Public Async Function LoadTerm2InvoiceLineID_DLInvoiceLineLKAsync() As Task

        Await Me.EnsureTerm2InvoiceLineID_DLInvoiceLineLKLoadedAsync()

    End Function

#End Region


#Region "  Term3InvoiceLineID_DLInvoiceLineLK "

    Public Async Function LoadTerm3InvoiceLineID_DLInvoiceLineLKAsync() As Task

        Await Me.EnsureTerm3InvoiceLineID_DLInvoiceLineLKLoadedAsync()

    End Function

#End Region


#End Region


End Class
