' Edits a single study member in a window and refreshes its item list afterwards, and emails
' revised study offer links to a chosen list of study members. The edit path resolves a view
' loader, opens the edit window and then either saves or reloads the current member's items,
' depending on whether the edit was confirmed. The email path fetches the HTML and plain text
' offer templates once. For each member it then loads the debtor, creates a seven-day web link and
' queues a contact activity that carries placeholder substitutions. Server failures are reported
' through BaseViewModel.DisplayErrorMessage, and the parent's UpdateProgress counter advances as
' members are handled.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Partial Public Class StudyMemberViewModelCollection
    Inherits PupilActivityViewModelCollection

#Region " Public Methods "

    ''' <summary>
    ''' Returns True only when the edit was confirmed and the item list update succeeded; a
    ''' cancelled edit reloads the items and returns False whether or not that reload works.
    ''' </summary>
    Public Async Function StudyMemberEditAsync(StudyDsc As String) As Task(Of Boolean)

        Dim StudyMemberEditVM As New StudyMemberEditViewModel(StudyDsc, $"{CurrentListViewModel.FirstName} {CurrentListViewModel.LastName}", CurrentListViewModel)
        Dim ViewLoader As IViewLoader = Bootstrapper.Resolve(GetType(IViewLoader))
        ' EditConfirmed is read straight after this call, so the outcome depends on the window
        ' having closed by the time LoadWindow returns.
        ViewLoader.LoadWindow("winStudyMemberEdit", StudyMemberEditVM, True)

        If StudyMemberEditVM.EditConfirmed Then
            Dim ServerReply = Await CurrentStudyMemberViewModel.StudyMemberItemViewModelCollection.UpdateListAsync()
            If Not ServerReply.Success Then
                BaseViewModel.DisplayErrorMessage("Update Study Member Items", ServerReply.ErrorContext, Nothing)
                Return False
            Else
                Return True
            End If
        Else
            ' A failed reload only shows an error; the result is False either way.
            Dim ServerReply = Await CurrentStudyMemberViewModel.LoadStudyMemberItemsAsync(True)
            If Not ServerReply.Success Then
                BaseViewModel.DisplayErrorMessage("Load Study Member Items", ServerReply.ErrorContext, Nothing)
            End If
            Return False
        End If

    End Function

#End Region

