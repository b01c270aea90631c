' Sends a secure message to the first recipient, records a new multi-recipient journal activity
' with its attachments, and estimates how many SMS segments a message will need after tag
' substitution for each recipient. Both saving paths build a Contact_ActivityJournalModel for the
' shared journal collection when that collection exists, then clear Modified and invoke
' CloseAction. If the main server call fails, an error is shown and the method returns early, so
' the dialog stays open. The segment count fetches each selected contact from the server to fill
' in the tags before measuring the text.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy


Partial Public Class CommunicationsViewModel
    Inherits DialogViewModel

#Region "Communication_Secure"
    ''' <summary>
    ''' Only Recipients(0) is used as the addressee. Recipients must hold at least one entry whose
    ''' ContactID has a value, or reading .Value throws.
    ''' </summary>
    Private Async Function SendSecureMessageAsync(IncludeSMSNotification As Boolean) As Threading.Tasks.Task

        'Send Mail
        Dim DirectRecipientContactid? As Guid = Me.Recipients.Item(0).ContactID
        Dim NotificationEmail As String = Me.Recipients.Item(0).Email

        Using MailProxy As New ContactActivityProxy
            ' The sender's user ID and work email come from the current user. The contact ID and
            ' notification email come from the first recipient, and the subject and body come from
            ' this dialog.
            Dim ServerReplyContext = Await MailProxy.SendSecureMessagesAsync(
                XperiosViewModel.CurrentUserModel.UserID,
                XperiosViewModel.CurrentUserModel.ContactModel.WorkEmail,
                DirectRecipientContactid.Value,
                Nothing,
                Me.Subject,
                NotificationEmail,
                Me.SecureMessage,
                Nothing
            )

            ' On failure the journal, Modified and the dialog are left untouched, so the user can
            ' send again.
            If Not ServerReplyContext.Success Then
                DisplayErrorMessage(XperiosLanguage.GetLanguageString("SendSecureMessage", "Send Secure Message"), ServerReplyContext.ErrorContext, True, Nothing)
                Exit Function
            End If

            'Update Journal
            If Me.Contact_ActivityJournalViewModelCollection IsNot Nothing Then
                ' The journal row is filled from the activity the server returned, not from local
                ' fields. Its first item supplies ToAddress, Recipient and SubstitutionValues, so
                ' the reply must contain at least one item model.
                Dim ContactActivityModel As ContactActivityModel = ServerReplyContext.Model

                ' The type and template fields get fixed numbers here, whereas
                ' AddJournalEntryAsync copies the dialog's ContactActivityType.
                ' ContactActivityItem is Guid.Empty because one row stands for the whole activity
                ' rather than for each item.
                Dim Contact_ActivityJournalModel As New Contact_ActivityJournalModel With {.ContactActivity = ContactActivityModel.ContactActivity,
                        .ContactActivityType = 11,
                        .ContactID = DirectRecipientContactid.Value,
                        .ContactActivityItem = Guid.Empty,
                        .FromAddress = ContactActivityModel.FromAddress,
                        .BCCMail = ContactActivityModel.BCCMail,
                        .Annotation = "",
                        .CCMail = ContactActivityModel.CCMail,
                        .DateStamp = ContactActivityModel.DateStamp,
                        .PlainContent = ContactActivityModel.PlainContent,
                        .Subject = ContactActivityModel.Subject,
                        .ToAddress = ContactActivityModel.ContactActivityItemModels.FirstOrDefault.ToAddress,
                        .HTMLContent = ContactActivityModel.HTMLContent,
                        .UserID = ContactActivityModel.UserID,
                        .Recipient = ContactActivityModel.ContactActivityItemModels.FirstOrDefault.Recipient,
                        .SubstitutionValues = ContactActivityModel.ContactActivityItemModels.FirstOrDefault.SubstitutionValues,
                        .FromUserName = XperiosViewModel.CurrentUserModel.ContactModel.FirstName & " " & XperiosViewModel.CurrentUserModel.ContactModel.LastName,
                        .EmailTemplateType = 999999,
                        .SubstitutionTags = Me.SubstitutionTags
                    }

                ' The view model is built against the collection before its ItemModel is set. The
                ' collection list is refreshed afterwards.
                Dim Contact_ActivityJournalViewModel As New Contact_ActivityJournalViewModel(Me.Contact_ActivityJournalViewModelCollection, True)
                Contact_ActivityJournalViewModel.ItemModel = Contact_ActivityJournalModel

                Me.Contact_ActivityJournalViewModelCollection.RefreshCollectionList()

            End If

            ' Modified is cleared before CloseAction, so the content counts as saved when the
            ' dialog closes.
            Me.Modified = False
            Me.CloseAction.Invoke

        End Using

    End Function

