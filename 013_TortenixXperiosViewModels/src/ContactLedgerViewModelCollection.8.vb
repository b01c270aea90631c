' Gathers and posts the debtor-ledger documents held in VmList. The lookup method queries four
' proxies in turn (adjustments, receipts, refunds and journals) for documents tied to one invoice
' transaction. It builds a view model for each result that no current item already matches by
' internal URL key. Posting takes every list item through a fixed series of state changes and
' pushes each to the shared debtor update, then posts the document of the first item. The view
' methods load the debtor first, and the credit view also opens a customer-portal address for the
' current transaction.
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Text.Json
Imports Tortenix.Xperios.Core

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)

#Region "Property Bag"




#End Region

#Region "Lookups"

    ''' <summary>
    ''' Does its work only while AllTransactionsForDebtorLoaded is False. The four lookups run one
    ''' after another. The first failing reply is converted and returned at once, so later lookups
    ''' are skipped and view models built from earlier lookups remain.
    ''' </summary>
    Public Async Function LoadLookupAssociatedTransactionsAsync(ByVal Debtor As Guid, ByVal InvoiceTransID As Guid) As Task(Of ServerReplyContext)

        If AllTransactionsForDebtorLoaded = False Then

            '0. load associated items, not for now, keep unlinked
            Using DLAdjustmentProxy As New DLAdjustmentProxy
                ' Adjustments, receipts and refunds are searched by debtor and invoice transaction
                ' together.
                Dim ServerReply = Await DLAdjustmentProxy.DLAdjustmentLookupByDebtorInvoiceTransIDAsync(Debtor, InvoiceTransID)
                If ServerReply.Success Then
                    ' A result is skipped when any current item's CheckInternalURLKey claims it,
                    ' so repeated calls do not build duplicates of documents already present.
                    For Each Lookup In ServerReply.ModelList
                        'Check on the DLAdjustmentHeaderType.DLAdjustmentDebtor
                        If VmList.Any(Function(x) x.CheckInternalURLKey(Lookup)) Then
                        Else
                            ' The lookup model is wrapped in its LK view model and passed with
                            ' False as the last argument, where PrepareAdjustmentAsync passes True
                            ' for a blank adjustment.
                            Dim NewViewModel = New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {
                                    .LKDLAdjustmentModel = Lookup}, False)
                        End If
                    Next
                Else
                    Return ServerReply.ToServerReplyContext
                End If
            End Using

            '1. load associated items, not for now, keep unlinked
            Using DLReceiptProxy As New DLReceiptProxy
                Dim ServerReply = Await DLReceiptProxy.DLReceiptLookupByDebtorInvoiceTransIDAsync(Debtor, InvoiceTransID)
                If ServerReply.Success Then
                    For Each Lookup In ServerReply.ModelList

                        'Check on the DLReceiptHeaderType.DLReceiptDebtor
                        If VmList.Any(Function(x) x.CheckInternalURLKey(Lookup)) Then
                        Else
                            Dim NewViewModel = New DLReceiptViewModel(Me, True, Nothing, New LKDLReceiptViewModel With {
                                    .LKDLReceiptModel = Lookup}, False)
                        End If
                    Next
                Else
                    Return ServerReply.ToServerReplyContext
                End If
            End Using

            '2. load associated items, not for now, keep unlinked
            Using DLRefundProxy As New DLRefundProxy
                Dim ServerReply = Await DLRefundProxy.DLRefundLookupByDebtorInvoiceTransIDAsync(Debtor, InvoiceTransID)
                If ServerReply.Success Then
                    For Each Lookup In ServerReply.ModelList

                        'Check on the DLRefundDebtor
                        If VmList.Any(Function(x) x.CheckInternalURLKey(Lookup)) Then
                        Else
                            Dim NewViewModel = New DLRefundViewModel(Me, True, Nothing, New LKDLRefundViewModel With {
                                    .LKDLRefundModel = Lookup}, False)
                        End If
                    Next
                Else
                    Return ServerReply.ToServerReplyContext
                End If
            End Using

            '3. load associated items, not for now, keep unlinked
            Using DLJournalProxy As New DLJournalProxy
                ' Journals are matched on InvoiceTransID alone, so Debtor plays no part in this
                ' step.
                Dim ServerReply = Await DLJournalProxy.DLJournalLookupByInvoiceTransIDAsync(InvoiceTransID)
                If ServerReply.Success Then
                    For Each Lookup In ServerReply.ModelList

                        'Check on the DLJournalHeaderType.DLJournalDebtor
                        If VmList.Any(Function(x) x.CheckInternalURLKey(Lookup)) Then
                        Else
                            Dim NewViewModel = New DLJournalViewModel(Me, True, Nothing, New LKDLJournalViewModel With {
                                    .LKDLJournalModel = Lookup}, False)
                        End If
                    Next
                Else
                    Return ServerReply.ToServerReplyContext
                End If
            End Using

        End If

        ' Reached both when all four lookups succeed and when the loaded flag skips them.
        Return New ServerReplyContext With {.ServerMessage = ""}

    End Function

#End Region

#Region "Command Processing"


#End Region

#Region "Invoice or Credit Document"

    ''' <summary>
    ''' Expects the first list item to be a DLInvoiceViewModel. The cast below throws for any other
    ''' type, and an empty list gives Nothing before ViewType is read.
    ''' </summary>
    Private Async Function PreparePostInvoiceAsync() As Task(Of ServerReplyContext)

        ' Only items whose runtime type is exactly ReceivableViewModel match the Is comparison.
        ' Each one's due debtor is awaited in turn.
        For Each RelatedDueDebtor In VmList.Where(Function(x) x.GetType Is GetType(ReceivableViewModel))
            Await CType(RelatedDueDebtor, ReceivableViewModel).EnsureDueDebtorLoadedAsync()
        Next

        'Transition all related Documents to Posted
        If CType(VmList.FirstOrDefault, DLInvoiceViewModel).ViewType = LedgerDocumentType.Invoice Then



        End If

        Return New ServerReplyContext

    End Function
    ''' <summary>
    ''' Each item gets its own UnitOfScreenUpdate, so screen properties refresh per item at the end
    ''' of each pass, not once for the whole list.
    ''' </summary>
    Private Async Function PostDLInvoiceAsync(ByVal PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)

        'Transition all related Documents to Posted
        For Each ReferenceType In VmList

            Dim ScreenUpdate As New UnitOfScreenUpdate
            ' All three states are applied in this order to every item, invoices included, before
            ' the type-specific steps.
            ReferenceType.AlterState("NotProcessed", ScreenUpdate)
            ReferenceType.AlterState("FullAllocation", ScreenUpdate)
            ReferenceType.AlterState("ZeroNotTakenUpInvoice", ScreenUpdate)

            ' The type check is exact. Only a DLInvoiceViewModel goes through Prepared, total
            ' recalculation and Approved. Every other item is approved directly.
            If ReferenceType.GetType Is GetType(DLInvoiceViewModel) Then

                'Validate the Post Transaction
                Dim InvoiceTransaction As DLInvoiceViewModel = ReferenceType
                With InvoiceTransaction

                    .AlterState("Prepared", ScreenUpdate)

                    'Calculate all Invoice Values
                    Dim ServerReply = Await .UpdateRelatedTransTotalsAsync()
                    If ServerReply.Success Then
                    End If

                    ' Approved follows the total recalculation, so totals are recomputed before
                    ' the debtor update below.
                    .AlterState("Approved", ScreenUpdate)
                End With


                'Process through to a Ledger event
                Await InvoiceTransaction.UpdateDebtorSharedAsync
            Else
                'Approve all vms
                ReferenceType.AlterState("Approved", ScreenUpdate)

                'Process through to a Ledger event
                Await CType(ReferenceType, IContactLedgerViewModel).UpdateDebtorSharedAsync
            End If

            ' Flushes this item's collected state changes only after its debtor update has
            ' finished.
            ScreenUpdate.ProcessUpdateScreenProperties()

        Next

        'Process back to the document unit of work being proxied via the DL/LK relationship
        'Post the Document change
        Dim PostServerReply = Await CType(VmList(0), DLBaseViewModel).PostDocumentAsync()
        ' Posting goes through VmList(0) cast to DLBaseViewModel. A failed reply is converted and
        ' returned. Success gives a new context with Success True.
        If PostServerReply.Success Then
        Else
            Return PostServerReply.ToServerReplyContext
        End If

        Return New ServerReplyContext With {
.Success = True
}
    End Function

#End Region

#Region "Invoice View"

    ''' <summary>
    ''' Loads the debtor for the given invoice; no portal link is opened here.
    ''' </summary>
    Public Async Function ViewInvoiceAsync(ByVal DLInvoiceViewModel As DLInvoiceViewModel) As Task(Of ServerReplyContext)

        'Debtor not loaded
        Await DLInvoiceViewModel.EnsureDebtorLoadedAsync()

    End Function
    ''' <summary>
    ''' Example: with portal address A, customer ID C and transaction T, the address becomes
    ''' A/Creditview/C/T. It is built after the debtor load so that CurrentRelatedTransaction can be
    ''' read.
    ''' </summary>
    Public Async Function ViewCreditAsync(ByVal DLInvoiceViewModel As DLInvoiceViewModel) As Task(Of ServerReplyContext)

        'Debtor not loaded
        Await DLInvoiceViewModel.EnsureDebtorLoadedAsync()

        'Redirect to the Customer Portal with a PortalLink
        Dim URL = WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)

        '1. Customer Portal, with transid
        Dim FullStrURL = String.Format(URL & "/Creditview" & "/{0}/{1}", XperiosViewModel.CurrentCustomerModel.CustomerID, DLInvoiceViewModel.CurrentRelatedTransaction.TransID)

        ' UseShellExecute True hands the address to the operating system, which opens it with the
        ' default handler for web addresses.
        Dim psi As New ProcessStartInfo(FullStrURL) With {.UseShellExecute = True}
        Process.Start(psi)

        Return New ServerReplyContext

    End Function

#End Region

#Region "Prepare Adjustment"

    Private Async Function PrepareAdjustmentAsync(ByVal Param As String) As Task(Of ServerReplyContext)

        ' Adds a blank adjustment view model with a new, empty LKDLAdjustmentViewModel, created
        ' directly in VmList.
        VmList.Add(New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel, True))

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Posts through VmList(0), as PostDLInvoiceAsync does. On failure that reply is returned as it
    ''' is; otherwise a new context with Success True is returned.
    ''' </summary>
    Public Async Function PostDLAdjustmentAsync(ByVal DLAdjustmentViewModel As DLAdjustmentViewModel) As Task(Of ServerReplyContext)

        'Process back to the document unit of work being proxied via the DL/LK relationship
        'Post the Document change
        Dim PostServerReply = Await CType(VmList(0), DLBaseViewModel).PostDocumentAsync()
        If PostServerReply.Success Then
        Else
            Return PostServerReply
        End If

        Return New ServerReplyContext With {
        .Success = True
    }

    End Function


#End Region

End Class
