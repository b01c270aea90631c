' These are receipt-posting routines for a contact ledger collection. Each one first reads the
' current payment schedule from the collection's payment schedule list. If there is none, it shows
' an error and returns an empty ServerReplyContext. Otherwise it posts a receipt through the
' parent ledger's ContactLedgerModel, using that schedule's ID and its default line ID. After a
' successful post, it pushes the payment schedule changes to the server.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosEnums
Imports Tortenix.Xperios.Core.Utility
Imports VelneNor.SDKCore
Imports System.Net.Mail
Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection
    Implements IExcelViewModel

#Region " Private Methods "
#End Region 'End of Private Methods region

#Region " Public Methods "

#Region " Recalculate Balance "

#End Region

    ''' <summary>
    ''' Only checks that a current payment schedule exists. Both paths return a new empty reply, and
    ''' the only difference is the error message shown when the schedule is missing.
    ''' </summary>
    Private Async Function PreparePostReceiptAsync() As Task(Of ServerReplyContext)
        'Search for a payment schedule...
        Dim DefaultPaymentScheduleViewModel As PaymentScheduleViewModel
        'the payment schedule does not contain DL ID, so get one and use whatever we get...
        DefaultPaymentScheduleViewModel = Me.PaymentScheduleViewModelCollection.CurrentListViewModel

        If DefaultPaymentScheduleViewModel Is Nothing Then
            BaseViewModel.DisplayErrorMessage("Post DL Invoice", "Payment Schedule Page Layout is not configured correctly")
            Return New ServerReplyContext
        End If

        Return New ServerReplyContext()
    End Function
    Private Async Function PostDLReceiptAddAsync(PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)
        Dim defaultPaymentScheduleViewModel As PaymentScheduleViewModel

        defaultPaymentScheduleViewModel = Me.PaymentScheduleViewModelCollection.CurrentListViewModel

        If Not defaultPaymentScheduleViewModel Is Nothing Then
            Dim PostAccountsIntegrationModel As PostAccountsIntegrationModel

            ' With no credit collection, the single integration view model is converted and its
            ' TransValue is replaced by the transaction's account value. With a collection, the
            ' split across credits builds the model and supplies TransValue itself.
            If PostTransactionViewModel.PostCreditViewModelCollection Is Nothing Then
                PostAccountsIntegrationModel = PostTransactionViewModel.PostAccountsIntegrationViewModel.ToPostAccountsIntegrationModel()
                PostAccountsIntegrationModel.TransValue = PostTransactionViewModel.TransactionAccountValue
            Else
                'Complex payment split....
                PostAccountsIntegrationModel = PostTransactionViewModel.PostCreditViewModelCollection.ToPostAccountsIntegrationModel()
            End If

            Me.ParentLedgerViewModel.GetChildrenAsync()

            ' The sign of TransValue chooses the side. For example, 50 credits the account, while
            ' -50 or 0 debits it.
            If PostAccountsIntegrationModel.TransValue > 0 Then 'if credit (in or out of credit)
                Me.ParentLedgerViewModel.ContactLedgerModel.CreditAccount(PostAccountsIntegrationModel)
            Else
                Me.ParentLedgerViewModel.ContactLedgerModel.DebitAccount(PostAccountsIntegrationModel)
            End If

            Dim result2 As PostAccountsIntegrationModel

            ' The last argument is True only for credit card authority transactions. The schedule
            ' and line IDs come from the current schedule, so that schedule's
            ' DefaultScheduleLineViewModel must be set.
            result2 = Me.ParentLedgerViewModel.ContactLedgerModel.PostReceiptAddition(PostAccountsIntegrationModel.CurrencyID, PostAccountsIntegrationModel.PostingValue1, PostAccountsIntegrationModel.PostingValue2, defaultPaymentScheduleViewModel.PaymentScheduleID, defaultPaymentScheduleViewModel.DefaultScheduleLineViewModel.PaymentScheduleLineID, PostAccountsIntegrationModel.PostingDate, PostAccountsIntegrationModel.TransactionType = TransTypeEnum.ttCreditCardAuthority)

            ' Success is judged only by an empty or Nothing ErrorMessage on the returned model.
            If String.IsNullOrEmpty(result2.ErrorMessage) Then
                Me.PaymentScheduleViewModelCollection.UpdateServer()

                ' The schedule update, the batch update and the refreshes all run only after a
                ' successful post.
                Await UpdateDLInvoiceReceiptBatch()

                '5.22 - Occasional refresh error when posting Receipt from LL screen
                If Me.RefreshViewModel Is Nothing Then
                    Await Me.GetChildrenAsync()
                Else
                    Await Me.RefreshViewModel.GetChildrenAsync()
                End If

                'save changes to this ledger
                Await Me.ParentLedgerViewModel.GetChildrenAsync()

                ' The success reply is built through SharedSetTransactionError with the
                ' transaction type. The failure reply below is built directly from the result,
                ' with an empty third argument.
                Return ServerReplyContext.SharedSetTransactionError(result2, "Post Receipt on Account", PostTransactionViewModel.TransactionType).ToServerReplyContext
            Else
                Return New ServerReplyContext(result2, "Post Receipt on Account", "").ToServerReplyContext
            End If
        Else
            BaseViewModel.DisplayErrorMessage("Post DL Invoice", "Payment Schedule Page Layout is not configured correctly")
            Return New ServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' Posts a receipt for a returned delegate invoice, dated at the invoice's ReturnedDate, and
    ''' returns a reply built from the post result.
    ''' </summary>
    Private Async Function PostDelegateReturnedReceiptAsync(DLInvoiceViewModel As DLInvoiceViewModel) As Task(Of ServerReplyContext)
        Dim defaultPaymentScheduleViewModel As PaymentScheduleViewModel

        defaultPaymentScheduleViewModel = Me.PaymentScheduleViewModelCollection.CurrentListViewModel

        If Not defaultPaymentScheduleViewModel Is Nothing Then
            Dim result As PostAccountsIntegrationModel
            'Call update on parent global ledger DL line - flag as processed
            Me.ParentLedgerViewModel.ContactLedgerModel.UpdateDeliveryInvoiceLine(DLInvoiceViewModel.DLInvoiceLineViewModel, smgGlobal)

            ' The absolute actual charge is passed as both posting values. For example, an
            ' ActualCharge of -25.00 posts 25.00 twice, so the sign of the charge never affects
            ' the receipt.
            result = Me.ParentLedgerViewModel.ContactLedgerModel.PostReceiptAddition(DLInvoiceViewModel.CurrencyID, Math.Abs(DLInvoiceViewModel.DLInvoiceLineViewModel.ActualCharge), Math.Abs(DLInvoiceViewModel.DLInvoiceLineViewModel.ActualCharge), defaultPaymentScheduleViewModel.PaymentScheduleID, defaultPaymentScheduleViewModel.DefaultScheduleLineViewModel.PaymentScheduleLineID, DLInvoiceViewModel.ReturnedDate)

            ' Only a successful post pushes the schedule changes. Both branches return a reply of
            ' the same form built from the result.
            If String.IsNullOrEmpty(result.ErrorMessage) Then
                Me.PaymentScheduleViewModelCollection.UpdateServer()

                Return New ServerReplyContext(result, "Post Receipt on Account", "").ToServerReplyContext
            Else
                Return New ServerReplyContext(result, "Post Receipt on Account", "").ToServerReplyContext
            End If
        Else
            BaseViewModel.DisplayErrorMessage("Post DL Invoice", "Payment Schedule Page Layout is not configured correctly")
            Return New ServerReplyContext
        End If
    End Function
#End Region 'End of Public Methods region

End Class
