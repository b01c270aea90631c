Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.Text.Json
Imports Tortenix.Xperios.Core

Partial Public Class ContactLedgerViewModelCollection

    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)

        Dim NewCommand = Param

        ' Param is matched as an object against string literals. A command matching neither
        ' case leaves the task result as Nothing.
        Select Case NewCommand

            'Prepare Invoice
            Case "PrepareInvoice"

                'Create the Invoice
                Dim ServerReply = Await PreparePostInvoiceAsync()
                If ServerReply.Success Then

                    ' Only entries whose exact type is DLInvoiceViewModel are renamed. A key
                    ' containing "Prepared" on document reference INV100 becomes
                    ' "Approve-INV100".
                    VmList.Where(Function(x) x.GetType Is GetType(DLInvoiceViewModel) AndAlso
            CType(x, DLInvoiceViewModel).ExternalKey.Contains("Prepared")
           ).ForEach(Sub(x) CType(x, DLInvoiceViewModel).ExternalKey = "Approve-" & CType(x, DLInvoiceViewModel).Invoice.DocumentReferenceNumber)

                    'Otherwise
                    Return New CommandReplyContext With {
                .CollectionUpdate = True, .Success = True
            }
                Else
                    Return ServerReply.ToCommandReplyContext
                End If

            Case "PrepareAdjustment"

                ' NewCommand is passed as a String, so here it is always "PrepareAdjustment".
                Return (Await PrepareAdjustmentAsync(NewCommand)).ToCommandReplyContext

        End Select

    End Function
    Private Async Function PreparePostInvoiceAsync() As Task(Of ServerReplyContext)

        ' Due debtors are loaded for every ReceivableViewModel (exact type only) before the
        ' first entry is examined.
        For Each RelatedDueDebtor In VmList.Where(Function(x) x.GetType Is GetType(ReceivableViewModel))
            Await CType(RelatedDueDebtor, ReceivableViewModel).EnsureDueDebtorLoadedAsync()
        Next

        'Transition all related Documents to Posted
        If CType(VmList.FirstOrDefault, DLInvoiceViewModel).ViewType = LedgerDocumentType.Invoice Then



        End If

        Return New ServerReplyContext

    End Function
    Private Async Function PostDLInvoiceAsync(ByVal PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)

        'Transition all related Documents to Posted
        For Each ReferenceType In VmList

            ' Each entry gets its own ScreenUpdate. It collects every state change below and
            ' is flushed once, after the shared debtor update.
            Dim ScreenUpdate As New UnitOfScreenUpdate
            ' Every entry gets these three states in this order before being approved.
            ReferenceType.AlterState("NotProcessed", ScreenUpdate)
            ReferenceType.AlterState("FullAllocation", ScreenUpdate)
            ReferenceType.AlterState("ZeroNotTakenUpInvoice", ScreenUpdate)

            If ReferenceType.GetType Is GetType(DLInvoiceViewModel) Then

                'Validate the Post Transaction
                Dim InvoiceTransaction As DLInvoiceViewModel = ReferenceType
                With InvoiceTransaction

                    .AlterState("Prepared", ScreenUpdate)

                    'Calculate all Invoice Values
                    Dim ServerReply = Await .UpdateRelatedTransTotalsAsync()
                    ' Approved is set next whether or not the totals update succeeded.
                    If ServerReply.Success Then
                    End If

                    .AlterState("Approved", ScreenUpdate)
                End With


                'Process through to a Ledger event
                Await InvoiceTransaction.UpdateDebtorSharedAsync
            Else
                'Approve all vms
                ReferenceType.AlterState("Approved", ScreenUpdate)

                'Process through to a Ledger event
                Await CType(ReferenceType, ILKBaseViewModel).UpdateDebtorSharedAsync
            End If

            ScreenUpdate.ProcessUpdateScreenProperties()

        Next

        'Process back to the document unit of work being proxied via the DL/LK relationship
        'Post the Document change
        Dim PostServerReply = Await CType(VmList(0), DLBaseViewModel).PostDocumentAsync()
        If PostServerReply.Success Then
        Else
            ' Every entry has already been approved and shared before this post. A failed post
            ' returns its reply, but those state changes stay in place.
            Return PostServerReply.ToServerReplyContext
        End If

        Return New ServerReplyContext With {
.Success = True
}
    End Function
    Private Async Function PrepareAdjustmentAsync(ByVal Param As String) As Task(Of ServerReplyContext)

        ' The adjustment is added to VmList directly and built from an empty
        ' LKDLAdjustmentViewModel. Its last argument is True, where the lookups pass False.
        VmList.Add(New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel, True))

    End Function

    Public Async Function PostDLAdjustmentAsync(ByVal DLAdjustmentViewModel As DLAdjustmentViewModel) As Task(Of ServerReplyContext)

        'Process back to the document unit of work being proxied via the DL/LK relationship
        'Post the Document change
        Dim PostServerReply = Await CType(VmList(0), DLBaseViewModel).PostDocumentAsync()
        If PostServerReply.Success Then
        Else
            ' The failed reply is returned as it is, without conversion.
            Return PostServerReply
        End If

        Return New ServerReplyContext With {
        .Success = True
    }

    End Function

End Class
