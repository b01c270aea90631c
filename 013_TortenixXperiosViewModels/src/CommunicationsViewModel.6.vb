' Prepares and records an outgoing email from the dialog's template or merge fields, recipients,
' attachments and body. Either a template branch or a merge branch fills each recipient's
' pipe-separated substitution values and builds one contact-activity model. That model is then
' shared by three later steps, run in order: uploading attachments, adding journal rows to the
' open journal collection, and saving the activity through the proxy. Any failure before the model
' exists, or when saving it, shows an error and returns, which leaves the dialog open.
Option Explicit On

Imports System.Reflection.PortableExecutable
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class CommunicationsViewModel
    Inherits DialogViewModel
    Implements ICommunicationsViewModel

    Private Async Function SendMailAsync() As Task

        ' Cleared so that only invitation templates and merge sends carry tags. The merge
        ' branch sets it to its field list, and every journal row copies this value.
        SubstitutionTags = ""

        ' Both branches either assign this or return, so the steps after the If always see a built
        ' model.
        Dim J_model As Xperios.Models.ContactActivityModel = Nothing

        If SelectedTemplate IsNot Nothing Then

            ' Recipients with an empty Email are skipped here, but they are still passed into the
            ' activity model below with whatever values they already carry.
            For Each jrecipient In SelectedMailRecipients.Where(Function(x) x.Email <> "")

                ' Stays None for every template type other than UserInvitation, in which case no
                ' link is created and the recipient's substitution values are left untouched.
                Dim CommunicationLinkType As Xperios.Models.CommunicationInfoModel.CommunicationLinkTypeEnum = CommunicationInfoModel.CommunicationLinkTypeEnum.None

                If SelectedTemplate.TemplateType = MessageContentTemplateModel.MessageContentTypeEnum.UserInvitation Then

                    SubstitutionTags = "{BusinessName}|{UserName}|{WebPortalAddress}|{BusinessTelNo}|{BusinessEmailAddress}|{IssueUserName}"
                    CommunicationLinkType = CommunicationInfoModel.CommunicationLinkTypeEnum.CreateUser


                    Dim WebLinkProxy As New WebLinkProxy

                    ' A fresh GUID per recipient gives each invitee a separate link, keyed to
                    ' their ContactID.
                    Dim WebLinkModel As New WebLinkModel With {.WebLink = Guid.NewGuid(), .WebLinkType = CommunicationLinkType}
                    WebLinkModel.WebLinkKey = jrecipient.ContactID
                    WebLinkModel.WebLinkInfo = XperiosViewModel.CurrentUserModel.ContactModel.FirstName
                    ' The link expires seven days after this local time.
                    WebLinkModel.ExpiresDateTime = Now.AddDays(7)

                    Dim newCallResult = Await WebLinkProxy.UpdateWebLinkModelAsync(WebLinkModel)

                    ' Returning here records no activity, but links already saved for earlier
                    ' recipients in this loop stay saved.
                    If newCallResult.Success = False Then
                        DisplayErrorMessage("Send Invitation", $"An email inviting {jrecipient.RecipiantName} to be a user failed due to error - {newCallResult.ErrorContext.Message}", True)
                        Return
                    End If

                    ' The portal address is chosen by the live or test setting and the customer
                    ' prefix, then the customer ID and the new GUID are appended, giving
                    ' ".../Admin/Weblink/{CustomerID}?weblink={GUID}".
                    Dim linkAddress As String = $"{Xperios.Models.WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest(), XperiosViewModel.CurrentCustomerModel.CustomerPrefix)}/Admin/Weblink/{XperiosViewModel.CurrentCustomerModel.CustomerID.ToString()}?weblink={WebLinkModel.WebLink.ToString()}"

                    jrecipient.CommunicationInfoModel.SubstitutionValues = $"{XperiosViewModel.CurrentConfiguration.BusinessName}|{jrecipient.FirstName}|{linkAddress}|{XperiosViewModel.CurrentConfiguration.EnquiryTelNo}|{ReplyEmail.Email}|{XperiosViewModel.CurrentUserModel.ContactModel.FirstName}"
                End If
            Next

            ' The To, Cc and Bcc lists carry each recipient's CommunicationInfoModel, so the
            ' SubstitutionValues set in the loop travel with them.
            J_model = Xperios.Models.ContactActivityModel.CreateContactActivityModel(XperiosViewModel.CurrentUserModel.UserID,
                                                                                  FromEmail.Email,
                                                                                  SelectedMailRecipients.Select(Function(x) x.CommunicationInfoModel).ToList(),
                                                                                  CcMailRecipients.Select(Function(x) x.CommunicationInfoModel).ToList(),
                                                                                  BccMailRecipients.Select(Function(x) x.CommunicationInfoModel).ToList(),
                                                                                  Subject,
                                                                                  SelectedTemplate.TemplateType,
                                                                                  HTMLBody,
                                                                                  SubstitutionTags,
                                                                                  Nothing,
                                                                                  ContactActivityAttachmentModelList)
        Else

            Try
                ' Joins the used property names with "|". For example {"FirstName","City"} gives
                ' "FirstName|City", and Nothing or an empty list gives "".
                Dim SelectedMergeFields As String = ""
                If UsedPropertyNames IsNot Nothing Then

                    For Each fieldname In UsedPropertyNames

                        If SelectedMergeFields <> "" Then
                            SelectedMergeFields = $"{SelectedMergeFields}|"
                        End If

                        SelectedMergeFields = $"{SelectedMergeFields}{fieldname}"

                    Next
                End If


                For Each jrecipient In SelectedMailRecipients.Where(Function(x) x.Email <> "")

                    Dim UsedProperty_SubstitutionValues As String = ""
                    ' A flag is used instead of testing for an empty string so that an empty first
                    ' value still keeps its slot: the values "" and "Leeds" give "|Leeds", which
                    ' stays aligned with "FirstName|City".
                    Dim isFirstValue As Boolean = True

                    If UsedPropertyNames IsNot Nothing Then

                        ' Each recipient's contact is fetched separately, so the values come from
                        ' that contact's current stored data.
                        Using geBlobProxy As New ContactProxy
                            Dim Response = Await geBlobProxy.GetContactModelAsync(jrecipient.ContactID)

                            ' If the contact lookup fails, an error is shown and the send stops.
                            If Response.Success = True Then
                                Dim ContactModelItem = Response.Model

                                For Each propertyname In UsedPropertyNames
                                    ' Values are appended in the same order as UsedPropertyNames,
                                    ' matching the tag list built above.
                                    Dim SubstitutionValue = GetSub(propertyname, jrecipient.CommunicationInfoModel, ContactModelItem)
                                    If isFirstValue Then
                                        UsedProperty_SubstitutionValues = $"{UsedProperty_SubstitutionValues}{SubstitutionValue}"
                                        isFirstValue = False
                                    Else
                                        UsedProperty_SubstitutionValues = $"{UsedProperty_SubstitutionValues}|{SubstitutionValue}"
                                    End If
                                Next

                            Else
                                DisplayErrorMessage("Send Email", $"An error occurred while sending the email to {jrecipient.RecipiantName}: {Response.ErrorContext.Message}", True)
                                Return
                            End If
                        End Using

                    End If

                    ' When UsedPropertyNames is Nothing this sets an empty string, which matches
                    ' the empty tag list.
                    jrecipient.CommunicationInfoModel.SubstitutionValues = UsedProperty_SubstitutionValues

                Next


                ' Stored on the view model because the journal rows built after the If read
                ' SubstitutionTags, not SelectedMergeFields.
                SubstitutionTags = SelectedMergeFields

                ' With no template selected, this constant is also written as
                ' EmailTemplateType on every journal row below.
                J_model = Xperios.Models.ContactActivityModel.CreateContactActivityModel(XperiosViewModel.CurrentUserModel.UserID,
                                                                       FromEmail.Email,
                                                                       SelectedMailRecipients.Select(Function(x) x.CommunicationInfoModel).ToList(),
                                                                       CcMailRecipients.Select(Function(x) x.CommunicationInfoModel).ToList(),
                                                                       BccMailRecipients.Select(Function(x) x.CommunicationInfoModel).ToList(),
                                                                       Subject,
                                                                       999999,
                                                                       HTMLBody,
                                                                       SelectedMergeFields,
                                                                       Nothing,
                                                                       ContactActivityAttachmentModelList)

            Catch ex As Exception
                ' Any exception from the lookups or from building the model ends the send before
                ' attachments are uploaded or anything is journalled.
                DisplayErrorMessage("Send Email", $"An error occurred while sending the email: {ex.Message}", True)
                Return
            End Try

        End If

        Using azureblobproxy As New AzureBlobManagerProxy
            For Each nattachment In ContactActivityAttachmentModelList
                ' The stored blob name comes from the attachment's ContactActivityAttachment
                ' value, and the local file is read from NewAttachmentFullFileName.
                Dim sFullFileName As String = nattachment.ContactActivityAttachment.ToString

                Dim JourRes = Await azureblobproxy.SaveFileAsync(DataEnums.AzureStoreAccountEnum.Customer, XperiosViewModel.CurrentCustomerModel.CustomerNo, "Attachments", sFullFileName, nattachment.NewAttachmentFullFileName, Nothing)

                ' An upload failure is only reported, so the loop and the activity save still go
                ' ahead.
                If JourRes.Success = False Then
                    DisplayErrorMessage(XperiosLanguage.GetLanguageString("SendMail", "Send Mail"), JourRes.ErrorContext.Message)
                End If

            Next

        End Using

        ' Journal rows are built only when a journal collection is open. Shared fields come from
        ' the activity model, and recipient-specific fields come from each item.
        For Each nItm In J_model.ContactActivityItemModels

            If Contact_ActivityJournalViewModelCollection IsNot Nothing Then
                Dim newJournalEntry As New Xperios.Models.Contact_ActivityJournalModel With {
                        .ContactActivity = J_model.ContactActivity,
                        .ContactActivityType = J_model.ContactActivityType,
                        .ContactID = nItm.ContactID,
                        .ContactActivityItem = nItm.ContactActivityItem,
                        .FromAddress = J_model.FromAddress,
                        .BCCMail = J_model.BCCMail,
                        .Annotation = nItm.Annotation,
                        .CCMail = J_model.CCMail,
                        .DateStamp = J_model.DateStamp,
                        .PlainContent = J_model.PlainContent,
                        .Subject = J_model.Subject,
                        .ToAddress = nItm.ToAddress,
                        .HTMLContent = J_model.HTMLContent,
                        .UserID = J_model.UserID,
                        .Recipient = nItm.Recipient,
                        .SubstitutionValues = nItm.SubstitutionValues,
                        .FromUserName = $"{XperiosViewModel.CurrentUserModel.ContactModel.FirstName} {XperiosViewModel.CurrentUserModel.ContactModel.LastName}",
                        .EmailTemplateType = J_model.EmailTemplateType,
                        .SubstitutionTags = SubstitutionTags
                        }


                ' The collection is refreshed once for each item, so every new row is picked up as
                ' it is added.
                Dim newJournalEntryVM As New Contact_ActivityJournalViewModel(Contact_ActivityJournalViewModelCollection, True) With {.ItemModel = newJournalEntry}
                Contact_ActivityJournalViewModelCollection.RefreshCollectionList()
            End If

        Next

        Using contact_activitybroxy As New ContactActivityProxy

            ' This is the only step that persists the activity. The journal rows added above are
            ' local only, and they remain in the collection even if this save fails.
            Dim JournalUpdateResult = Await contact_activitybroxy.UpdateContactActivityModelAsync(J_model)

            ' On failure the dialog stays open and Modified is left unchanged, so the user can
            ' retry.
            If JournalUpdateResult.Success = False Then
                DisplayErrorMessage(XperiosLanguage.GetLanguageString("Error", "Error"), XperiosLanguage.GetLanguageString("ErrorJournalEntry", "Error adding Journal Entries"))
                Return
            End If

            Contact_ActivityJournalViewModelCollection?.RefreshCollectionList()

            ' Cleared before closing so the dialog does not treat the sent message as unsaved
            ' changes.
            Modified = False

            CloseAction.Invoke()

        End Using

    End Function

End Class
