' Supplies a communications dialog's view model with localized captions, the From and Reply
' address choices, recipient and attachment handling, reset logic and the commands that add a
' picked contact as a recipient. The constructor wires the root, parent and contact-lookup
' collection and ends by calling InitialiseViewModel, which resets call state and notifies the
' derived recipient views. Picking a contact runs a command, then AddContactCommandExecute or
' AddContactWorkEmailCommandExecute, then AddContactRecipient, which appends to Recipients, may
' switch RecipientMode to List and refreshes the toolbar. Changes to Recipients, CcMailRecipients
' or BCCMailRecipients are turned into notifications for the matching Selected views by
' PropertyModified and the Remove methods.
Imports System.Collections.ObjectModel
Imports System.IO
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Kernel.Extensions
Imports Tortenix.Xperios.Models

Partial Public Class CommunicationsViewModel
    Inherits DialogViewModel
    Implements ICommunicationsViewModel


#Region "Private Variables"
    ''' <summary>
    ''' Starts as None, so SearchContacts_Header falls through to its Case Else wording until a
    ''' specific list type is set.
    ''' </summary>
    Private m_RecipientListType As RecipientListTypeEnum = RecipientListTypeEnum.None
    ''' <summary>
    ''' Holds view models built in AddAttachment, one per model added to
    ''' ContactActivityAttachmentModelList, kept in the same order.
    ''' </summary>
    Private m_ContactActivityAttachmentViewModelList As New ObservableCollection(Of ContactActivityAttachmentViewModel)
    ''' <summary>
    ''' Starts as Normal; AddContactRecipient moves it to List once a second recipient is added, and
    ''' nothing here moves it back.
    ''' </summary>
    Private m_RecipientMode As RecipientModeEnum = RecipientModeEnum.Normal

    Private m_Recipients As New List(Of CommunicationInfoViewModel)
    Private m_Comments As New List(Of CommentViewModel)
    Private m_Subject As String = ""
    Private m_ShowCcAndBcc As Boolean = False
    Private m_BodyIsSelected As Boolean = True
    Private m_CommunicationMode As CommunicationModeEnum = CommunicationModeEnum.None
    ''' <summary>
    ''' Matches the Filming = True that InitialiseViewModel sets, so a new instance and a reset one
    ''' agree.
    ''' </summary>
    Private m_Filming As Boolean = True

    ''' <summary>
    ''' Twelve field names, mixing spaced captions with joined names such as ContactTelNo;
    ''' InitialiseViewModel uses StandardPropertiesList when no AvailablePropertyNames exist yet.
    ''' </summary>
    Private _StandardPropertiesList As New List(Of String)({"Title", "First Name", "Last Name", "Landline", "Mobile", "Email", "ContactTelNo", "ContactMobile", "Address Line 1", "Post Code", "Current Academic Year", "Business Name"})

    Private m_SendSMSVisible As Boolean = True
    Private m_SMSPurchaseVisible As Boolean = False

#End Region

