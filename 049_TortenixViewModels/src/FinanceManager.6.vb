' Handles withdrawing a pupil from an activity. PrepareWithdrawalDelegateAsync can load invoice
' detail first, then opens a finish dialog as a new display panel and wires its close and save
' actions. Save runs WithdrawalDelegateAsync, which posts an adjustment credit and, on success,
' updates the pupil activity's status, leave reason and finish date. It then starts
' SendWithdrawalEmailAsync without awaiting it. That routine resolves the sender details, fetches
' the templates, picks the booker or the debtor as recipient and hands the message to the
' class-level ContactActivityViewModelCollection, which it creates on first use.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Partial Public Class FinanceManager


#Region "Withdrawal"

    ''' <summary>
    ''' Prepare to withdraw
    ''' </summary>
    ''' <param name="PostTransactionViewModel"></param>
    Public Async Function PrepareWithdrawalDelegateAsync(ByVal PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)

        ' Stays Nothing when there is no invoice view model, so callers can get Nothing back
        ' rather than a reply, even though the dialog was opened.
        Dim lvServerReplyContext As ServerReplyContext = Nothing


        If PostTransactionViewModel.DLInvoiceViewModel IsNot Nothing Then

            ' The invoice line is only turned into transaction data after its detail has loaded,
            ' because CreateFromDLInvoiceLine works from that loaded detail.
            lvServerReplyContext = Await LoadDLInvoiceDetail(PostTransactionViewModel.DLInvoiceViewModel)

            If lvServerReplyContext.Success Then

                PostTransactionViewModel.CreateFromDLInvoiceLine()

            Else

                ' A failed invoice load returns before any panel is built, so no dialog appears
                ' and the failure reply goes back to the caller.
                Return lvServerReplyContext

            End If

        End If


        ' The dialog view is resolved through the bootstrapper's IViewLoader and bound to the same
        ' PostTransactionViewModel that the save and close actions below act on.
        Dim lvPupilChargeView = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetDialogView("ucFinishPupil", PostTransactionViewModel)

        Dim lvDisplayPanel As New DisplayPanelViewModel

        lvDisplayPanel.View = lvPupilChargeView
        lvDisplayPanel.ViewModel = PostTransactionViewModel
        ' Both lambdas capture lvDisplayPanel, so each one removes exactly the panel created by
        ' this call, even if several withdrawal dialogs are open.
        PostTransactionViewModel.CloseAction = Sub()
                                                   PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
                                                   PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Remove(lvDisplayPanel)
                                               End Sub
        ' The panel is removed only on success. After a failure it stays open for another
        ' attempt, and WithdrawalDelegateAsync has already shown the error. Save clicks made
        ' while a post is still running are ignored.
        PostTransactionViewModel.SaveAction = Async Function()
                                                  If PostTransactionViewModel.UpdateInProgress Then Return
                                                  PostTransactionViewModel.UpdateInProgress = True
                                                  Dim lvSaveReplyContext As ServerReplyContext = Await WithdrawalDelegateAsync(PostTransactionViewModel)
                                                  If lvSaveReplyContext.Success Then
                                                      PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = 0
                                                      PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Remove(lvDisplayPanel)
                                                  End If
                                                  ' The flag is cleared after both success and
                                                  ' failure, which lets a retry on a still-open panel
                                                  ' pass the guard above.
                                                  PostTransactionViewModel.UpdateInProgress = False
                                              End Function
        ' The actions are assigned before the panel is added, so the dialog never appears without
        ' working Save and Close handlers.
        PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Add(lvDisplayPanel)

        ' Selects the panel just appended. For example, with two panels already open, Count
        ' becomes 3 and index 2 is selected.
        PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.SelectedPanel = PostTransactionViewModel.ParentContainerViewModel.DisplayPanelCollectionViewModel.DisplayPanels.Count - 1


        Return lvServerReplyContext

    End Function


    ''' <summary>
    ''' Withdraw a pupil from an activity
    ''' </summary>
    ''' <param name="PostTransactionViewModel"></param>
    Private Async Function WithdrawalDelegateAsync(ByVal PostTransactionViewModel As PostTransactionViewModel) As Task(Of ServerReplyContext)

        ' Only a successful credit post changes the pupil activity. A failure leaves the
        ' activity's fields untouched.
        Dim lvServerReplyContext = Await PostDLAdjustmentCreditAsync(PostTransactionViewModel)

        If lvServerReplyContext.Success Then

            ' The old status is read before it is overwritten, because afterwards it is always "C"
            ' and the check below would lose its meaning.
            Dim lvPreviousBookingStatus As String = PostTransactionViewModel.PupilActivityViewModel.ActivityStatus

            PostTransactionViewModel.PupilActivityViewModel.ActivityStatus = "C"
            ' Leave reason, reason text and finish date come from the dialog's inputs
            ' (LeaveReasonLK, AdjReason, FinishDate) held on the same view model.
            PostTransactionViewModel.PupilActivityViewModel.ActivityLeaveReason = PostTransactionViewModel.LeaveReasonLK.ID
            PostTransactionViewModel.PupilActivityViewModel.ActivityLeaveReasonInfo = PostTransactionViewModel.AdjReason
            PostTransactionViewModel.PupilActivityViewModel.ActivityFinishDate = PostTransactionViewModel.FinishDate

            ' Only send email if previous status is not "W"
            If lvPreviousBookingStatus <> "W" Then
                ' SendWithdrawalEmailAsync is an Async Sub and is not awaited. The reply returned
                ' here does not reflect whether the email step worked, and any email error is
                ' shown from inside that routine.
                SendWithdrawalEmailAsync(PostTransactionViewModel)
            End If


        Else
            ' Errors are shown here, so the SaveAction only has to decide whether to close the
            ' panel.
            BaseViewModel.DisplayErrorMessage("Withdrawal", lvServerReplyContext.ErrorContext)
        End If

        Return lvServerReplyContext

    End Function

    ''' <summary>
    ''' Each setting falls back from the service type to the configuration. Under VB string
    ''' comparison, a Nothing value also equals "", so a missing value falls back as well.
    ''' </summary>
    Private Async Sub SendWithdrawalEmailAsync(ByVal PostTransactionViewModel As PostTransactionViewModel)

        Dim lvBusinessMobile As String = CoreFunctions.IIf(Of String)(PostTransactionViewModel.LKServiceTypeModel.EnquiryTelNo = "", EnsembleViewModel.CurrentConfiguration.EnquiryTelNo, PostTransactionViewModel.LKServiceTypeModel.EnquiryTelNo)

        ' From address order: service type FromEmail, then configuration FromEmail, then the
        ' current user's contact email.
        Dim lvFromEmailAddress As String = CoreFunctions.IIf(Of String)(PostTransactionViewModel.LKServiceTypeModel.FromEmail = "",
                                              CoreFunctions.IIf(Of String)(EnsembleViewModel.CurrentConfiguration.FromEmail = "", EnsembleViewModel.CurrentUser.ContactModel.Email, EnsembleViewModel.CurrentConfiguration.FromEmail),
                                              PostTransactionViewModel.LKServiceTypeModel.FromEmail)

        ' This reply-to address later fills the {BusinessEmailAddress} slot, not the sender.
        Dim lvReplyToEmailAddress As String = CoreFunctions.IIf(Of String)(PostTransactionViewModel.LKServiceTypeModel.ReplyEmail = "", EnsembleViewModel.CurrentConfiguration.ReplyEmail, PostTransactionViewModel.LKServiceTypeModel.ReplyEmail)

        Dim lvEmailTemplateHTML As String = ""
        Dim lvEmailTemplatePlain As String = ""

        ' The Using block disposes the proxy once the templates have been read, including on the
        ' early return.
        Using lvEmailTemplateProxy As New DataProxy.EmailTemplateProxy

            ' Requests the withdrawal templates for this service type's
            ' EmailTemplateWithdrawalProcessed setting, returning both HTML and plain text bodies.
            Dim lvServerObjectReplyContext = Await lvEmailTemplateProxy.GetResolvedEmailTemplatesAsync(Models.EmailTemplateModel.EmailTemplateTypeEnum.Withdrawal, PostTransactionViewModel.LKServiceTypeModel.EmailTemplateWithdrawalProcessed, False)

            If lvServerObjectReplyContext.Success Then

                lvEmailTemplateHTML = lvServerObjectReplyContext.ReplyObject.EmailTemplateHTML
                lvEmailTemplatePlain = lvServerObjectReplyContext.ReplyObject.EmailTemplatePlain

            Else

                BaseViewModel.DisplayErrorMessage("Send Withdrawal Email - Get email templates", lvServerObjectReplyContext.ErrorContext)
                ' Without templates nothing is queued for sending, and the withdrawal itself has
                ' already been saved.
                Return

            End If

        End Using

        ' Created lazily and kept on the class, so later calls reuse the same collection.
        If ContactActivityViewModelCollection Is Nothing Then
            ContactActivityViewModelCollection = New ContactActivityViewModelCollection(ContainingUpdateableViewModel, ParentContainerViewModel, Nothing, True)
        End If

        Dim lvRecipientAvailable As Boolean = False

        ' Default to use the calling type if found
        Dim lvLinkType As CommunicationInfo.CommunicationLinkTypeEnum = Nothing

        ' A category not listed here leaves lvLinkType as Nothing, which for an enum is its zero
        ' value.
        Select Case PostTransactionViewModel.PupilActivityViewModel.ActivityServiceTypeCategory
            Case ServiceTypeModel.ServiceTypeCategoryEnum.AfterSchoolClub
                lvLinkType = CommunicationInfo.CommunicationLinkTypeEnum.AfterSchool
            Case ServiceTypeModel.ServiceTypeCategoryEnum.DayNursery
                lvLinkType = CommunicationInfo.CommunicationLinkTypeEnum.DayNursery
            Case ServiceTypeModel.ServiceTypeCategoryEnum.Holidays
                lvLinkType = CommunicationInfo.CommunicationLinkTypeEnum.Holidays
            Case ServiceTypeModel.ServiceTypeCategoryEnum.Music
                lvLinkType = CommunicationInfo.CommunicationLinkTypeEnum.InstrumentTuition
            Case ServiceTypeModel.ServiceTypeCategoryEnum.Sport
                lvLinkType = CommunicationInfo.CommunicationLinkTypeEnum.SportsCoaching
            Case ServiceTypeModel.ServiceTypeCategoryEnum.WrapAround
                lvLinkType = CommunicationInfo.CommunicationLinkTypeEnum.WrapAround
            Case ServiceTypeModel.ServiceTypeCategoryEnum.Performance
                lvLinkType = CommunicationInfo.CommunicationLinkTypeEnum.PerformingArts
        End Select


        Dim lvCommunicationInfo As New CommunicationInfo

        Dim lvCCMessage As String = ""

        ' The booker takes priority. The debtor is used only when there is no booker, and with
        ' neither, no recipient is set.
        If PostTransactionViewModel.PupilActivityViewModel.ActivityBooker IsNot Nothing Then

            With lvCommunicationInfo

                .ContactID = PostTransactionViewModel.PupilActivityViewModel.ActivityBooker
                .Email = PostTransactionViewModel.PupilActivityViewModel.BookerViewModel.LKBookerViewModel.Email
                .FirstName = PostTransactionViewModel.PupilActivityViewModel.BookerViewModel.LKBookerViewModel.FirstName
                .ContactName = PostTransactionViewModel.PupilActivityViewModel.BookerViewModel.LKBookerViewModel.LastName
                .RecipiantName = PostTransactionViewModel.BookerName
                .Individual = True
                .Mobile = PostTransactionViewModel.PupilActivityViewModel.BookerViewModel.LKBookerViewModel.Mobile1
                .Title = PostTransactionViewModel.PupilActivityViewModel.BookerViewModel.LKBookerViewModel.Title
                .LinkType = lvLinkType
                .LinkID = PostTransactionViewModel.PupilActivityViewModel.ActivityEntryID

            End With

            ' The suffix is added only when the recipient is a different contact from the pupil.
            ' For example, a booker who is the pupil's parent gives " on behalf of
            ' <PupilFirstName> ".
            If PostTransactionViewModel.PupilActivityViewModel.ActivityBooker <> PostTransactionViewModel.PupilActivityViewModel.ActivityPupilID Then lvCCMessage = " on behalf of " & PostTransactionViewModel.PupilFirstName & " "

            lvRecipientAvailable = True

        ElseIf PostTransactionViewModel.PupilActivityViewModel.ActivityDebtor IsNot Nothing Then

            With lvCommunicationInfo

                .ContactID = PostTransactionViewModel.PupilActivityViewModel.ActivityDebtor
                .Email = PostTransactionViewModel.PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.Email
                .FirstName = PostTransactionViewModel.PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.FirstName
                .ContactName = PostTransactionViewModel.PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.LastName
                .RecipiantName = PostTransactionViewModel.DebtorName
                .Individual = True
                .Mobile = PostTransactionViewModel.PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.Mobile1
                .Title = PostTransactionViewModel.PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel.Title
                .LinkType = lvLinkType
                .LinkID = PostTransactionViewModel.PupilActivityViewModel.ActivityEntryID

            End With

            ' Same rule as for the booker, comparing the debtor's contact with the pupil.
            If PostTransactionViewModel.PupilActivityViewModel.ActivityDebtor <> PostTransactionViewModel.PupilActivityViewModel.ActivityPupilID Then lvCCMessage = " on behalf of " & PostTransactionViewModel.PupilFirstName & " "

            lvRecipientAvailable = True

        End If

        ' A booker or debtor without an email address cancels the send, even though a contact was
        ' found.
        If lvCommunicationInfo.Email = "" Then lvRecipientAvailable = False


        If lvRecipientAvailable Then

            ' lvActivity omits the on-behalf suffix, which appears only in the subject and the
            ' narrative.
            Dim lvActivity As String = "Withdrawal from " & PostTransactionViewModel.ActivityDsc
            Dim lvSubject As String = "Withdrawal from " & PostTransactionViewModel.ActivityDsc & lvCCMessage
            ' Placeholders are separated by "|" and matched by position with the six values in
            ' lvSysData.
            Dim lvSysTemplate As String = "{BusinessName}|{DebtorName}|{Narrative}|{WebPortalAddress}|{BusinessTelNo}|{BusinessEmailAddress}"
            ' "|" in the subject is replaced with "-" so it can't create an extra field. For
            ' example, an activity named "Art | Craft" gives the narrative "Withdrawal from Art -
            ' Craft". The portal address depends on the live-or-test setting and the current
            ' customer's prefix.
            Dim lvSysData As String = String.Format("{0}|{1}|{2}|{3}|{4}|{5}", EnsembleViewModel.CurrentConfiguration.BusinessName, lvCommunicationInfo.RecipiantName, lvSubject.Replace("|", "-"), WebPortal.WebPortalAddress(DataProxy.ProxyHelper.LiveOrTest(), EnsembleViewModel.CurrentCustomer.CustomerPrefix), lvBusinessMobile, lvReplyToEmailAddress)

            ' The current user is recorded as the originator, with the resolved From address, the
            ' recipient details and both template bodies passed together.
            ContactActivityViewModelCollection.AddContactActivityViewModel(EnsembleViewModel.CurrentUser.UserID, lvFromEmailAddress, lvCommunicationInfo, lvActivity, lvEmailTemplatePlain, lvEmailTemplateHTML, lvSysTemplate, lvSysData, Nothing)

        End If

    End Sub

#End Region

End Class
