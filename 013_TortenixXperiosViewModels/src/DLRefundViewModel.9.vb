' Handles the authorisation commands for a debtor-ledger refund and posts that refund back to the
' card transactions of the linked invoice. When the view model is used for authorisation,
' "Reject", "Authorise" and "Accept" go to the refund methods, and any other command goes to the
' base class. ProcessRefundAsync first checks that the invoice's successful card transactions,
' newest first, hold enough unrefunded value. It then gets the debtor's Zendevio contact ID and
' posts refunds one transaction at a time until the value is covered. Status becomes "C" while
' posting, "A" on success, "P" when a post fails and "F" on an exception.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLRefundViewModel : Inherits ContactLedgerViewModel


#Region "Standard command processing"

    ''' <summary>
    ''' Only the DLRefundAuthorise use is handled here. For any other UseAs, the unsuccessful
    ''' default reply built on the next line is returned unchanged.
    ''' </summary>
    Protected Overloads Async Function ProcessCommandAsync(pvIvoiceViewModel As DLRefundViewModel, pvCommand As Object) As Task(Of CommandReplyContext)
        Dim vrReplyContext As New CommandReplyContext(False)

        Select Case pvIvoiceViewModel.UseAs

            Case UseAsEnum.DLRefundAuthorise
                Select Case CStr(pvCommand)
                    Case "Reject"
                        pvIvoiceViewModel.RejectRefund()
                        vrReplyContext = New CommandReplyContext(True)
                    Case "Authorise"
                        Dim vrServerReply As New ServerReplyContext
                        ' The screen-update scope wraps only the server call, so it has ended
                        ' before any error dialog is shown.
                        Using vrUOW As New UnitOfScreenUpdate(pvIvoiceViewModel, "Authorise Refund", 1, 100)
                            vrServerReply = Await pvIvoiceViewModel.AuthoriseRefundAsync()
                        End Using
                        If vrServerReply.Success = False Then
                            BaseViewModel.DisplayErrorMessage("Authorise Refund", vrServerReply.ErrorContext, Nothing)
                        End If
                        ' The command reply is True even when authorisation failed, because that
                        ' failure is reported only through the error dialog above.
                        vrReplyContext = New CommandReplyContext(True)
                    Case "Accept"
                        pvIvoiceViewModel.AcceptRefund()
                        vrReplyContext = New CommandReplyContext(True)
                    Case Else
                        ' Commands other than these three are handled by the
                        ' ContactLedgerViewModel base.
                        vrReplyContext = Await MyBase.ProcessCommandAsync(pvCommand)
                End Select

        End Select

    vw_exit:
        Return vrReplyContext
    End Function

#End Region