#Region "Labels"

    Public Property SecureMessage As String
        Get
            Return m_SecureMessage
        End Get
        Set(value As String)
            Dim OldValue As String = m_SecureMessage
            ' The notification and toolbar check run only when ChangePropertyValue returns True,
            ' so assigning the current value again does nothing.
            If ChangePropertyValue(Of String)(m_SecureMessage, value, "") Then
                RaisePropertyChanged(NameOf(SecureMessage))
                ' AndAlso binds tighter than OrElse, so the toolbar refreshes only when the
                ' message changes between empty and non-empty: "" to "abc" refreshes, "abc" to
                ' "abcd" does not. VB's = treats Nothing as equal to "", so Nothing counts as
                ' empty.
                If OldValue = "" AndAlso value <> "" OrElse OldValue <> "" AndAlso value = "" Then
                    ToolbarCoordinator.RefreshToolbarOnce()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each caption below is looked up again on every get, with the second argument as the fallback
    ''' text; nothing is cached.
    ''' </summary>
    Public ReadOnly Property From_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("From_Label", "From")
        End Get
    End Property

    Public ReadOnly Property To_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("To_Label", "To")
        End Get
    End Property

    Public ReadOnly Property Contacts_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Contacts_Label", "Contacts")
        End Get
    End Property

    Public ReadOnly Property SelectedMailList_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectedMailList_Label", "Mail set to selected items in list")
        End Get
    End Property
    Public ReadOnly Property SelectedMessagedList_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectedMessagedList_Label", "Messaging to selected items in list")
        End Get
    End Property

    Public ReadOnly Property AddEntryList_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AddEntryList_Label", "Adding Entries to selected items in list")
        End Get
    End Property


    Public ReadOnly Property CcBcc_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("CcBcc_ToolTip", "Show Cc and Bcc")
        End Get
    End Property

    Public ReadOnly Property CcBcc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("CcBcc_Label", "CC & Bcc")
        End Get
    End Property

    Public ReadOnly Property SelectContacts_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectContacts_ToolTip", "Select Contacts")
        End Get
    End Property

    Public ReadOnly Property Cc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Cc_Label", "Cc")
        End Get
    End Property

    Public ReadOnly Property Bcc_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Bcc_Label", "Bcc")
        End Get
    End Property

    Public ReadOnly Property Subject_Label As String
        Get
            ' The key here is "Subject", not "Subject_Label", and the tooltip below uses
            ' "JournalSubject_Tooltip", so renaming either property leaves its translation
            ' untouched.
            Return XperiosLanguage.GetLanguageString("Subject", "Subject")
        End Get
    End Property

    Public ReadOnly Property Subject_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("JournalSubject_Tooltip", "Subject")
        End Get
    End Property

    Public ReadOnly Property Attachments_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Attachments_Label", "Attachments")
        End Get
    End Property

    Public ReadOnly Property FirstName_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End Get
    End Property

    Public ReadOnly Property ContactLastName_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactLastName_Label", "Contact/Last Name")
        End Get
    End Property


    Public ReadOnly Property Mobile_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Mobile", "Mobile")
        End Get
    End Property

    Public ReadOnly Property LastContactName_Label As String
        Get
            ' Joins two separate translations with "/", so each half can be translated alone: with
            ' fallbacks this gives "Last Name/Contact Name".
            Return XperiosLanguage.GetLanguageString("LastName", "Last Name") & "/" & XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
        End Get
    End Property

    Public ReadOnly Property Email_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Email", "Email")
        End Get
    End Property


    Public ReadOnly Property Recipients_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Recipients_Label", "Recipients")
        End Get
    End Property

    Public ReadOnly Property Templates_Label As String
        Get
            ' The colon is added after the lookup, so translations for this key and the other
            ' colon-suffixed captions should not contain one.
            Return XperiosLanguage.GetLanguageString("Templates_Label", "Templates") & ":"
        End Get
    End Property


    Public ReadOnly Property ApproxCount_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ApproxCount_Label", "Approx. Character Count") & ":"
        End Get
    End Property

    Public ReadOnly Property CharacterCount_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("CharacterCount_ToolTip", "This is an approximate count. A correct count will be given when you click send.")
        End Get
    End Property

    Public ReadOnly Property MessageNo_Label As String
        Get
            ' Shares the "Message" key with Message_Label, so a translation change affects both
            ' captions.
            Return XperiosLanguage.GetLanguageString("Message", "Message")
        End Get
    End Property

    Public ReadOnly Property Substitutions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Substitutions_Label", "Substitutions") & ":"
        End Get
    End Property

    Public ReadOnly Property Add_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Add_Label", "Add")
        End Get
    End Property

    Public ReadOnly Property Text_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Text_Label", "Text") & ":"
        End Get
    End Property

    Public ReadOnly Property Notes_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Notes_Label", "Notes") & ":"
        End Get
    End Property

    Public ReadOnly Property Note_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Note_Label", "Note")
        End Get
    End Property

    Public ReadOnly Property SendSMS_Label As String
        Get
            ' Reads the "SendText" key, so the translation entry does not follow this property's
            ' name.
            Return XperiosLanguage.GetLanguageString("SendText", "Send SMS")
        End Get
    End Property


    Public ReadOnly Property AddJournalEntry_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AddJournalEntry_Label", "Add Journal Entry")
        End Get
    End Property

    Public ReadOnly Property AddContact_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AddContact_Label", "Add Contact")
        End Get
    End Property

    Public ReadOnly Property AddContact_ToolTip As String
        Get
            ' Reads "AddContactToEmail_ToolTip", and RemoveRecipient_ToolTip reads
            ' "RemoveRecipient"; both keys differ from the property names.
            Return XperiosLanguage.GetLanguageString("AddContactToEmail_ToolTip", "Add Contact to Recipients")
        End Get
    End Property

    Public ReadOnly Property RemoveRecipient_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RemoveRecipient", "Remove Last Recipient")
        End Get
    End Property

    Public ReadOnly Property SearchContacts_Header As String
        Get
            ' Cc and BCC get their own keys; Email, None and any other value share
            ' "SearchContacts_Header".
            Select Case RecipientListType
                Case RecipientListTypeEnum.Email
                    Return XperiosLanguage.GetLanguageString("SearchContacts_Header", "Search for Additional Contacts") & ":"
                Case RecipientListTypeEnum.Cc
                    Return XperiosLanguage.GetLanguageString("SearchCcContacts_Header", "Search for Additional Cc Contacts") & ":"
                Case RecipientListTypeEnum.BCC
                    Return XperiosLanguage.GetLanguageString("SearchBccContacts_Header", "Search for Additional Bcc Contacts") & ":"
                Case Else
                    Return XperiosLanguage.GetLanguageString("SearchContacts_Header", "Search for Additional Contacts") & ":"
            End Select
        End Get
    End Property

    Public ReadOnly Property Message_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Message", "Message")
        End Get
    End Property

    Public ReadOnly Property EntryType_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("JournalEntryType_Label", "Entry Type") & ":"
        End Get
    End Property
    Public ReadOnly Property PhoneCall_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PhoneCall_Label", "Phone Call")
        End Get
    End Property
    Public ReadOnly Property PhoneCallReceived_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("PhoneCallReceived_Label", "Phone Call Received")
        End Get
    End Property
    Public ReadOnly Property LetterSent_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LetterSent_Label", "Letter Sent")
        End Get
    End Property
    Public ReadOnly Property LetterReceived_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LetterReceived_Label", "Letter Received")
        End Get
    End Property
    Public ReadOnly Property Task_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Task_Label", "Task")
        End Get
    End Property


    Public ReadOnly Property ContactList_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ContactList_Label", "Contact List")
        End Get
    End Property