#End Region

#Region "Journal"
    ''' <summary>
    ''' Builds the activity on the client with a new Guid and stamps it with the current time.
    ''' Journal rows are added to the collection before the server save, so they stay in the list
    ''' even if that save fails.
    ''' </summary>
    Private Async Function AddJournalEntryAsync() As Threading.Tasks.Task(Of ServerReplyContext)
        'only for new records

        Me.HTMLSave = True
        Me.ContactActivityModel = New ContactActivityModel With {.ContactActivity = Guid.NewGuid(),
            .ContactActivityType = Me.ContactActivityType,
            .Subject = Me.Subject,
            .HTMLContent = Me.HTMLBody,
            .UserID = XperiosViewModel.CurrentUserModel.UserID,
            .DateStamp = Now}

        For Each CommunicationInfoViewModel As CommunicationInfoViewModel In Me.Recipients

            ' Each recipient gets its own item with a fresh Guid, linked to the parent activity. A
            ' recipient with no ContactID value makes .Value throw.
            Dim ContactActivityItemModel As New ContactActivityItemModel With {.ContactActivityItem = Guid.NewGuid,
                .ContactActivity = Me.ContactActivityModel.ContactActivity,
                .ContactID = CommunicationInfoViewModel.ContactID.Value}

            Me.ContactActivityModel.ContactActivityItemModels.Add(ContactActivityItemModel)

            If Me.Contact_ActivityJournalViewModelCollection IsNot Nothing Then

                ' There is one journal row per recipient, keyed by that recipient's item Guid.
                ' Fields that are not set in the activity initializer, such as FromAddress and
                ' CCMail, are copied as the model currently holds them.
                Dim Contact_ActivityJournalModel As New Contact_ActivityJournalModel With {.ContactActivity = Me.ContactActivityModel.ContactActivity,
                        .ContactActivityType = Me.ContactActivityModel.ContactActivityType,
                        .ContactID = ContactActivityItemModel.ContactID,
                        .ContactActivityItem = ContactActivityItemModel.ContactActivityItem,
                        .FromAddress = Me.ContactActivityModel.FromAddress,
                        .BCCMail = Me.ContactActivityModel.BCCMail,
                        .Annotation = ContactActivityItemModel.Annotation,
                        .CCMail = Me.ContactActivityModel.CCMail,
                        .DateStamp = Me.ContactActivityModel.DateStamp,
                        .PlainContent = Me.ContactActivityModel.PlainContent,
                        .Subject = Me.ContactActivityModel.Subject,
                        .ToAddress = ContactActivityItemModel.ToAddress,
                        .HTMLContent = Me.ContactActivityModel.HTMLContent,
                        .UserID = Me.ContactActivityModel.UserID,
                        .Recipient = ContactActivityItemModel.Recipient,
                        .SubstitutionValues = ContactActivityItemModel.SubstitutionValues,
                        .FromUserName = $"{XperiosViewModel.CurrentUserModel.ContactModel.FirstName} {XperiosViewModel.CurrentUserModel.ContactModel.LastName}"
                    }

                Dim Contact_ActivityJournalViewModel As New Contact_ActivityJournalViewModel(Me.Contact_ActivityJournalViewModelCollection, True)
                Contact_ActivityJournalViewModel.ItemModel = Contact_ActivityJournalModel

                ' The list is refreshed once per recipient inside the loop, not once at the end.
                Me.Contact_ActivityJournalViewModelCollection?.RefreshCollectionList()

            End If

        Next

        Using ContactActivityProxy As New ContactActivityProxy

            ' The activity and all its items are saved in one call. On failure the method returns
            ' that reply before any attachment is uploaded and without closing.
            Dim ServerReplyContext As ServerReplyContext = Await ContactActivityProxy.UpdateContactActivityModelAsync(Me.ContactActivityModel)
            If Not ServerReplyContext.Success Then
                DisplayErrorMessage(XperiosLanguage.GetLanguageString("Error", "Error"), XperiosLanguage.GetLanguageString("ErrorJournalEntry", "Error adding Journal Entries"), True)
                Return ServerReplyContext
            End If

            'Save the attachments
            Using AzureBlobManagerProxy As New AzureBlobManagerProxy

                'update Attachments
                For Each Attachment As ContactActivityAttachmentModel In Me.ContactActivityAttachmentModelList
                    ' Each attachment is relinked to the new activity ID before both the blob
                    ' upload and the metadata save. The attachment's own ID, as a string, becomes
                    ' the blob's parent folder name, and the local file named by
                    ' NewAttachmentFullFileName is uploaded.
                    Attachment.ContactActivity = Me.ContactActivityModel.ContactActivity
                    Dim Parent As String = Attachment.ContactActivityAttachment.ToString

                    Dim ContactActivityAttachmentServerReplyContext As ServerReplyContext = Await AzureBlobManagerProxy.SaveFileAsync(AzureStoreAccountEnum.DB, XperiosViewModel.CurrentCustomerModel.CustomerNo, "Attachments", Parent, Attachment.NewAttachmentFullFileName, Nothing, Nothing)
                    ' A failed upload shows an error but the loop continues. The metadata list is
                    ' still saved afterwards, even for files that failed to upload.
                    If Not ContactActivityAttachmentServerReplyContext.Success Then
                        DisplayErrorMessage(XperiosLanguage.GetLanguageString("Update Note", "Save Attachment"), ContactActivityAttachmentServerReplyContext.ErrorContext.Message, True)
                    End If
                Next

            End Using

            'save Contact_ActivityAttachment
            Using Contact_ActivityAttachmentProxy As New ContactActivityAttachmentProxy
                ' This assignment reuses the reply variable, so the method's return value reflects
                ' the attachment list save, not the activity save.
                ServerReplyContext = Await Contact_ActivityAttachmentProxy.UpdateContactActivityAttachmentModelListAsync(Me.ContactActivityAttachmentModelList)
                If Not ServerReplyContext.Success Then
                    DisplayErrorMessage(XperiosLanguage.GetLanguageString("Update Note", "Save Attachment"), ServerReplyContext.ErrorContext.Message, True)
                End If
            End Using

            ' The dialog closes even when attachment steps failed, because those failures only
            ' display messages.
            Me.Modified = False
            Me.CloseAction.Invoke

            Return ServerReplyContext

        End Using

    End Function
#End Region

    ''' <summary>
    ''' Returns the total number of 160-character segments across all selected SMS recipients, each
    ''' counted after its own tag substitution. For example, texts of 100 and 170 characters give 1
    ''' + 2 = 3, and an empty text adds 0.
    ''' </summary>
    Private Async Function GetNoOfMessagesAsync() As Threading.Tasks.Task(Of Integer)
        Dim SMSText As String
        Dim NoOfMessages As Integer = 0
        For Each CommunicationInfoViewModel As CommunicationInfoViewModel In Me.SelectedSMSRecipients
            'Set Finalized Text
            SMSText = Me.SMSText
            ' and substitute all tags that is being used here...
            If Me.UsedPropertyNames IsNot Nothing Then
                Using ContactProxy As New ContactProxy
                    ' Contacts are fetched one at a time. If a fetch fails, that recipient is
                    ' counted on the unsubstituted template length.
                    Dim ContactModelServerReplyContext = Await ContactProxy.GetContactModelAsync(CommunicationInfoViewModel.ContactID.Value)
                    If ContactModelServerReplyContext.Success Then

                        Dim ContactModel = ContactModelServerReplyContext.Model

                        For Each UsedProperty In Me.UsedPropertyNames

                            Dim SubstitutionPropertyName = "{" & UsedProperty & "}"
                            ' Only tags that actually appear in the text are resolved through
                            ' GetSub, and every occurrence of a tag is replaced at once.
                            If SMSText.IndexOf(SubstitutionPropertyName, StringComparison.CurrentCulture) >= 0 Then
                                Dim ReplaceText As String = Me.GetSub(UsedProperty, CommunicationInfoViewModel.CommunicationInfoModel, ContactModel)
                                'replace the substitution string with value
                                SMSText = SMSText.Replace(SubstitutionPropertyName, ReplaceText)
                            End If

                        Next
                    End If
                End Using
            End If
            'Ever message needs to be set by 160
            Dim TemplateLength As Double = SMSText.Length / 160
            ' Any partial segment counts as a whole one. For example, 161 characters gives
            ' 1.00625, which rounds up to 2, while exactly 160 characters gives 1.
            NoOfMessages += Math.Ceiling(TemplateLength)
        Next
        Return NoOfMessages
    End Function

End Class
