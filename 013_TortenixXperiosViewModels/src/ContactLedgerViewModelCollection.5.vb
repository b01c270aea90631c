' Saves a contact ledger's pending changes by sorting its entries into temporary typed collections
' by transaction type and passing each collection to that collection's own UpdateListAsync. The
' work runs in two passes. The first pass sends entries in the Updated state, then saves the
' payment schedule in restore mode. The second pass sends entries in the Added or AwaitingPost
' state, then saves the payment schedule and deposit child collections. Each save step is awaited
' in turn, and the first failing reply is shown to the user and returned at once, so later steps
' are skipped.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.ViewModels.Extensions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.DataEnums
Imports Tortenix.Xperios.Models


Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)


    ''' <summary>
    ''' ObjectStateAction controls which passes collect entries: AddAndUpdateChanges fills both
    ''' passes, UpdateChangesOnly fills only the first, and any other value fills only the second.
    ''' The same value is forwarded to every typed collection, while the child collections get fixed
    ''' actions.
    ''' </summary>
    Public Overridable Async Function UpdateListAsync(Optional ObjectStateAction As Core.DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.AddAndUpdateChanges) As Task(Of ServerReplyContext)

        ' The reply from the last step that ran is returned, so a fully successful run returns the
        ' deposit collection's reply.
        Dim ReturnContext As ServerReplyContext = New ServerReplyContext
        ' The typed collections are built on the same root and with this object as owner, and they
        ' live only for this call. Entries are added to their VmList by reference, so each typed
        ' save acts on the same view model objects held here.
        Dim dlInvVmColl As DLInvoiceViewModelCollection = New DLInvoiceViewModelCollection(RootViewModel, Me, True)
        Dim dlInvLineVmColl As DLInvoiceLineViewModelCollection = New DLInvoiceLineViewModelCollection(RootViewModel, Me, True)
        Dim dlAdjVmColl As DLAdjustmentViewModelCollection = New DLAdjustmentViewModelCollection(RootViewModel, Me, True)
        Dim dlrecVmColl As DLReceiptViewModelCollection = New DLReceiptViewModelCollection(RootViewModel, Me, True)
        Dim dlrefVmColl As DLRefundViewModelCollection = New DLRefundViewModelCollection(RootViewModel, Me, True)
        Dim dlJVmColl As DLJournalViewModelCollection = New DLJournalViewModelCollection(RootViewModel, Me, True)
        ' First pass: collect only entries whose model is in the Updated state.
        If ObjectStateAction = Core.DataEnums.ObjectStateActionEnum.AddAndUpdateChanges OrElse
           ObjectStateAction = Core.DataEnums.ObjectStateActionEnum.UpdateChangesOnly Then
            ' Entries with no ItemModelBase are skipped in both passes, so they are never saved.
            For Each ViewMdl As IContactLedgerViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing)
                If ViewMdl.ItemModelBase.ObjectState = Core.DataEnums.ObjectStateEnum.Updated Then
                    ' Routes by TransType code, for example an entry with TransType 520 goes to
                    ' the receipt collection. A code not listed here falls through the Select, so
                    ' the entry is not saved by either pass.
                    Select Case ViewMdl.TransType
                        Case 120, 125
                            dlAdjVmColl.VmList.Add(ViewMdl)
                        Case 110
                            dlInvVmColl.VmList.Add(ViewMdl)
                        Case 115
                            dlInvLineVmColl.VmList.Add(ViewMdl)
                        Case 810
                            dlJVmColl.VmList.Add(ViewMdl)
                        Case 560
                            dlrefVmColl.VmList.Add(ViewMdl)
                        Case 520
                            dlrecVmColl.VmList.Add(ViewMdl)
                    End Select
                End If
            Next
        End If
        ' When the action matches neither case on the check above, these first-pass collections
        ' are still empty when their saves run.
        ReturnContext = Await dlAdjVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Credit Lines", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlAdjVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Credits", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlrecVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Receipts", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlrefVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Refunds", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlJVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Journals", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlInvLineVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Invoice Lines", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlInvVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Invoices", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        '-----Now update Child View Models--------------------------------------------------
        ReturnContext = Await PaymentScheduleViewModelCollection.UpdateListAsync(Core.DataEnums.ObjectStateActionEnum.AddOrRestoreNewOrDeleted)
        ' Between the two passes, the payment schedule collection is saved with
        ' AddOrRestoreNewOrDeleted, and its failure stops the call before any added entries are
        ' collected.
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Add Payment Schedule", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ' The typed collections are emptied without discarding the entries, so updated entries are
        ' not sent again in the second pass. For UpdateChangesOnly the collections stay empty, and
        ' the saves below run on no entries.
        dlInvVmColl.ClearCollection(False)
        dlInvLineVmColl.ClearCollection(False)
        dlAdjVmColl.ClearCollection(False)
        dlAdjVmColl.ClearCollection(False)
        dlrecVmColl.ClearCollection(False)
        dlrefVmColl.ClearCollection(False)
        dlJVmColl.ClearCollection(False)
        If ObjectStateAction <> Core.DataEnums.ObjectStateActionEnum.UpdateChangesOnly Then
            For Each ViewMdl As IContactLedgerViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing)
                ' Second pass: collect newly added entries and those awaiting posting, using the
                ' same TransType routing as the first pass.
                If ViewMdl.ItemModelBase.ObjectState = Core.DataEnums.ObjectStateEnum.Added OrElse
                   ViewMdl.ItemModelBase.ObjectState = Core.DataEnums.ObjectStateEnum.AwaitingPost Then
                    Select Case ViewMdl.TransType
                        Case 120, 125
                            dlAdjVmColl.VmList.Add(ViewMdl)
                        Case 110
                            dlInvVmColl.VmList.Add(ViewMdl)
                        Case 115
                            dlInvLineVmColl.VmList.Add(ViewMdl)
                        Case 810
                            dlJVmColl.VmList.Add(ViewMdl)
                        Case 560
                            dlrefVmColl.VmList.Add(ViewMdl)
                        Case 520
                            dlrecVmColl.VmList.Add(ViewMdl)
                    End Select


                End If
            Next
        End If

        ' Added entries are saved with invoices first and journals last. This reverses the first
        ' pass, where journals came before invoice lines and invoices.
        ReturnContext = Await dlInvVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Invoices", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlInvLineVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Invoice Lines", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlAdjVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Credits", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlAdjVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Credit Lines", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlrecVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Receipts", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlrefVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Refunds", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await dlJVmColl.UpdateListAsync(ObjectStateAction)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Journals", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        '-----Now update Child View Models--------------------------------------------------
        ReturnContext = Await PaymentScheduleViewModelCollection.UpdateListAsync(Core.DataEnums.ObjectStateActionEnum.AddAndUpdateChanges)
        ' After the ledger entries, the child collections are saved with AddAndUpdateChanges
        ' whatever action the caller passed: the payment schedule first, then the deposits.
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Payment Schedule", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ReturnContext = Await DepositViewModelCollection.UpdateListAsync(Core.DataEnums.ObjectStateActionEnum.AddAndUpdateChanges)
        If ReturnContext.Success = False Then
            DisplayErrorMessage("Update Deposits", ReturnContext.ErrorContext, True, Nothing)
            Return ReturnContext
        End If

        ' Reaching this line means every step reported success.
        Return ReturnContext
    End Function


End Class
