' Authorises or rejects a debtor credit adjustment and loads the adjustment record from the
' server. Authorising can create a pending refund for any amount due, sets status "A", reactivates
' and recalculates the invoice's current card schedule, saves the ledger collection, hides the
' linked task and closes the screen. Rejecting sets "R" and repeats the save, task and close
' steps. LoadAsync and EnsureLedgerItemLoadedAsync defer to EnsureItemLoadedAsync, while the
' GetItemAsync overloads fetch the model by TransID through the proxy and treat a missing model as
' a failure.
#Region "Imports"


Imports Tortenix.Core
Imports Tortenix.Core.API
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.Models
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.Implementation
Imports Tortenix.Core.Services
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Shared.ViewModels

Imports System.Net.Mail

#End Region

Partial Public Class DLAdjustmentViewModel

#Region "Properties"

#End Region

#Region "Command Methods"

    ''' <summary>
    ''' A failed schedule recalculation returns early, so nothing is saved and the screen stays
    ''' open. A failed save is only reported: the task is still hidden, the screen closes and the
    ''' reply is still successful.
    ''' </summary>
    Public Async Function AuthoriseCreditAsync() As Task(Of CommandReplyContext)

        ' The screen-update scope covers the whole command and is disposed at End Using, including
        ' on the early return.
        Using New UnitOfScreenUpdate(Me, "Authorise Credit", 1, 100)

            'Generate a refund for any amount due
            If Me.RefundDue > 0 AndAlso XperiosViewModel.CurrentConfiguration.AutoGenerateRefunds Then
                ' A refund is built only when RefundDue is positive and the configuration enables
                ' automatic refunds. For example, a RefundDue of 25 gives a refund with TransValue
                ' 25, status "P" and a narrative quoting the invoice's TransNo. Its fields are
                ' filled only if CreateInstance returns True.
                Dim lRefund As New DLRefundViewModel(Me.ParentCollection, True, Nothing, Nothing, True)
                If lRefund.CreateInstance(Of DLRefundModel)() Then
                    lRefund.TransID = System.Guid.NewGuid()
                    lRefund.TransNo = 0
                    lRefund.Debtor = Me.DLInvoiceViewModel.Debtor
                    lRefund.TransValue = Me.RefundDue
                    lRefund.Narrative = "Refund re Adjustment Number " & Me.DLInvoiceViewModel.TransNo
                    lRefund.InvoiceTransID = Me.DLInvoiceViewModel.TransID
                    lRefund.Status = "P"
                    lRefund.CreatedBy = XperiosViewModel.CurrentUser.UserID
                End If
            End If

            Me.Status = "A"

            'Update the card schedule
            If Me.DLInvoiceViewModel.PaymentScheduleViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso Me.DLInvoiceViewModel.PaymentScheduleViewModelCollection.CurrentListViewModel.Status <> "E" Then

                ' The schedule is handled only when a current one exists and its status is not
                ' "E". It is loaded before its status is read so that the check sees server data.
                Dim lServerReply = Await Me.DLInvoiceViewModel.PaymentScheduleViewModelCollection.CurrentListViewModel.EnsureItemLoadedAsync()

                ' An "H" schedule becomes "A" only if the load succeeded. A failed load is
                ' reported, but the recalculation below still runs.
                If Me.DLInvoiceViewModel.PaymentScheduleViewModelCollection.CurrentListViewModel.Status = "H" Then
                    If Not lServerReply.Success Then
                        DisplayErrorMessage("Get Card Schedule - Cannot change Card Schedule Status", lServerReply.ErrorContext, Nothing)
                    Else
                        Me.DLInvoiceViewModel.PaymentScheduleViewModelCollection.CurrentListViewModel.Status = "A"
                    End If
                End If

                ' Recalculates the invoice's schedule, allocating across the list. A failure stops
                ' the command before the save.
                lServerReply = Await Me.DLInvoiceViewModel.ParentCollection.CreateOrAddToPaymentScheduleAsync(Me.DLInvoiceViewModel, DLInvoiceViewModelCollection.PaymentScheduleAllocationEnum.AllocateAcrossList, True, DLInvoiceViewModelCollection.ScheduleActionEnum.Calculate)

                If Not lServerReply.Success Then
                    DisplayErrorMessage("process Card Schedule Change", lServerReply.ErrorContext, Nothing)
                    Return lServerReply.ToCommandReplyContext
                End If

            End If

            'Save
            Dim lSaveReply = Await Me.ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.Save)

            If Not lSaveReply.Success Then
                DisplayErrorMessage("Save Credit Authorise", lSaveReply.ErrorContext, Nothing)
            End If

            'Remove the task
            If Me.CommonTaskViewModel IsNot Nothing Then
                ' Hides the task and raises TaskList and CollectionVisible so that bound views
                ' refresh. The manager's task count for that collection then drops by one.
                Me.CommonTaskViewModel.Visible = False
                Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
                Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
                DirectCast(XperiosViewModel.DatabaseManagerViewModel, DatabaseManagerViewModel).AlterTaskCount(Me.CommonTaskViewModel.ParentCollection, -1)
            End If

            Me.CloseAction.Invoke()

        End Using

        Return New CommandReplyContext(True)

    End Function

    ''' <summary>
    ''' Rejects the adjustment request: saves the ledger with status "R", hides the related task
    ''' and closes the screen.
    ''' </summary>
    Public Async Function RejectAuthoriseCreditAsync() As Task(Of CommandReplyContext)

        Me.Status = "R"

        Dim lSaveReply = Await Me.ContactLedgerViewModelCollection.UpdateListAsync(ObjectStateActionEnum.Save)

        ' As in authorise, a failed save is only displayed. The task removal, closing and
        ' successful reply still follow.
        If Not lSaveReply.Success Then
            DisplayErrorMessage("Save Credit Reject", lSaveReply.ErrorContext, Nothing)
        End If

        If Me.CommonTaskViewModel IsNot Nothing Then
            Me.CommonTaskViewModel.Visible = False
            Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
            Me.CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
            DirectCast(XperiosViewModel.DatabaseManagerViewModel, DatabaseManagerViewModel).AlterTaskCount(Me.CommonTaskViewModel.ParentCollection, -1)
        End If

        Me.CloseAction.Invoke()

        Return New CommandReplyContext(True)

    End Function


#End Region

#Region "Web Service Methods"

    Public Async Function LoadAsync() As Task(Of ServerReplyContext)

        Return Await Me.EnsureItemLoadedAsync()

    End Function

    ''' <summary>
    ''' The ledger-level load request is served by this item's own load.
    ''' </summary>
    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        Return Await EnsureItemLoadedAsync()
    End Function

    ''' <summary>
    ''' Delegates to the keyed overload using the item's current TransID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional pIncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        'Retrieve the current item
        Dim lServerReply = Await Me.GetItemAsync(Me.TransID, pIncludeDependantsMask)

        Return lServerReply

    End Function

    Public Overrides Async Function GetItemAsync(pTransID As System.Guid, Optional pIncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' The mask is stored before the update check, so it is kept even when no fetch happens. In
        ' that case an empty default reply is returned.
        Me.IncludeDependantsMask = pIncludeDependantsMask

        If Not Await Me.UpdateRequiredAsync() Then Return New ServerReplyContext

        ' Lookups are loaded here only for an item that has no parent collection.
        If Me.ParentCollection Is Nothing Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Me.BeforeGetItem()

        Dim lServerReply = Await New DLAdjustmentProxy(Me.UseMaster, False).GetDLAdjustmentModelAsync(pTransID)

        If lServerReply.Success Then

            ' A successful call with no model is turned into a failure whose message names the
            ' requested ID.
            If lServerReply.Model Is Nothing Then
                lServerReply.ResultInformation = ""
                lServerReply.Success = False
                lServerReply.ErrorContext = New ErrorContext(String.Format("DLAdjustment with ID {0} not found", pTransID), "", "")
                Return lServerReply.ToServerReplyContext()
            End If

            Me.ItemModel = lServerReply.Model

            Await Me.LoadLinkedTablesAsync()

            Await Me.AfterGetItemAsync()

            ' Modified is cleared last so that values assigned during loading and
            ' AfterGetItemAsync do not leave the item marked as changed.
            Me.Modified = False

        End If

        Return lServerReply.ToServerReplyContext()

    End Function

    ''' <summary>
    ''' An adjustment has no linked tables, so this returns an already completed default reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        Return Await Task.FromResult(New ServerReplyContext)

    End Function




#End Region

End Class