#End Region

#Region "Constructors"

    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, ByVal CommunicationMode As CommunicationModeEnum)
        MyBase.New
        ' The root is set before the parent and the other members, and InitialiseViewModel runs
        ' last, so it sees every value assigned above it.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ContactActivityAttachmentModelList = New List(Of ContactActivityAttachmentModel)
        ContactActivityType = ContactActivityModel.ContactActivityTypeEnum.Phone
        Me.CommunicationMode = CommunicationMode
        ' The lookup collection gets a back reference to this view model and loads associations
        ' when an item is selected; its extra filter area is hidden.
        LKContactViewModelCollection = New LKContactViewModelCollection With {.ShowAdditionalFilterArea = False, .ParentCommunicationsViewModel = Me, .LoadAssociationsOnItemSelected = True}
        ' Set here and again in InitialiseViewModel, so a later re-initialise keeps standard menu
        ' actions off.
        UseStandardMenuActions = False
        InitialiseViewModel()

    End Sub

#End Region


    ''' <summary>
    ''' Builds the From list and picks its default. Outside Email mode the list holds only the work
    ''' address. Example in Email mode: work "w@x", AdditionalEmail1 "a@x", other additional
    ''' addresses empty, business "biz@x", contact Email equal to work. The list becomes [w@x, a@x,
    ''' biz@x], and DefaultSendEmail AdditionalEmail1 selects a@x.
    ''' </summary>
    Public Sub DefineStandardContactList()
        'New From boxes for sending email - user has the option to select which email address to send from
        FromEmailList = New List(Of CommunicationInfoViewModel) From {
            New CommunicationInfoViewModel(XperiosViewModel.CurrentUserModel.UserID, Guid.Empty, CurrentUserModel.ContactModel.WorkEmail, CurrentUserModel.ContactModel.FirstName, CurrentUserModel.ContactModel.LastName, False)
        }
        ' Everything up to the matching End If runs only in Email mode; other modes keep the
        ' single work-address entry.
        If CommunicationMode = CommunicationModeEnum.Email Then
            'Add additional emails
            If CurrentUserModel.AdditionalEmail1 <> "" Then
                ' An empty additional address is skipped, so the list grows only with addresses
                ' the user actually has.
                FromEmailList.Add(New CommunicationInfoViewModel(XperiosViewModel.CurrentUserModel.UserID, Guid.Empty, XperiosViewModel.CurrentUserModel.AdditionalEmail1, CurrentUserModel.ContactModel.FirstName, CurrentUserModel.ContactModel.LastName, False))
            End If
            If CurrentUserModel.AdditionalEmail2 <> "" Then
                FromEmailList.Add(New CommunicationInfoViewModel(XperiosViewModel.CurrentUserModel.UserID, Guid.Empty, XperiosViewModel.CurrentUserModel.AdditionalEmail2, CurrentUserModel.ContactModel.FirstName, CurrentUserModel.ContactModel.LastName, False))
            End If
            If CurrentUserModel.AdditionalEmail3 <> "" Then
                FromEmailList.Add(New CommunicationInfoViewModel(XperiosViewModel.CurrentUserModel.UserID, Guid.Empty, XperiosViewModel.CurrentUserModel.AdditionalEmail3, CurrentUserModel.ContactModel.FirstName, CurrentUserModel.ContactModel.LastName, False))
            End If
            If CurrentUserModel.AdditionalEmail4 <> "" Then
                FromEmailList.Add(New CommunicationInfoViewModel(XperiosViewModel.CurrentUserModel.UserID, Guid.Empty, XperiosViewModel.CurrentUserModel.AdditionalEmail4, CurrentUserModel.ContactModel.FirstName, CurrentUserModel.ContactModel.LastName, False))
            End If
            'Add the business email - we DON'T want this set as a default as we only use currently set up user emails
            If CurrentConfiguration.FromEmail <> CurrentUserModel.ContactModel.WorkEmail Then
                ' Uses the shorter constructor with the business name in place of first and last
                ' name, so this entry shows the business rather than the user.
                FromEmailList.Add(New CommunicationInfoViewModel(XperiosViewModel.CurrentUserModel.UserID, CurrentConfiguration.FromEmail, XperiosViewModel.CurrentConfiguration.BusinessName, False))
            End If

            'Add the default pulled from the database if it's not a duplicate and is not already listed
            If CurrentUserModel.ContactModel.WorkEmail <> CurrentUserModel.ContactModel.Email Then
                ' Adds the contact's general Email only when it differs from WorkEmail, which is
                ' already the first entry.
                FromEmailList.Add(New CommunicationInfoViewModel(XperiosViewModel.CurrentUserModel.UserID, Guid.Empty, XperiosViewModel.CurrentUserModel.ContactModel.Email, CurrentUserModel.ContactModel.FirstName, CurrentUserModel.ContactModel.LastName, False))
            End If
        End If

        'Set the directory default email in the pull-down
        If CurrentConfiguration.UsersDefaultToBusinessEmail AndAlso CurrentConfiguration.FromEmail <> "" Then 'A default configuration setting that forces all users to send to the default email
            ' A forced business default needs the business address in the list; outside Email mode
            ' it is missing unless it equals the work address, and FromEmail stays Nothing until
            ' the fallback below.
            FromEmail = FromEmailList.Where(Function(x) x.Email = CurrentConfiguration.FromEmail).FirstOrDefault
        Else
            'Default from address defined in user preferences
            Select Case CurrentUserModel.DefaultSendEmail
                ' A stored 0 picks the work address. Select Case tests cases in order, so this
                ' case wins over any enum member that has the value 0.
                Case 0
                    FromEmail = FromEmailList.Where(Function(x) x.Email = CurrentUserModel.ContactModel.WorkEmail).FirstOrDefault
                Case UserModel.DefaultSendEmailEnum.BusinessEmail
                    FromEmail = FromEmailList.Where(Function(x) x.Email = CurrentConfiguration.FromEmail).FirstOrDefault
                Case UserModel.DefaultSendEmailEnum.WorkEmail
                    FromEmail = FromEmailList.Where(Function(x) x.Email = CurrentUserModel.ContactModel.WorkEmail).FirstOrDefault
                Case UserModel.DefaultSendEmailEnum.AdditionalEmail1
                    FromEmail = FromEmailList.Where(Function(x) x.Email = CurrentUserModel.AdditionalEmail1).FirstOrDefault
                Case UserModel.DefaultSendEmailEnum.AdditionalEmail2
                    FromEmail = FromEmailList.Where(Function(x) x.Email = CurrentUserModel.AdditionalEmail2).FirstOrDefault
                Case UserModel.DefaultSendEmailEnum.AdditionalEmail3
                    FromEmail = FromEmailList.Where(Function(x) x.Email = CurrentUserModel.AdditionalEmail3).FirstOrDefault
                Case UserModel.DefaultSendEmailEnum.AdditionalEmail4
                    FromEmail = FromEmailList.Where(Function(x) x.Email = CurrentUserModel.AdditionalEmail4).FirstOrDefault
            End Select

        End If

        ' Reached when no listed address matches, for example when the chosen additional address
        ' is empty or the mode is not Email. The work address is then used through a newly built
        ' entry, not one taken from the list.
        If FromEmail Is Nothing Then
            FromEmail = New CommunicationInfoViewModel(XperiosViewModel.CurrentUserModel.UserID, Guid.Empty, CurrentUserModel.ContactModel.WorkEmail, CurrentUserModel.ContactModel.FirstName, CurrentUserModel.ContactModel.LastName, True)
        End If
        ' The Reply properties get the same entry and list objects as From, not copies, so a
        ' change to one list shows in the other.
        ReplyEmail = FromEmail
        ReplyEmailList = FromEmailList
    End Sub


    ''' <summary>
    ''' Removes the entry from Recipients (nothing happens if it is absent) and refreshes both the
    ''' mail and SMS views built from it.
    ''' </summary>
    Public Sub RemoveRecipiant(ByVal CommunicationInfoViewModel As CommunicationInfoViewModel)
        Me.Recipients.Remove(CommunicationInfoViewModel)
        RaisePropertyChanged(NameOf(SelectedMailRecipients))
        RaisePropertyChanged(NameOf(SelectedSMSRecipients))
    End Sub

    ''' <summary>
    ''' Raises only the Cc view; the To views are unaffected.
    ''' </summary>
    Public Sub RemoveCC(ByVal CommunicationInfoViewModel As CommunicationInfoViewModel)
        Me.CcMailRecipients.Remove(CommunicationInfoViewModel)
        RaisePropertyChanged(NameOf(SelectedCcMailRecipients))
    End Sub

    ''' <summary>
    ''' Raises only the Bcc view; unlike PropertyModified's BCC case, it does not refresh the
    ''' toolbar.
    ''' </summary>
    Public Sub RemoveBCC(ByVal CommunicationInfoViewModel As CommunicationInfoViewModel)
        Me.BccMailRecipients.Remove(CommunicationInfoViewModel)
        RaisePropertyChanged(NameOf(SelectedBCCMailRecipients))
    End Sub

    Public Sub AddAttachment(ByVal ContactActivityAttachmentModel As ContactActivityAttachmentModel)

        ContactActivityAttachmentModelList.Add(ContactActivityAttachmentModel) 'This seems to be a duplicate of the ContactActivityAttachmentViewModelList, failing to understand why this needs to exist
        ' Only the model is supplied; the other constructor arguments are passed as Nothing or
        ' False.
        Dim AttachmentAddedViewModel As New ContactActivityAttachmentViewModel(Nothing, False, ContactActivityAttachmentModel, Nothing, False)
        ContactActivityAttachmentViewModelList.Add(AttachmentAddedViewModel)
        ' Signals the property itself as well as the collection's own change events, so bindings
        ' to the property read it again.
        RaisePropertyChanged(NameOf(ContactActivityAttachmentViewModelList))
    End Sub

#Region "Properties"

    Public Overrides Sub InitialiseViewModel()
        ' The base class resets first, and the state set here is then applied on top of it.
        MyBase.InitialiseViewModel()
        UseStandardMenuActions = False
        ' A new list replaces the old one, and the notification makes bindings switch to the new
        ' instance.
        m_Comments = New List(Of CommentViewModel)
        RaisePropertyChanged(NameOf(Comments))

        ' Clears call state (not in a call, unmuted, not sharing the screen) while leaving filming
        ' on.
        IsInCall = False
        Muted = False
        Filming = True
        ScreenShared = False


        'This flag stops the checking for field existing once set, so that fields added can be included in emails.
        If AvailablePropertyNames Is Nothing Then
            AvailablePropertyNames = StandardPropertiesList
        End If

        'Need to refresh the selected recipient access
        RaisePropertyChanged(NameOf(SelectedMailRecipients))
        RaisePropertyChanged(NameOf(SelectedSMSRecipients))
    End Sub

    Public Overrides Sub PropertyModified(Of P)(ByVal PropertyName As String, ByVal OldValue As P, Optional ByVal SetModified As Boolean = True)
        ' The base handling runs first; the Select below only turns a changed source list into
        ' notifications for its derived views.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        'Set Email & SMS List when recipients change

        Select Case PropertyName
            ' Both the mail and SMS views are raised here, as in RemoveRecipiant,
            ' because both views come from Recipients.
            Case NameOf(Recipients)
                RaisePropertyChanged(NameOf(SelectedMailRecipients))
                RaisePropertyChanged(NameOf(SelectedSMSRecipients))
            Case NameOf(CcMailRecipients)
                RaisePropertyChanged(NameOf(SelectedCcMailRecipients))
            Case NameOf(BCCMailRecipients)
                RaisePropertyChanged(NameOf(SelectedBCCMailRecipients))
                ' Only a Bcc change refreshes the toolbar here; To and Cc changes raise their
                ' views alone.
                ToolbarCoordinator.RefreshToolbarOnce()
        End Select

    End Sub

#End Region

#Region "Commands"

    Public ReadOnly Property AddContactCommand As Object
        Get
            ' Built on first access and cached in the field, so every binding shares one command
            ' instance.
            If m_AddContactCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                ' The parameter is cast with CType, so a non-contact argument throws
                ' InvalidCastException, while Nothing passes through and is ignored by the execute
                ' method.
                m_AddContactCommand = CommandFactory.CreateCommandInstance(New Action(Of Object)(Sub(Parameter) AddContactCommandExecute(CType(Parameter, LKContactViewModel))), New Func(Of Object, Boolean)(AddressOf AddContactCommandCanExecute))
            End If
            Return m_AddContactCommand
        End Get
    End Property

    Private Function AddContactCommandCanExecute(ByVal arg As Object) As Boolean
        ' Always allowed; AddContactRecipient rejects empty and duplicate addresses itself.
        Return True
    End Function

    Public ReadOnly Property AddContactWorkEmailCommand As Object
        Get
            If m_AddContactWorkEmailCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                ' Same lazy pattern as AddContactCommand, but the command uses the contact's work
                ' address.
                m_AddContactWorkEmailCommand = CommandFactory.CreateCommandInstance(New Action(Of Object)(Sub(Parameter) AddContactWorkEmailCommandExecute(CType(Parameter, LKContactViewModel))), New Func(Of Object, Boolean)(AddressOf AddContactWorkEmailCommandCanExecute))
            End If
            Return m_AddContactWorkEmailCommand
        End Get
    End Property

    Private Function AddContactWorkEmailCommandCanExecute(ByVal arg As Object) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The contact picked in the list joins the recipients at its email address.
    ''' </summary>
    Private Sub AddContactCommandExecute(LKContactViewModel As LKContactViewModel)
        If LKContactViewModel IsNot Nothing Then AddContactRecipient(LKContactViewModel, LKContactViewModel.Email)
    End Sub

    ''' <summary>
    ''' The contact picked in the list joins the recipients at its work email address.
    ''' </summary>
    Private Sub AddContactWorkEmailCommandExecute(LKContactViewModel As LKContactViewModel)
        If LKContactViewModel IsNot Nothing Then AddContactRecipient(LKContactViewModel, LKContactViewModel.WorkEmail)
    End Sub

    ''' <summary>
    ''' An address already among the recipients, or an empty one, is not added again; with more
    ''' than one recipient the message is written as a list.
    ''' </summary>
    Private Sub AddContactRecipient(LKContactViewModel As LKContactViewModel, Email As String)
        ' An empty or Nothing address, or one already in Recipients, ends the call with no change
        ' and no toolbar refresh. The duplicate test compares only Email, so one contact can be
        ' added at both its email and its work address.
        If String.IsNullOrEmpty(Email) OrElse Recipients.Any(Function(r) r.Email = Email) Then Return
        ' ContactID and Recipient both take the contact's ID. Individuals show their LastName as
        ' ContactName, other contacts their ContactName. New entries start selected and point back
        ' to this view model.
        Recipients.Add(New CommunicationInfoViewModel With {
                           .ZendevioID = LKContactViewModel.ZendevioContactID,
                           .ContactID = LKContactViewModel.ID,
                           .Recipient = LKContactViewModel.ID,
                           .Email = Email,
                           .Individual = LKContactViewModel.Individual,
                           .Title = LKContactViewModel.Title,
                           .FirstName = LKContactViewModel.FirstName,
                           .ContactName = If(LKContactViewModel.Individual, LKContactViewModel.LastName, LKContactViewModel.ContactName),
                           .IsSelected = True,
                           .ParentCommunicationsViewModel = Me})
        ' Example: the first add leaves Count at 1 and the mode unchanged; a second distinct
        ' address gives Count 2 and switches to List.
        If Recipients.Count > 1 Then RecipientMode = RecipientModeEnum.List
        ' Runs after every successful add, so toolbar state reflects the new recipient count.
        ToolbarCoordinator.RefreshToolbarInline()
    End Sub

#End Region

End Class
