Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.ViewModels
Imports Zendevio.DataProxy

Partial Public Class DLRefundViewModel
    Inherits ListModifyItemBaseViewModel

    '******************************************************************************
    'Save the item to the data store. 
    ' Override to implement specific requirements.
    '******************************************************************************
    <DebuggerStepThrough()>
    Public Overrides Async Function Save() As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext

        ' Each later step runs only if the one before it succeeded, so the reply returned is from
        ' the first step that failed, or from the last step on success.
        replyContext = Me.OKToSave
        If replyContext.Success Then

            'Execute pre-update processing
            replyContext = Await Me.BeforeUpdateUserCode

            If replyContext.Success Then
                'Call the repository save function
                Dim loDLRefundProxy As New DLRefundProxy
                replyContext = Await loDLRefundProxy.UpdateDLRefundAsync(Me.ItemModel, False)
                If replyContext.Success Then

                    'Execute post-update processing
                    replyContext = Await Me.AfterUpdateUserCode

                    ' Modified is cleared only after every step has succeeded. The sync step that
                    ' follows returns no result, so it cannot change the reply.
                    If replyContext.Success Then
                        'Clear all model flags
                        Me.Modified = False

                        'Update any LK data
                        Await UpdateLKData(loDLRefundProxy)
                    End If
                End If
            End If
        End If

        Return replyContext

    End Function
    '******************************************************************************
    'Process any change to LK data
    '******************************************************************************
    <DebuggerStepThrough()>
    Public Async Function UpdateLKData(DLRefundProxy As DLRefundProxy) As Task
        'Check if needs deletion or upate
        If Me.ItemModel.WasAddedOrModified Then
            'Add/amend case
            Dim loLKSynchModel As New syncDLRefundModel
            loLKSynchModel.TransID = Me.TransID
            loLKSynchModel.TransNo = Me.TransNo
            loLKSynchModel.TransDate = Me.TransDate
            loLKSynchModel.TransValue = Me.TransValue
            loLKSynchModel.Narrative = Me.Narrative
            loLKSynchModel.Debtor = Me.Debtor
            loLKSynchModel.InvoiceTransID = Me.InvoiceTransID
            loLKSynchModel.Status = Me.Status
            loLKSynchModel.CreatedBy = Me.CreatedBy
            loLKSynchModel.AuthorisedDate = Me.AuthorisedDate
            loLKSynchModel.AuthorisedBy = Me.AuthorisedBy

            ' An add or change sends the whole record to sync. A delete sends only TransID. If the
            ' item was neither changed nor deleted, nothing is sent.
            Await DLRefundProxy.UpdateDLRefundToSyncAsync(True, loLKSynchModel, False)
        ElseIf Me.ItemModel.WasDeleted Then
            'Delete case
            Await DLRefundProxy.DeleteDLRefundToSyncAsync(True, Me.TransID, False)
        End If
    End Function

    '**************************************************************
    'Lookup data needed during the class and instance life time
    '**************************************************************
    <DebuggerStepThrough()>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If Not Me.LookupsLoaded Then
            ' The flag is set before the await, so a call made while loading returns without
            ' starting a second load. After a failed load, the flag is cleared so a later call loads again.
            Me.LookupsLoaded = True

            'Populate User LK
            Dim loUserProxy As New UserProxy
            ' ConfigureAwait(False) means the lines below may run off the calling context,
            ' including the change notifications.
            Dim loReply = Await loUserProxy.UserLookupAsync("", False).ConfigureAwait(False)
            Dim loList As New List(Of LKUserViewModel)
            If loReply.Success Then
                For Each loUser As LKUserModel In loReply.ModelList
                    loList.Add(New LKUserViewModel With {.LKUserModel = loUser})
                Next
                Me.UserLK = loList
            Else
                ' UserLK is always assigned a list, which is empty when the lookup fails.
                Me.UserLK = New List(Of LKUserViewModel)
                Me.LookupsLoaded = False
                BaseViewModel.DisplayErrorMessage("Lookup User", loReply.ErrorContext, Nothing)
            End If

            Me.RaisePropertyChanged(NameOf(DLRefundViewModel.AvailableUserLK))
            Me.RaisePropertyChanged("User_DisplayName")
            Me.RaisePropertyChanged(NameOf(DLRefundViewModel.CreatedBy_DisplayName))
            Me.RaisePropertyChanged(NameOf(DLRefundViewModel.AuthorisedBy_DisplayName))

        End If

        Return Me.LookupsLoaded

    End Function

    '**********************************************************
    'Call this to display a lookup when requested by a view
    '**********************************************************
    <DebuggerStepThrough()>
    Public Async Function EnsureDebtor_DebtorLKLoaded() As Task
        ' The debtor is fetched again only when nothing is cached or the cached ID no longer
        ' matches Debtor.
        If Me.m_Debtor_DebtorLK Is Nothing OrElse Me.m_Debtor_DebtorLK.ID <> Me.Debtor Then
            'Ensure that the lookup selection can be displayed regardless of filtering

            Dim loDebtorProxy As New DebtorProxy
            ' The debtor is fetched by ID so the selected debtor can be shown even if list
            ' filtering leaves it out.
            Dim loReply As ServerLKModelReplyContext(Of LKDebtorModel) = Await loDebtorProxy.DebtorLookupItemAsync(Me.Debtor, False)
            If loReply.Success Then
                Me.m_Debtor_DebtorLK = New LKDebtorViewModel With {.LKDebtorModel = loReply.Model}
                Me.RaisePropertyChanged(NameOf(DLRefundViewModel.Debtor_DebtorLK))
                Me.RaisePropertyChanged(NameOf(DLRefundViewModel.Debtor_DisplayName))
                LookupPopulated(NameOf(DLRefundViewModel.Debtor_DebtorLK))
            Else
                ' On failure the previous cached debtor, if any, is kept.
                BaseViewModel.DisplayErrorMessage("Lookup Debtor", loReply.ErrorContext, Nothing)
            End If
        End If

    End Function

End Class