#Region " Member Activities "

    ''' <summary>
    ''' Queues one email activity per member that has a debtor email address; returns early without
    ''' sending anything if either template cannot be resolved.
    ''' </summary>
    Public Async Function PublishMemberOfferEmailAsync(StudyDsc As String, StudyMemberViewModelList As List(Of StudyMemberViewModel), ServiceType_ServiceTypeLK As LKServiceTypeModel) As Task

        ' Each value prefers the service type's setting and falls back to the configuration when
        ' that setting is an empty string.
        Dim BusinessTelNo As String = CoreFunctions.IIf(ServiceType_ServiceTypeLK.EnquiryTelNo = "", EnsembleViewModel.CurrentConfiguration.EnquiryTelNo, ServiceType_ServiceTypeLK.EnquiryTelNo)
        ' The from address has a further fallback: service type FromEmail, then configuration
        ' FromEmail, then the current user's contact email if both are empty.
        Dim BusinessEmailAddress As String = CoreFunctions.IIf(ServiceType_ServiceTypeLK.FromEmail = "", CoreFunctions.IIf(EnsembleViewModel.CurrentConfiguration.FromEmail = "", EnsembleViewModel.CurrentUser.ContactModel.Email, EnsembleViewModel.CurrentConfiguration.FromEmail), ServiceType_ServiceTypeLK.FromEmail)
        Dim BusinessReplyEmailAddress As String = CoreFunctions.IIf(ServiceType_ServiceTypeLK.ReplyEmail = "", EnsembleViewModel.CurrentConfiguration.ReplyEmail, ServiceType_ServiceTypeLK.ReplyEmail)
        Dim EmailTemplate_StudyOfferID As Guid? = ServiceType_ServiceTypeLK.EmailTemplateStudyOffer
        Dim EmailBodyHTML As String = ""
        Dim EmailBodyPlainText As String = ""
        ' Both templates are fetched here once and shared by every member in the loop.
        Using EmailTemplateProxy As New EmailTemplateProxy

            Dim ServerReplyHTML = Await EmailTemplateProxy.GetResolvedEmailTemplateAsync(EmailTemplateModel.EmailTemplateTypeEnum.StudyOffer, EmailTemplateModel.EmailTemplateFormatEnum.HTML, EmailTemplate_StudyOfferID, False)

            If Not ServerReplyHTML.Success Then
                BaseViewModel.DisplayErrorMessage("Send Invitation - Get HTML Email", ServerReplyHTML.ErrorContext, Nothing)
                Exit Function
            Else
                EmailBodyHTML = ServerReplyHTML.ReplyObject
            End If

            Dim ServerReplyPlain = Await EmailTemplateProxy.GetResolvedEmailTemplateAsync(EmailTemplateModel.EmailTemplateTypeEnum.StudyOffer, EmailTemplateModel.EmailTemplateFormatEnum.PlainText, EmailTemplate_StudyOfferID, False)

            If Not ServerReplyPlain.Success Then
                BaseViewModel.DisplayErrorMessage("Send Invitation - Get Plain Email", ServerReplyPlain.ErrorContext, Nothing)
                Exit Function
            Else
                EmailBodyPlainText = ServerReplyPlain.ReplyObject
            End If

        End Using

        ' The activity collection is created on first use and reused on later calls.
        If ContactActivityViewModelCollection Is Nothing Then
            ContactActivityViewModelCollection = New ContactActivityViewModelCollection(ParentRecordCardViewModel, ParentContainerViewModel, ParentViewModel, True)
        End If

        For Each StudyMemberViewModel As StudyMemberViewModel In StudyMemberViewModelList

            ' A member whose debtor lookup fails is skipped but still counts towards progress.
            Dim LoadLookupDebtorReplyContext = Await StudyMemberViewModel.LoadLookupDebtorAsync()

            If Not LoadLookupDebtorReplyContext.Success Then
                ParentRecordCardViewModel.UpdateProgress += 1
                Continue For
            End If

            Dim DebtorEmail = StudyMemberViewModel.ActivityDebtor_Email
            Dim ActivitySubject = $"Revised Link for Place Available on {StudyDsc}"
            Dim ActivityDebtorName = StudyMemberViewModel.ActivityDebtor_FirstName
            ' A first name shorter than two characters, such as "J", is replaced by title and
            ' surname, giving for example "Mr Smith".
            If ActivityDebtorName.Length < 2 Then ActivityDebtorName = $"{StudyMemberViewModel.ActivityDebtor_Title} {StudyMemberViewModel.ActivityDebtor_LastName}"
            Dim OnBehalfOf As String = ""
            ' OnBehalfOf keeps a trailing space so it can sit directly before the next template
            ' word; it stays empty when the debtor is the pupil.
            If StudyMemberViewModel.Debtor <> StudyMemberViewModel.PupilID Then
                OnBehalfOf = $"on behalf of {StudyMemberViewModel.PupilID_FirstName} "
            End If
            ' The close date is five days ahead and the link below expires after seven, so the
            ' link outlives the stated close date by two days.
            Dim CloseDate As String = String.Format("{0:dd-MMM-yy}", Date.Now.AddDays(5))

            If DebtorEmail <> "" Then

                Dim WebLinkProxy As New WebLinkProxy

                Dim WebLinkModel As New WebLinkModel With {
                        .WebLink = Guid.NewGuid,
                        .WebLinkType = CommunicationInfo.CommunicationLinkTypeEnum.StudyMemberInvite,
                        .WebLinkKey = StudyMemberViewModel.Debtor,
                        .WebLinkInfo = "",
                        .ExpiresDateTime = Date.Now.AddDays(7)
                    }

                ' If a link cannot be saved, the whole loop stops, so later members get no email
                ' and no progress increment.
                Dim ServerReply = Await WebLinkProxy.UpdateWebLinkAsync(WebLinkModel, False)

                If Not ServerReply.Success Then
                    BaseViewModel.DisplayErrorMessage("Send Inviation", $"An email informing {ActivityDebtorName} of the study cannot be sent due to an error creating the web link - {ServerReply.ErrorContext.Message}")
                    Exit For
                End If

                Dim WebPortalAddress As String = ""
                ' The address is built from the live or test portal for the customer prefix and
                ' ends with /Account/Register/ followed by the new link's GUID.
                WebPortalAddress = $"{WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest(), EnsembleViewModel.CurrentCustomer.CustomerPrefix)}/Account/Register/{WebLinkModel.WebLink.ToString()}"

                ' Search and replace lists are pipe-delimited and paired by position; the
                ' {BusinessEmailAddress} key is given the reply address, not the from address.
                Dim EmailKeySearchText As String = "{BusinessName}|{DebtorName}|{Narrative}|{OnBehalfOf}|{CloseDate}|{WebPortalAddress}|{BusinessTelNo}|{BusinessEmailAddress}"
                Dim EmailKeyReplaceText As String = $"{EnsembleViewModel.CurrentConfiguration.BusinessName}|{ActivityDebtorName}|{StudyDsc}|{OnBehalfOf}|{CloseDate}|{WebPortalAddress}|{BusinessTelNo}|{BusinessReplyEmailAddress}"

                Dim Communication As New CommunicationInfo With {
                    .ContactID = StudyMemberViewModel.Debtor,
                    .Email = DebtorEmail,
                    .FirstName = StudyMemberViewModel.DebtorViewModel.LKDebtorViewModel.FirstName,
                    .ContactName = StudyMemberViewModel.DebtorViewModel.LKDebtorViewModel.LastName,
                    .Individual = True,
                    .Mobile = StudyMemberViewModel.DebtorViewModel.LKDebtorViewModel.Mobile1,
                    .Title = StudyMemberViewModel.DebtorViewModel.LKDebtorViewModel.Title,
                    .LinkType = CommunicationInfo.CommunicationLinkTypeEnum.WebLink,
                    .LinkID = StudyMemberViewModel.StudyMember
                }
                ' The from address used for sending is the resolved BusinessEmailAddress.
                ContactActivityViewModelCollection.AddContactActivityViewModel(EnsembleViewModel.CurrentUser.UserID, BusinessEmailAddress, Communication, ActivitySubject, EmailBodyPlainText, EmailBodyHTML, EmailKeySearchText, EmailKeyReplaceText, Nothing)
            Else
                ' Without an email address, no web link is created and only a notice is shown, and
                ' progress still advances below.
                DisplayMessage("Send Inviation",
                               $"Please note an email informing {ActivityDebtorName} of the study cannot be sent as an email address is not held")
            End If

            ParentRecordCardViewModel.UpdateProgress += 1

        Next

    End Function

#End Region

End Class