#Region "Process Bank Refund"

    ''' <summary>
    ''' Returns the reply from the last step that ran. On any failure before Status is set to "C",
    ''' the Status is left as it was and nothing is posted.
    ''' </summary>
    Public Async Function ProcessRefundAsync() As Task(Of ServerReplyContext)

        Dim vrValueRemainingToRefund As Decimal = TransValue

        Dim vrDeferredCloseRefund As Boolean = False
        ' A zero-value refund posts nothing, but it is still marked "A" and its screen is closed.
        ' No refund email is sent for it.
        If TransValue = 0 Then vrDeferredCloseRefund = True

        Dim vrTotalRefundIssued As Decimal = 0

        Dim vrReplyContext As New ServerReplyContext

        ' Invoices with no card transactions are rejected before any proxy call is made.
        If LinkedDLInvoiceViewModel.CardTransactionViewModelCollection.VmList.Count = 0 Then
            vrReplyContext.SetError("Refund", "This Invoice was not paid for using a card and so cannot be refunded using a card", "")
            Return vrReplyContext
        End If

        Try
            Dim vrPaymentScheduleProxy As New PaymentScheduleProxy

            'Check that this refund can be issued against the linked card transactions

            Dim vrTestRefundMade As Decimal = 0

            ' This validation pass uses the same filter and order as the posting loop, so the
            ' value it confirms is the value posting will draw on. It stops once the running
            ' balance reaches TransValue. Example: for a refund of 80, a 50 transaction already
            ' refunded 10 gives 40, the next 60 makes 100, and the loop stops there, so older
            ' transactions are not validated.
            For Each vrCardTransactionVM As CardTransactionViewModel In LinkedDLInvoiceViewModel.CardTransactionViewModelCollection.VmList.Where(Function(x) x.Status = "S" _
                                                                                    And x.TransValue > 0 _
                                                                                    And x.CardTransRef <> "").OrderByDescending(Function(x) x.TransDate)

                Dim vrCardDetailReply = Await vrPaymentScheduleProxy.ValidateTransactionAsync(vrCardTransactionVM.CardTransRef, XperiosViewModel.CurrentCustomer)
                If vrCardDetailReply.Success = False Then
                    ' A "Not Found" error gets an explanation for the user, while other validation
                    ' errors are passed through as they are.
                    If vrCardDetailReply.ErrorContext.Message.Contains("Not Found") Then
                        vrReplyContext.SetError("Check Refund", "A refundable Card Transactions associated with this Invoice cannot be located by the Card Processor.  You cannot therefore issue a card refund via this method", "")
                    Else
                        vrReplyContext.SetError("ValidateAsync Transaction", vrCardDetailReply, "")
                    End If
                    Return vrReplyContext
                End If

                vrTestRefundMade += vrCardTransactionVM.TransValue - vrCardTransactionVM.RefundedValue

                If vrTestRefundMade >= TransValue Then Exit For

            Next

            ' If all the qualifying transactions together hold less than TransValue, the method
            ' returns here and nothing is posted.
            If vrTestRefundMade < TransValue Then
                vrReplyContext.SetError("Check Refund", "The value of original card transactions less any previous refunds is less than this refund.  You cannot therefore issue a card refund via this method", "")
                Return vrReplyContext
            End If

            Dim vrZendevioContactID As Guid = Guid.Empty

            Using vrContactProxy As New ContactProxy
                Dim vrContactReply = Await vrContactProxy.ContactLookupItemAsync(Debtor)
                If vrContactReply.Success = False Then
                    vrReplyContext.SetError("Get Contact", "The system failed to get the Debtor Contact Record - " & vrContactReply.ErrorContext.Message, "")
                    ' Exit Try disposes the proxy and jumps past the Catch. With nothing issued,
                    ' the screen is still closed afterwards only for a zero-value refund.
                    Exit Try
                End If

                ' The debtor's Zendevio contact ID is required for posting. Without it the Try
                ' is left before Status changes or any refund is posted.
                If vrContactReply.Model.ZendevioContactID IsNot Nothing Then
                    vrZendevioContactID = CType(vrContactReply.Model.ZendevioContactID, Guid)
                Else
                    vrReplyContext.SetError("Get Contact", "The debtor does not have an assigned Zendevio Account", "")
                    Exit Try
                End If
            End Using

            ' "C" is set only after every check has passed. From here on, a failure moves the
            ' Status to "P" or "F".
            Status = "C"

            Dim vrCardNo As String = ""

            For Each vrCardTransactionVM As CardTransactionViewModel In LinkedDLInvoiceViewModel.CardTransactionViewModelCollection.VmList.Where(Function(x) x.Status = "S" _
                                                                               And x.TransValue > 0 _
                                                                               And x.CardTransRef <> "").OrderByDescending(Function(x) x.TransDate)

                ' Refundable value of this transaction, capped at what is still owed. Example:
                ' with 30 remaining, a 50 transaction already refunded 10 gives 40, which is
                ' capped to 30.
                Dim vrCalcRefundValue As Decimal = vrCardTransactionVM.TransValue - vrCardTransactionVM.RefundedValue

                If vrCalcRefundValue > vrValueRemainingToRefund Then
                    vrCalcRefundValue = vrValueRemainingToRefund
                End If

                Dim vrRefundError As String = ""

                ' Fully refunded transactions are skipped without a call to the processor.
                If vrCalcRefundValue <= 0 Then Continue For

                Dim vrPostRefundReply = Await vrPaymentScheduleProxy.ProcessRefundAsync(vrCardTransactionVM.InvoiceTransID_Debtor, vrZendevioContactID, InvoiceTransID, vrCardTransactionVM.CardTransRef, vrCalcRefundValue, "Refund re Invoice " & LinkedDLInvoiceViewModel.TransNo, vrCardTransactionVM.CardTransaction, vrCardTransactionVM.TransDate, XperiosViewModel.CurrentCustomer)
                If vrPostRefundReply.Success = False Then
                    vrReplyContext.SetError("Post Refund", "Failed to post refund against Card transaction " & vrCardTransactionVM.CardTransRef & " with error " & vrPostRefundReply.ErrorContext.Message, "")
                    ' On a failed call, the screen is closed and the method returns at once. The
                    ' task-list update at the end is skipped, and refund lines added in earlier
                    ' iterations stay in place.
                    Status = "P" 'PaymentMade to close
                    CloseAction.Invoke()
                    Return vrReplyContext
                Else
                    ' A call can succeed and still carry a processor Status of "F". In that case a
                    ' "Forbidden" detail is replaced with a fuller explanation.
                    If vrPostRefundReply.Model.Status = "F" Then
                        If vrRefundError = "" Then
                            vrRefundError = vrPostRefundReply.Model.StatusDetail
                            If vrPostRefundReply.Model.StatusDetail.Contains("Forbidden") Then
                                vrRefundError = "The card processor has not allowed this refund.  This is often because a previous refund made against this transaction that was not made via Xperios"
                            End If
                        End If
                        Status = "P" 'PaymentMade to close
                        CloseAction.Invoke()
                        vrReplyContext.SetError("Post Refund", "Failed to post refund against Card transaction " & vrCardTransactionVM.CardTransRef & " with error " & vrRefundError, "")
                        Return vrReplyContext
                    End If
                    ' Only the last posted card's digits are kept, and these are the ones used in
                    ' the refund email.
                    vrCardNo = vrPostRefundReply.Model.Last4Digits
                    ' Each successful post records a refund line holding the processor's card
                    ' transaction and the amount refunded.
                    With AddDLRefundLine()
                        .CardTransaction = vrPostRefundReply.Model.CardTransaction
                        .TransValue = vrCalcRefundValue
                        .RefundType = 1
                    End With
                End If

                ' The authoriser and date are stamped after each successful post, so the values
                ' left are those of the last post.
                AuthorisedBy = XperiosViewModel.CurrentUser.UserID
                AuthorisedDate = Date.Now
                vrTotalRefundIssued += vrCalcRefundValue
                vrValueRemainingToRefund -= vrCalcRefundValue

                If vrValueRemainingToRefund <= 0 Then Exit For

            Next

            ' "A" is set when anything was posted or the refund is zero-value. The reply is then
            ' replaced by the email result only if no error has been set.
            If vrTotalRefundIssued > 0 Or vrDeferredCloseRefund Then
                Status = "A"

                If vrReplyContext.Success AndAlso vrDeferredCloseRefund = False Then
                    vrReplyContext = Await SendRefundIssuedEmailAsync(TransID, vrTotalRefundIssued, vrCardNo)
                End If
            End If

        Catch ex As Exception
            ' After an exception the Status is "F", but if refunds were already issued, the close
            ' below still runs.
            vrReplyContext.SetError("Process Refund", ex.Message, "")
            Status = "F"
        End Try

        ' This sits outside the Try so the screen closes and the task leaves the list even after
        ' an exception. The property-changed events refresh bound views, and AlterTaskCount takes
        ' one off the parent collection's count.
        If vrTotalRefundIssued > 0 OrElse vrDeferredCloseRefund Then
            CloseAction.Invoke()
            If CommonTaskViewModel IsNot Nothing Then
                CommonTaskViewModel.Visible = False
                CommonTaskViewModel.ParentCollection.RaisePropertyChanged("TaskList")
                CommonTaskViewModel.ParentCollection.RaisePropertyChanged("CollectionVisible")
                XperiosViewModel.DatabaseManagerViewModel.AlterTaskCount(CommonTaskViewModel.ParentCollection, -1)
            End If
        End If

        Return vrReplyContext
    End Function

#End Region


#Region "Bank refund processing"

#End Region

End Class
