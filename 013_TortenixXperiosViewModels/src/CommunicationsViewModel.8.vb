' Sends SMS messages from the communications dialog and switches the dialog between communication
' modes. SendSMSAsync checks the credit cost against RemainingMessageCredits and asks for
' confirmation when needed. It then builds a single contact activity with one item per recipient
' that has a mobile number, saves it through ContactActivityProxy and closes the dialog. If
' credits run short, PurchaseSMSAsync swaps in the SMS purchase view, and ReturnToSendSMSAsync
' swaps back and reloads the balance. The HTMLBody and CommunicationMode setters set the title,
' icon and default body, then refresh the toolbar.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class CommunicationsViewModel
    Inherits DialogViewModel
    Implements ICommunicationsViewModel

    ''' <summary>
    ''' Chooses the dialog name, icon and default body in the CommunicationMode setter; None and
    ''' Mailshots both fall to its Case Else.
    ''' </summary>
    Public Enum CommunicationModeEnum
        None
        Email
        SMS
        SecureMessage
        JournalEntry
        Mailshots
    End Enum

    Public Enum RecipientListTypeEnum
        None
        Email
        Cc
        BCC
    End Enum


#Region "SMS"
    ''' <summary>
    ''' MessageCredits is the total cost of the send; sending only goes ahead when it does not
    ''' exceed RemainingMessageCredits.
    ''' </summary>
    Private Async Function SendSMSAsync(MessageCredits As Integer) As Task
        If MessageCredits > RemainingMessageCredits Then
            DisplayErrorMessage(XperiosLanguage.GetLanguageString("NotEnoughCredits_Label", "Not Enough Credits"),
                         XperiosLanguage.GetLanguageString("NotEnoughCreditsMessage_Label", "You do not have enough credits to send these messages"), True)
            ' After the error the purchase view opens instead, so nothing is saved on this path.
            Await PurchaseSMSAsync()

        Else
            SubstitutionTags = ""
            Dim Okay As Boolean = True
            ' Confirmation is asked only for list sends costing more than one credit; for example,
            ' 3 credits with 10 remaining shows "3/10" in the prompt.
            If MessageCredits > 1 AndAlso RecipientMode = RecipientModeEnum.List Then
                Okay = Question(XperiosLanguage.GetLanguageString("SendMessage_Label", "Send Message(s)?"),
                                      XperiosLanguage.GetLanguageString("SendingThese_Label", "Sending this/these will use") & " " & MessageCredits.ToString & "/" & RemainingMessageCredits.ToString & " " &
                                      XperiosLanguage.GetLanguageString("RemainingCredits_Label", "of your remaining message credits"))
            End If

            If Okay Then

                ' One activity is shared by every recipient, and its new Guid links each item and
                ' journal entry back to it.
                Dim rCA As New ContactActivityModel With {
                    .ContactActivity = Guid.NewGuid,
                    .Subject = "",
                    .UserID = XperiosViewModel.CurrentUserModel.UserID,
                    .DateStamp = DateTime.Now,
                    .ContactActivityType = 6,
                    .PlainContent = SMSText,
                    .NoOfMessageCredits = MessageCredits
                    }

                ' In VB a Nothing string compares equal to "", so Nothing is stored as "" here.
                rCA.SubstitutionTags = If(UsedProperties = "", "", UsedProperties)
                Dim FailedSMSRecipientNames = ""
                For Each r In SelectedSMSRecipients

                    ' A recipient with an empty or Nothing mobile gets no item and is only named
                    ' in the failure text.
                    If r.Mobile <> "" Then
                        Dim subVals As String = ""
                        Dim isFirstValue As Boolean = True
                        If UsedPropertyNames IsNot Nothing Then

                            ' The contact is fetched once per recipient; if the fetch fails,
                            ' subVals stays "" and the item is still added.
                            Using vContactProxy As New ContactProxy
                                ' ContactID is nullable, and .Value throws if it has no value.
                                Dim rContactModel = Await vContactProxy.GetContactModelAsync(r.ContactID.Value)

                                If rContactModel.Success Then
                                    ' Values are joined with "|" in UsedPropertyNames order, so
                                    ' values A, B and C become "A|B|C". The first value is taken
                                    ' without a leading separator.
                                    For Each userProperty In UsedPropertyNames

                                        Dim userPropertyValue As String = GetSub(userProperty, r.CommunicationInfoModel, rContactModel.Model)

                                        If isFirstValue Then
                                            subVals = userPropertyValue
                                            isFirstValue = False
                                        Else
                                            subVals = subVals & "|" & userPropertyValue
                                        End If
                                    Next
                                End If

                            End Using
                        End If

                        Dim rCQI As New Models.ContactActivityItemModel With {
                        .ContactActivity = rCA.ContactActivity,
                        .ContactID = r.ContactID.Value,
                        .ToAddress = r.Mobile,
                        .SubstitutionValues = subVals
                        }

                        ' Items only accumulate in memory here; they are saved together with the
                        ' activity after the loop.
                        rCA.ContactActivityItemModels.Add(rCQI)

                        ' Journal view models are built only when a journal collection is attached
                        ' to this dialog.
                        If Contact_ActivityJournalViewModelCollection IsNot Nothing Then
                            Dim rCA_JournalModel As New Contact_ActivityJournalModel With {
                                .ContactActivity = rCA.ContactActivity,
                                .ContactActivityType = rCA.ContactActivityType,
                                .ContactID = rCQI.ContactID,
                                .ContactActivityItem = rCQI.ContactActivityItem,
                                .FromAddress = rCA.FromAddress,
                                .BCCMail = rCA.BCCMail,
                                .Annotation = rCQI.Annotation,
                                .CCMail = rCA.CCMail,
                                .DateStamp = rCA.DateStamp,
                                .PlainContent = rCA.PlainContent,
                                .Subject = rCA.Subject,
                                .ToAddress = rCQI.ToAddress,
                                .HTMLContent = rCA.HTMLContent,
                                .UserID = rCA.UserID,
                                .Recipient = rCQI.Recipient,
                                .SubstitutionValues = rCQI.SubstitutionValues,
                                .FromUserName = XperiosViewModel.CurrentUserModel.ContactModel.FirstName & " " & XperiosViewModel.CurrentUserModel.ContactModel.LastName
                                }

                            Dim rCA_JournalViewModel As New Contact_ActivityJournalViewModel(Contact_ActivityJournalViewModelCollection, True)

                            rCA_JournalViewModel.ItemModel = rCA_JournalModel

                        End If
                    Else

                        If FailedSMSRecipientNames = "" Then
                            FailedSMSRecipientNames = XperiosLanguage.GetLanguageString("NotSentSMS", "A Message was not sent to") & ": " & r.ContactName
                        Else
                            FailedSMSRecipientNames = FailedSMSRecipientNames & ", " & r.ContactName
                        End If

                    End If
                Next

                ' The whole activity and all its items are saved in one call. On failure the
                ' dialog stays open and Modified keeps its value.
                Using vContactActivityProxy As New ContactActivityProxy
                    Dim cts = Await vContactActivityProxy.UpdateContactActivityModelAsync(rCA)

                    If Not cts.Success Then
                        DisplayErrorMessage(XperiosLanguage.GetLanguageString("Error", "Error"),
                                         XperiosLanguage.GetLanguageString("ErrorJournalEntry", "Error adding Journal Entries"), True)
                    Else
                        ' Modified is cleared before closing, and the journal list is reloaded
                        ' with its first record current so the new entries show.
                        Modified = False
                        Contact_ActivityJournalViewModelCollection?.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)
                        CloseAction.Invoke()
                    End If
                End Using

            End If
        End If

    End Function

    ''' <summary>
    ''' Builds a fresh SMSManagerViewModel each time and fully loads its data before showing the
    ''' purchase panel in place of the send panel.
    ''' </summary>
    Private Async Function PurchaseSMSAsync() As Task
        SMSManagerViewModel = New SMSManagerViewModel
        SMSManagerViewModel.SetRootViewModel(Me)
        SMSManagerViewModel.InitialiseViewModel()
        Await SMSManagerViewModel.InitialiseDataloadAsync()
        SendSMSVisible = False
        SMSPurchaseVisible = True
        ToolbarCoordinator.RefreshToolbarOnce()
        ' Raised after the data load so any bindings on these collections pick up the loaded
        ' lists.
        SMSManagerViewModel.RaisePropertyChanged("SMSPurchaseLogViewModelCollection")
        SMSManagerViewModel.RaisePropertyChanged("SMSPriceViewModelCollection")
        ' CloseAction is assigned only after the data load, so the purchase view can only close
        ' back through ReturnToSendSMSAsync once it is loaded.
        SMSManagerViewModel.CloseAction = AddressOf ReturnToSendSMSAsync
    End Function

    ''' <summary>
    ''' Restores the send panel and reloads the credit balance, so the next SendSMSAsync check uses
    ''' the balance after any purchase.
    ''' </summary>
    Private Async Function ReturnToSendSMSAsync() As Task
        LKContactsVisible = False
        SMSPurchaseVisible = False
        SendSMSVisible = True
        ToolbarCoordinator.RefreshToolbarOnce()
        Await GetRemainingTextsAsync()
    End Function

