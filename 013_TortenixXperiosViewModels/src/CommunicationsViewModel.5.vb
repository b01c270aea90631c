' Routes the communications dialog's command strings to their actions: sending email, secure
' messages and SMS, managing attachments and recipients, applying templates, building SMS
' placeholders and toggling panels. Each command this class handles returns a successful
' CommandReplyContext, including when a validation message stops the action. Any other command
' goes to the base class. Branches that change visible panels or collections call
' ToolbarCoordinator.RefreshToolbarOnce, and they raise a change for SelectedMailRecipients so
' that bound views recompute it.
Imports System.IO
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports Core = Tortenix.Xperios.Core
Imports HtmlAgilityPack
Imports SkiaSharp
Imports System.Threading.Tasks


Partial Public Class CommunicationsViewModel
    Inherits DialogViewModel
    Implements ICommunicationsViewModel

#Region "Commands .."

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        ' "ExitWindow" has its own Select, so it hides the editor and then falls into the second
        ' Select's Case Else, which passes it on to the base handler.
        Select Case CStr(Param)

            Case "ExitWindow"
                Me.IsEditorVisible = False

        End Select

        Select Case CStr(Param)

            Case "SaveRecord"

                ' Only JournalEntry mode saves anything here, and every mode still returns
                ' success.
                Select Case Me.CommunicationMode

                    Case CommunicationsViewModel.CommunicationModeEnum.JournalEntry

                        Dim Result = Await Me.AddJournalEntryAsync()

                End Select

                Return New CommandReplyContext(True)

            ' Hides the contacts and purchase panels and shows the SMS send panel again, then
            ' refreshes the toolbar to match.
            Case "Back"

                Me.LKContactsVisible = False
                Me.SMSPurchaseVisible = False
                Me.SendSMSVisible = True

                Me.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "Popout"

                Me.DisplayContainerViewModel.PopoutFlyout()

                ' The journal collection may not exist, so it is checked before the pop-out turns
                ' on its browser.
                If Me.Contact_ActivityJournalViewModelCollection IsNot Nothing Then
                    Me.Contact_ActivityJournalViewModelCollection.ShowWebBrowser = True
                End If

                Return New CommandReplyContext(True)

            Case "ShowCcAndBcc"

                Me.ShowCcAndBcc = Not Me.ShowCcAndBcc
                Return New CommandReplyContext(True)

            Case "SendMail"

                ' A blank subject shows an error and ends the command, still with a success reply,
                ' and no mail is sent.
                If Me.Subject = "" Then

                    BaseViewModel.DisplayErrorMessage("Send Mail", "Please enter a subject", True)
                    Return New CommandReplyContext(True)

                End If

                ' Sending needs at least one selected recipient with a non-blank email, so two
                ' selected recipients whose emails are both "" are rejected.
                If Me.SelectedMailRecipients.Where(Function(x) Not x.Email = "").Any = False Then

                    BaseViewModel.DisplayErrorMessage("Send Mail", "Please select at least one recipient with a valid email address", True)
                    Return New CommandReplyContext(True)

                End If

                Me.HTMLSave = True

                Await Me.SendMailAsync()

                ' The editor closes only after SendMailAsync has finished.
                Me.IsEditorVisible = False

                Return New CommandReplyContext(True)

            Case "SendSecureMessage"

                Await Me.SendSecureMessageAsync(False)

                Return New CommandReplyContext(True)

            Case "Discard"

                Me.CloseAction.Invoke()

                Return New CommandReplyContext(True)

            Case "Attach"


                ' Each returned pair's key is a full file path, used for both the display name and
                ' NewAttachmentFullFileName, and its value becomes AttachmentType.
                Dim FilesSelected = CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetFilesDialog("", "")

                '' Add Attachmnets to list box & associate with collection
                For Each File As KeyValuePair(Of String, String) In FilesSelected

                    Dim Attachment As New ContactActivityAttachmentModel With {.AttachmentName = Path.GetFileName(File.Key),
                                                                               .NewAttachmentFullFileName = File.Key,
                                                                               .AttachmentType = File.Value}

                    Me.AddAttachment(Attachment)

                Next

                Return New CommandReplyContext(True)

            Case "DeleteAttachment"

                ' Removes the selected attachment view model, and the toolbar refresh then
                ' reflects the shorter list.
                Me.ContactActivityAttachmentViewModelList.Remove(Me.SelectedContactActivityAttachmentViewModel)

                Me.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "ViewTemplates"

                ' The panel toggles, and templates of the Communications type are loaded on every
                ' toggle, including when the panel is hidden.
                Me.TemplatesVisible = Not Me.TemplatesVisible

                Dim TypeFliters As New List(Of MessageContentTemplateModel.MessageContentTypeEnum)

                TypeFliters.Add(MessageContentTemplateModel.MessageContentTypeEnum.Communications)

                Dim ServerReplyContext = Await Me.LoadTemplatesAsync(TypeFliters, False)

                Me.RaisePropertyChanged("TemplatesVisible")

                ' The ApplyTemplate toolbar item is shown only while the templates panel is
                ' visible.
                ToolBarItems.Where(Function(x) x.ToolBarItemKey = "ApplyTemplate").FirstOrDefault.ToolBarItemVisible = Me.TemplatesVisible

                Return New CommandReplyContext(True)

            Case "ApplyTemplate"

                ' The template HTML replaces the whole body and does not append to it.
                Me.HTMLBody = Me.SelectedTemplate.HTML

                Select Case Me.SelectedTemplate.TemplateType

                    Case MessageContentTemplateModel.MessageContentTypeEnum.ZendevioInvitationTemplate

                        Me.Subject = "Invitation to access the " & XperiosViewModel.CurrentConfiguration.BusinessName & " online portal"

                        Me.HTMLTemplateMessage = "Email list will be filter to non Zendevio account emails"

                        '' auto select not on Zendevio
                        For Each Recipient As CommunicationInfoViewModel In Me.Recipients

                            ' For an invitation template, recipients without a ZendevioID are
                            ' selected and all others are deselected, so any earlier choice is
                            ' overwritten.
                            If Recipient.CommunicationInfoModel.ZendevioID Is Nothing Then

                                Recipient.IsSelected = True
                            Else

                                Recipient.IsSelected = False

                            End If

                        Next

                        Me.RaisePropertyChanged("SelectedMailRecipients")

                    ' Other template types set only the message and leave the recipient selection
                    ' as it was.
                    Case Else

                        Me.HTMLTemplateMessage = "Email list will be filter to non Zendevio account emails"

                End Select

                Return New CommandReplyContext(True)


            Case "AddSub"

                ' Spaces are stripped to build the placeholder, so "First Name" becomes
                ' "{FirstName}", which is always appended to SMSText.
                Dim Property_Portion = "{" & Me.SelectedProperty.Replace(" ", "") & "}"

                Me.SMSText += Property_Portion

                ' UsedProperties is a pipe-separated list of distinct placeholders, and
                ' UsedPropertyNames keeps the unstripped names for duplicate checks. Adding "First
                ' Name", then "City", then "First Name" gives "{FirstName}|{City}", while SMSText
                ' holds all three placeholders.
                If Me.UsedProperties = "" Then

                    Me.UsedProperties += Property_Portion
                    ' The name list starts fresh whenever UsedProperties is empty.
                    Me.UsedPropertyNames = New List(Of String)
                    Me.UsedPropertyNames.Add(Me.SelectedProperty)

                Else

                    If Me.UsedPropertyNames.IndexOf(Me.SelectedProperty) = -1 Then

                        Me.UsedProperties += "|" & Property_Portion
                        Me.UsedPropertyNames.Add(Me.SelectedProperty)

                    End If

                End If

                Return New CommandReplyContext(True)

            Case "SendText"

                '' Send SMS logic ..
                Dim Count = Await Me.GetNoOfMessagesAsync()

                ' The message count is computed first and passed to the send.
                Await Me.SendSMSAsync(Count)

                Return New CommandReplyContext(True)

            Case "RemoveRecipient"

                ' Removes the recipient under the cursor rather than the selected ones.
                Me.Recipients.Remove(Me.CurrentRecipient)

                Me.RaisePropertyChanged("SelectedMailRecipients")
                Me.ToolbarCoordinator.RefreshToolbarOnce()

                Return New CommandReplyContext(True)

            Case "SelectToContact"

                ' The To picker uses the Email list type only in Email mode and None in every
                ' other mode.
                If Me.CommunicationMode = CommunicationModeEnum.Email Then

                    Me.SelectContactView(RecipientListTypeEnum.Email)

                Else

                    Me.SelectContactView(RecipientListTypeEnum.None)

                End If

                Return New CommandReplyContext(True)

            Case "SelectCcContact"

                Me.SelectContactView(RecipientListTypeEnum.Cc)

                Return New CommandReplyContext(True)

            Case "SelectBccContact"

                Me.SelectContactView(RecipientListTypeEnum.BCC)

                Return New CommandReplyContext(True)

            Case "ShowSender"

                Me.ShowSender = Not Me.ShowSender
                Return New CommandReplyContext(True)

            Case "SelectSender"

                Me.ShowFromSelector = Not Me.ShowFromSelector
                Return New CommandReplyContext(True)

            Case "OpenAI"

                Me.OpenAIIsSelected = True

                Return New CommandReplyContext(True)

            Case "PurchaseSMS"

                Await Me.PurchaseSMSAsync()

                Return New CommandReplyContext(True)

            Case Else

                ' Commands not matched above, including "ExitWindow", are handled by the base
                ' class.
                Return Await MyBase.ProcessCommandAsync(Param)

        End Select

    End Function

#End Region


End Class
