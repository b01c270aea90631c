' Turns payment-schedule and invoice data into debtor emails, either by recording a contact
' activity or by asking a contact-activity proxy to send a document. The schedule path lists the
' schedule's live lines as HTML, adds a next-payment sentence, resolves a reply address from the
' current configuration, and joins these with portal and business details into one pipe-separated
' substitution string. That string either overwrites an activity already linked to the same
' schedule or goes to the contact activity collection to create a new one.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ServerClient
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.XperiosAppModel

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection, IExcelViewModel


    'ContactLedgerViewModelCollection.vb
#Region "Send Specific Emails"

    ''' <summary>
    ''' Every path ends by returning a new, empty ServerReplyContext.
    ''' </summary>
    Private Async Function SendPaymentScheduleChangedEmailAsync(ByVal PaymentScheduleViewModel As PaymentScheduleViewModel) As Task(Of ServerReplyContext)

        With PaymentScheduleViewModel
            ' A debtor with no email address gets nothing recorded, and the method returns at
            ' once.
            If .Debtor_Email = "" Then
                Return New ServerReplyContext
            End If

            Dim Recipient = .DebtorEmailName
            'create the alert description
            Dim AlertTime As String = ""
            Dim NextPaymentTime As String = ""

            ' Lines with no item model or marked deleted are left out of both the listing and the
            ' next-payment search.
            Dim PaymentsDue = From x In .PaymentScheduleLineViewModelCollection.VmList Where
              ((x.ItemModel IsNot Nothing AndAlso x.ItemModel.ObjectState <> ObjectStateEnum.ObjectIsDeleted))

            ' In date order, lines of 01-Mar status S and 01-Apr status P both appear, the first
            ' suffixed " - Paid", and the April amount becomes the next payment.
            For Each Item In From x In PaymentsDue Order By x.ScheduleDate
                AlertTime = AlertTime + "<br>" + String.Format("{0:dd-MMM-yy}", Item.ScheduleDate) + "  " + String.Format("{0:c}", Item.Amount)
                If Item.Status = "S" Then
                    AlertTime = AlertTime + " - Paid"
                End If
                ' Only the first unpaid line in date order sets the sentence, because later lines
                ' find it non-empty.
                If NextPaymentTime = "" And Item.Status <> "S" Then
                    NextPaymentTime = String.Format("Your next scheduled payment of {0:c} will be taken shortly after {1:dd-MMM-yy} using your card ending ****{2}", Item.Amount, Item.ScheduleDate, .Last4Digits)
                End If
            Next
            ' Reached when every remaining line has status S or no lines remain.
            If NextPaymentTime = "" Then
                NextPaymentTime = "There are no more scheduled payments due"
            End If

            NextPaymentTime = NextPaymentTime + "<br><br>The above changes have been applied to your payment schedule"
            NextPaymentTime = NextPaymentTime + "<br>For futher details please log onto our portal and view your transactions"


            Dim EnquiryTelNo = XperiosViewModel.CurrentConfiguration.EnquiryTelNo
            ' Individual debtors use the individual finance reply address and organisations the
            ' organisation one; if that is empty, FromEmail is used, and if that is also empty,
            ' the current user's own contact email.
            Dim ReplyEmailAddress As String = If(.Debtor_Individual,
                If(XperiosViewModel.CurrentConfiguration.FinanceReplyEmailIndividual <> "", XperiosViewModel.CurrentConfiguration.FinanceReplyEmailIndividual,
                If(XperiosViewModel.CurrentConfiguration.FromEmail = "", XperiosViewModel.CurrentUserModel.ContactModel.Email, XperiosViewModel.CurrentConfiguration.FromEmail)),
                If(XperiosViewModel.CurrentConfiguration.FinanceReplyEmailOrganisation <> "", XperiosViewModel.CurrentConfiguration.FinanceReplyEmailOrganisation,
                If(XperiosViewModel.CurrentConfiguration.FromEmail = "", XperiosViewModel.CurrentUserModel.ContactModel.Email, XperiosViewModel.CurrentConfiguration.FromEmail)))

            Dim ReplyEmail As String = ReplyEmailAddress

            Dim ContactID As Guid = XperiosViewModel.CurrentUserModel.ContactModel.ContactID
            Dim Subject As String = "Change of Payment Schedule for fees at " + XperiosViewModel.CurrentConfiguration.BusinessName
            ' Seven values are joined with "|" in a fixed order, so adding, removing or reordering
            ' one shifts what every later position holds.
            Dim SubstitutionValues = $"{Recipient}|" &
                                     $"{AlertTime}|" &
                                     $"{NextPaymentTime}|" &
                                     $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}|" &
                                     $"{XperiosViewModel.CurrentConfiguration.BusinessName}|" &
                                     $"{EnquiryTelNo}|" &
                                     ReplyEmail
            'if exists get the index and update the subst value
            Dim index = ContactActivityViewModelCollection.VmList.Where(Function(x) x.ItemModel IsNot Nothing AndAlso x.ItemModel.ContactActivityItemModels.Any(Function(i) i.LinkID.HasValue AndAlso i.LinkID.Value = .PaymentSchedule)).FirstOrDefault()

            ' An activity with an item linked to this schedule is reused, so repeated schedule
            ' changes update one activity instead of adding more.
            If index IsNot Nothing Then
                ' The new values are written to the first item model of the matched activity.
                index.ItemModel.ContactActivityItemModels(0).SubstitutionValues = SubstitutionValues
                Return New ServerReplyContext

            Else
                ' The reply returned by this call is not passed back to the caller.
                Dim ServerReply = Await ContactActivityViewModelCollection.AddContactActivityViewModelAsync(ContactID,
                                                                       ReplyEmailAddress,
                                                                        .Debtor_Email, Subject,
                                                                        MessageContentTemplateModel.MessageContentTypeEnum.ScheduleChangedForTransaction,
                                                                        .Debtor, Nothing, Nothing, SubstitutionValues,
                                                                        100002, .PaymentSchedule, Nothing, Nothing)
            End If

        End With

        Return New ServerReplyContext

    End Function

    Public Async Function SendPrintInvoiceEmailAsync(ByVal DLInvoiceViewModel As DLInvoiceViewModel) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim ContactActivityProxy As New ContactActivityProxy
        With DLInvoiceViewModel
            ' Only the debtor and ledger from the view model are sent; the proxy's reply replaces
            ' the empty one created above.
            ServerReply = Await ContactActivityProxy.SendDueInvoiceEmailToUser(.Debtor, .Ledger)

        End With

        Return ServerReply
    End Function

    Public Async Function SendPrintCreditEmailAsync(ByVal DLInvoiceViewModel As DLInvoiceViewModel) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim ContactActivityProxy As New ContactActivityProxy
        With DLInvoiceViewModel
            ' Same flow as the invoice method, but the proxy is asked for the credit memo instead.
            ServerReply = Await ContactActivityProxy.SendCreditMemoToUser(.Debtor, .Ledger)

        End With

        Return ServerReply
    End Function
#End Region


#Region "Create Invoice"

#End Region


End Class