#End Region


    ''' <summary>
    ''' Besides storing the value, the setter records HTMLBodyChangedTime and starts a delayed
    ''' toolbar refresh that is not awaited.
    ''' </summary>
    Public Property HTMLBody As String
        Get
            Return m_HTMLBody
        End Get
        Set(value As String)
            ' Side effects run only when ChangePropertyValue reports a change, so setting the same
            ' body again does nothing.
            If ChangePropertyValue(m_HTMLBody, value, "") Then
                RaisePropertyChanged("HTMLBody")
                HTMLBodyChangedTime = Date.Now
                ' Runs on a background task, so the setter returns before the refresh happens.
                Task.Run(Async Function()
                             Await DelayedToolbarRefreshAsync()
                         End Function)
            End If
        End Set
    End Property

    Public Property CommunicationMode As CommunicationModeEnum
        Get
            Return m_CommunicationMode
        End Get
        Set(value As CommunicationModeEnum)
            ' Switching mode resets the title and icon, and for Email and JournalEntry it also
            ' overwrites any body already typed.
            If ChangePropertyValue(m_CommunicationMode, value, "") Then
                RaisePropertyChanged("CommunicationMode")
                Select Case value
                    Case CommunicationModeEnum.Email
                        DialogName = "Email"
                        IconPath = "Email"
                        ' The body starts with two line breaks, leaving room above the user's
                        ' signature; it goes through the HTMLBody setter, so it also triggers the
                        ' delayed refresh.
                        HTMLBody = "<BR><BR>" & XperiosViewModel.CurrentUserModel.EmailSignature

                    Case CommunicationModeEnum.JournalEntry
                        DialogName = "Journal"
                        IconPath = "Journal"
                        HTMLBody = ""


                    ' Secure messages keep whatever body is already set.
                    Case CommunicationModeEnum.SecureMessage
                        DialogName = "Secure Messaging"
                        IconPath = "SecureMessage"

                    Case CommunicationModeEnum.SMS
                        DialogName = "SMS"
                        IconPath = "SendSMS"
                        ' The credit balance is loaded in the background and not awaited, so
                        ' RemainingMessageCredits may still hold its old value right after the
                        ' switch.
                        Task.Run(Async Function()
                                     Await GetRemainingTextsAsync()
                                 End Function)


                    Case Else

                        DialogName = ""

                End Select
                ' Runs for every mode change, including those that fall to Case Else.
                ToolbarCoordinator.RefreshToolbarOnce()

            End If
        End Set
    End Property

End Class
