' Holds the bindable state of a communications dialog. It covers email composition (sender,
' reply-to, To, Cc and Bcc lists, subject and HTML templates), SMS text with its counts,
' attachments, contact lists and associations, call controls, an OpenAI prompt and reply, and a
' secure-message recipient. Most properties wrap a private field. Their setters notify only when
' ChangePropertyValue reports a change, and they also announce any computed property that reads
' the same field. Several setters ask ToolbarCoordinator to refresh so the toolbar follows the new
' state. The computed properties filter or count Recipients and the other lists again on every
' read and store nothing themselves.
Imports System.Collections.ObjectModel
Imports Tortenix.Xperios.Client

Partial Public Class CommunicationsViewModel
	Inherits DialogViewModel
	Implements ICommunicationsViewModel

#Region " Public Methods "

#Region " Properties "

       Private HTMLBodyChangedTime As Date
       ''' <summary>
       ''' ReadOnly fixes only the reference, which can be assigned just in a declaration or
       ''' constructor of this class; items can still be added to or removed from the list itself.
       ''' </summary>
       Private ReadOnly ContactActivityAttachmentModelList As List(Of Models.ContactActivityAttachmentModel)

       ''' <summary>
       ''' The backing m_IsEditorVisible is a public auto-property rather than a private field. Code
       ''' that writes m_IsEditorVisible directly changes the value without raising IsEditorVisible,
       ''' so bindings keep showing the old state.
       ''' </summary>
       Public Property IsEditorVisible As Boolean
           Get
               Return m_IsEditorVisible
           End Get
           Set(ByVal value As Boolean)
               ' Notification happens only when ChangePropertyValue returns True, so assigning the
               ' current value again notifies nobody. Every other setter in this class uses the
               ' same guard except AllItemsSelected, whose setter always raises.
               If Me.ChangePropertyValue(Of Boolean)(m_IsEditorVisible, value) Then
                   RaisePropertyChanged("IsEditorVisible")
               End If
           End Set
       End Property

       Public Property ShowFromSelector As Boolean
           Get
               Return m_ShowFromSelector
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_ShowFromSelector, value) Then
                   RaisePropertyChanged("ShowFromSelector")
               End If
           End Set
       End Property

       Public Property RecipientListType As RecipientListTypeEnum
           Get
               Return m_RecipientListType
           End Get
           Set(ByVal value As RecipientListTypeEnum)
               ' Besides its own name, the setter raises SearchContacts_Header, so anything bound
               ' to that header is re-read whenever the recipient list type changes.
               If Me.ChangePropertyValue(Of RecipientListTypeEnum)(m_RecipientListType, value) Then
                   RaisePropertyChanged("RecipientListType")
                   RaisePropertyChanged("SearchContacts_Header")
               End If
           End Set
       End Property

       Public Property HTMLTemplateMessage As String
           Get
               Return m_HTMLTemplateMessage
           End Get
           Set(ByVal value As String)
               If Me.ChangePropertyValue(Of String)(m_HTMLTemplateMessage, value) Then
                   RaisePropertyChanged("HTMLTemplateMessage")
               End If
           End Set
       End Property

       ''' <summary>
       ''' The property is backed by m_EmailTemplates, not by a field named after the property;
       ''' search for that name when tracing where templates are stored.
       ''' </summary>
       Public Property HTMLTemplates As List(Of HTMLTemplate)
           Get
               Return m_EmailTemplates
           End Get
           Set(ByVal value As List(Of HTMLTemplate))
               If Me.ChangePropertyValue(Of List(Of HTMLTemplate))(m_EmailTemplates, value) Then
                   RaisePropertyChanged("HTMLTemplates")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Only replacing the whole collection passes through this setter. Adding or removing
       ''' attachments on the existing ObservableCollection is reported by the collection's own
       ''' change events and never reaches this code.
       ''' </summary>
       Public Property ContactActivityAttachmentViewModelList As ObservableCollection(Of ContactActivityAttachmentViewModel)
           Get
               Return m_ContactActivityAttachmentViewModelList
           End Get
           Set(ByVal value As ObservableCollection(Of ContactActivityAttachmentViewModel))
               If Me.ChangePropertyValue(Of ObservableCollection(Of ContactActivityAttachmentViewModel))(m_ContactActivityAttachmentViewModelList, value) Then
                   RaisePropertyChanged("ContactActivityAttachmentViewModelList")

               End If
           End Set
       End Property

       ''' <summary>
       ''' A new attachment selection refreshes the toolbar once, after the property change is
       ''' announced, so toolbar state is evaluated against the attachment that is now selected.
       ''' </summary>
       Public Property SelectedContactActivityAttachmentViewModel As ContactActivityAttachmentViewModel
           Get
               Return m_SelectedContactActivityAttachmentViewModel
           End Get
           Set(ByVal value As ContactActivityAttachmentViewModel)
               If Me.ChangePropertyValue(Of ContactActivityAttachmentViewModel)(m_SelectedContactActivityAttachmentViewModel, value) Then
                   RaisePropertyChanged("SelectedContactActivityAttachmentViewModel")
                   ToolbarCoordinator.RefreshToolbarOnce()
               End If
           End Set
       End Property

       Public Property FromEmail As CommunicationInfoViewModel
           Get
               Return m_FromEmail
           End Get
           Set(ByVal value As CommunicationInfoViewModel)
               If Me.ChangePropertyValue(Of CommunicationInfoViewModel)(m_FromEmail, value) Then
                   RaisePropertyChanged("FromEmail")
               End If
           End Set
       End Property

       ''' <summary>
       ''' FromEmailListVisible is computed from this list and has no setter, so this setter must
       ''' raise it too; without that second notification the selector's visibility would not follow
       ''' a replaced list.
       ''' </summary>
       Public Property FromEmailList As List(Of CommunicationInfoViewModel)
           Get
               Return m_FromEmailList
           End Get
           Set(ByVal value As List(Of CommunicationInfoViewModel))
               If Me.ChangePropertyValue(Of List(Of CommunicationInfoViewModel))(m_FromEmailList, value) Then
                   RaisePropertyChanged("FromEmailList")
                   RaisePropertyChanged("FromEmailListVisible")
               End If
           End Set
       End Property

       ''' <summary>
       ''' The list counts as visible only with more than one entry. Nothing, 0 or 1 addresses give
       ''' False; 2 give True. Adding items to the existing list raises nothing, so a replaced list
       ''' is needed for the value to be re-read.
       ''' </summary>
       Public ReadOnly Property FromEmailListVisible As Boolean
           Get
               Return (FromEmailList IsNot Nothing) AndAlso (FromEmailList.Count > 1)
           End Get
       End Property

       Public Property ReplyEmail As CommunicationInfoViewModel
           Get
               Return m_ReplyEmail
           End Get
           Set(ByVal value As CommunicationInfoViewModel)
               If Me.ChangePropertyValue(Of CommunicationInfoViewModel)(m_ReplyEmail, value) Then
                   RaisePropertyChanged("ReplyEmail")
               End If
           End Set
       End Property


       ''' <summary>
       ''' Mirrors FromEmailList: replacing the reply list also raises ReplyEmailListVisible, the
       ''' computed flag that reads it.
       ''' </summary>
       Public Property ReplyEmailList As List(Of CommunicationInfoViewModel)
           Get
               Return m_ReplyEmailList
           End Get
           Set(ByVal value As List(Of CommunicationInfoViewModel))
               If Me.ChangePropertyValue(Of List(Of CommunicationInfoViewModel))(m_ReplyEmailList, value) Then
                   RaisePropertyChanged("ReplyEmailList")
                   RaisePropertyChanged("ReplyEmailListVisible")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Same rule as FromEmailListVisible: True only when ReplyEmailList is set and holds at
       ''' least two entries.
       ''' </summary>
       Public ReadOnly Property ReplyEmailListVisible As Boolean
           Get
               Return (ReplyEmailList IsNot Nothing) AndAlso (ReplyEmailList.Count > 1)
           End Get
       End Property

       ''' <summary>
       ''' ShowToAddress is derived from RecipientMode, so a mode change raises both names.
       ''' </summary>
       Public Property RecipientMode As RecipientModeEnum
           Get
               Return m_RecipientMode
           End Get
           Set(ByVal value As RecipientModeEnum)
               If Me.ChangePropertyValue(Of RecipientModeEnum)(m_RecipientMode, value) Then
                   RaisePropertyChanged("RecipientMode")
                   RaisePropertyChanged("ShowToAddress")
               End If
           End Set
       End Property

       ''' <summary>
       ''' On replacement, only SelectedMailRecipients is announced as a dependent. Other views
       ''' computed from Recipients, such as SelectedSMSRecipients, RecipientsSorted,
       ''' AllItemsSelected or MessageNo, get no notification from this setter.
       ''' </summary>
       Public Property Recipients As List(Of CommunicationInfoViewModel)
           Get
               Return m_Recipients
           End Get
           Set(ByVal value As List(Of CommunicationInfoViewModel))
               If Me.ChangePropertyValue(Of List(Of CommunicationInfoViewModel))(m_Recipients, value) Then
                   RaisePropertyChanged("Recipients")
                   RaisePropertyChanged("SelectedMailRecipients")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Orders by ContactName, then by FirstName within equal contact names. The query is lazy
       ''' and is rebuilt on every read. Reading it calls OrderBy on Recipients, so Recipients must
       ''' be set before anything enumerates this.
       ''' </summary>
       Public ReadOnly Property RecipientsSorted As IEnumerable(Of CommunicationInfoViewModel)
           Get
               Return Recipients.OrderBy(Function(X) X.ContactName).ThenBy(Function(X) X.FirstName)
           End Get
       End Property


       ''' <summary>
       ''' The getter compares counts rather than checking each item. With 3 recipients of which 2
       ''' are selected it gives 3 = 2, so False. An empty Recipients list gives 0 = 0, so True.
       ''' </summary>
       Public Overridable Property AllItemsSelected As Boolean
           Get
               Return Recipients.Count = SelectedRecipients.Count
           End Get
           Set(ByVal value As Boolean)
               ' Setting the flag on every recipient is how select-all and clear-all work. Only
               ' AllItemsSelected is raised afterwards; the selection-based lists are recomputed
               ' only when something reads them again.
               For Each C As CommunicationInfoViewModel In Recipients
                   C.IsSelected = value
               Next

               RaisePropertyChanged("AllItemsSelected")
           End Set
       End Property

       ''' <summary>
       ''' The Where with an always-true predicate yields every comment. Callers receive an iterator
       ''' rather than the underlying collection, so they cannot cast it back and modify the
       ''' comments through this property.
       ''' </summary>
       Public ReadOnly Property Comments As IEnumerable(Of CommentViewModel)
           Get
               Return m_Comments.Where(Function(c) True)
           End Get
       End Property

       Public Property Comment As String
           Get
               Return m_Comment
           End Get
           Set(ByVal value As String)
               If Me.ChangePropertyValue(Of String)(m_Comment, value) Then
                   RaisePropertyChanged("Comment")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Each read builds a new List from the items whose IsSelected is True. Changing the
       ''' returned list does not change Recipients or any selection.
       ''' </summary>
       Public ReadOnly Property SelectedRecipients As List(Of CommunicationInfoViewModel)
           Get
               Return Recipients.Where(Function(x) x.IsSelected = True).ToList
           End Get
       End Property

       ''' <summary>
       ''' An SMS recipient must be selected and have a Mobile value. VB string comparison treats
       ''' Nothing like "", so a recipient whose Mobile is Nothing is excluded as well.
       ''' </summary>
       Public ReadOnly Property SelectedSMSRecipients As List(Of CommunicationInfoViewModel)
           Get
               Return Recipients.Where(Function(x) x.IsSelected = True AndAlso x.Mobile <> "").ToList
           End Get
       End Property


       ''' <summary>
       ''' Same filter as SelectedSMSRecipients, but keyed on Email. This is the dependent that the
       ''' Recipients setter announces.
       ''' </summary>
       Public ReadOnly Property SelectedMailRecipients As List(Of CommunicationInfoViewModel)
           Get
               Return Recipients.Where(Function(x) x.IsSelected = True AndAlso x.Email <> "").ToList
           End Get
       End Property

       ''' <summary>
       ''' Returns a new list holding the selected Cc entries. The CcMailRecipients getter is what
       ''' ensures there is a list to filter.
       ''' </summary>
       Public ReadOnly Property SelectedCcMailRecipients As List(Of CommunicationInfoViewModel)
           Get
               If CcMailRecipients Is Nothing Then Return Nothing
               Return CcMailRecipients.Where(Function(x) x.IsSelected = True).ToList
           End Get
       End Property

       ''' <summary>
       ''' Bcc counterpart of SelectedCcMailRecipients, filtered by IsSelected into a fresh list on
       ''' each read.
       ''' </summary>
       Public ReadOnly Property SelectedBCCMailRecipients As List(Of CommunicationInfoViewModel)
           Get
               If BccMailRecipients Is Nothing Then Return Nothing
               Return BccMailRecipients.Where(Function(x) x.IsSelected = True).ToList
           End Get
       End Property


       ''' <summary>
       ''' SetRemoveButtonVisibility runs only when the current recipient actually changes, and only
       ''' after the change has been announced, so it works with the new value.
       ''' </summary>
       Public Property CurrentRecipient As CommunicationInfoViewModel
           Get
               Return m_CurrentRecipient
           End Get
           Set(ByVal value As CommunicationInfoViewModel)
               If Me.ChangePropertyValue(Of CommunicationInfoViewModel)(m_CurrentRecipient, value) Then
                   RaisePropertyChanged("CurrentRecipient")
                   SetRemoveButtonVisibility()
               End If
           End Set
       End Property

       ''' <summary>
       ''' The getter creates an empty list on first read, so readers of this property get a list
       ''' rather than Nothing. If the setter stores Nothing, the next read quietly creates a fresh
       ''' empty list without raising CcMailRecipients.
       ''' </summary>
       Public Property CcMailRecipients As List(Of CommunicationInfoViewModel)
           Get
               If (m_CcMailRecipients Is Nothing) Then
                   m_CcMailRecipients = New List(Of CommunicationInfoViewModel)
               End If
               Return m_CcMailRecipients
           End Get
           Set(ByVal value As List(Of CommunicationInfoViewModel))
               If Me.ChangePropertyValue(Of List(Of CommunicationInfoViewModel))(m_CcMailRecipients, value) Then
                   RaisePropertyChanged("CcMailRecipients")
               End If
           End Set
       End Property

       Public Property CurrentCCRecipient As CommunicationInfoViewModel
           Get
               Return m_CurrentCCRecipient
           End Get
           Set(ByVal value As CommunicationInfoViewModel)
               If Me.ChangePropertyValue(Of CommunicationInfoViewModel)(m_CurrentCCRecipient, value) Then
                   RaisePropertyChanged("CurrentCCRecipient")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Lazy creation works as for CcMailRecipients: the Bcc list is created empty on first read,
       ''' and again after Nothing has been assigned.
       ''' </summary>
       Public Property BccMailRecipients As List(Of CommunicationInfoViewModel)
           Get
               If (m_BccMailRecipients Is Nothing) Then
                   m_BccMailRecipients = New List(Of CommunicationInfoViewModel)
               End If
               Return m_BccMailRecipients
           End Get
           Set(ByVal value As List(Of CommunicationInfoViewModel))
               If Me.ChangePropertyValue(Of List(Of CommunicationInfoViewModel))(m_BccMailRecipients, value) Then
                   RaisePropertyChanged("BccMailRecipients")
               End If
           End Set
       End Property

       Public Property CurrentBCCRecipient As CommunicationInfoViewModel
           Get
               Return m_CurrentBCCRecipient
           End Get
           Set(ByVal value As CommunicationInfoViewModel)
               If Me.ChangePropertyValue(Of CommunicationInfoViewModel)(m_CurrentBCCRecipient, value) Then
                   RaisePropertyChanged("CurrentBCCRecipient")
               End If
           End Set
       End Property

       Public Property Subject As String
           Get
               Return m_Subject
           End Get
           Set(ByVal value As String)
               ' The previous subject is captured before ChangePropertyValue runs, because the
               ' toolbar check below must compare the old value with the new one.
               Dim OriginalValue = m_Subject
               If Me.ChangePropertyValue(Of String)(m_Subject, value) Then
                   RaisePropertyChanged("Subject")

                   ' The toolbar refreshes only when the subject moves between empty and
                   ' non-empty. "" to "Hi" refreshes, "Hi" to "" refreshes, and "Hi" to "Hello"
                   ' does not. Because VB treats Nothing like "" here, a change between Nothing
                   ' and "" refreshes nothing.
                   If (OriginalValue = "" AndAlso value <> "") OrElse
                    (OriginalValue <> "" AndAlso value = "") Then
                       ToolbarCoordinator.RefreshToolbarOnce()
                   End If
               End If
           End Set
       End Property

       ''' <summary>
       ''' Fixed text, not looked up through XperiosLanguage as OpenAI_Label is.
       ''' </summary>
       Public ReadOnly Property SubjectWatermark As String
           Get
               Return "Add Subject"
           End Get
       End Property

       Public Property ShowSender As Boolean
           Get
               Return m_ShowSender
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_ShowSender, value) Then
                   RaisePropertyChanged("ShowSender")
               End If
           End Set
       End Property

       Public Property ShowCcAndBcc As Boolean
           Get
               Return m_ShowCcAndBcc
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_ShowCcAndBcc, value) Then
                   RaisePropertyChanged("ShowCcAndBcc")
               End If
           End Set
       End Property

       ''' <summary>
       ''' True only in RecipientModeEnum.Normal. It is recomputed on read and announced by the
       ''' RecipientMode setter.
       ''' </summary>
       Public ReadOnly Property ShowToAddress As Boolean
           Get
               Return (RecipientMode = RecipientModeEnum.Normal)
           End Get
       End Property

       Public Property ShowAddContactButton As Boolean
           Get
               Return m_ShowAddContactButton
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_ShowAddContactButton, value) Then
                   RaisePropertyChanged("ShowAddContactButton")
               End If
           End Set
       End Property

       Public Property HTMLSave As Boolean
           Get
               Return m_HTMLSave
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_HTMLSave, value) Then
                   RaisePropertyChanged("HTMLSave")
               End If
           End Set
       End Property

       Public Property BodyIsSelected As Boolean
           Get
               Return m_BodyIsSelected
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_BodyIsSelected, value) Then
                   RaisePropertyChanged("BodyIsSelected")
               End If
           End Set
       End Property

       Public Property ListIsSelected As Boolean
           Get
               Return m_ListIsSelected
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_ListIsSelected, value) Then
                   RaisePropertyChanged("ListIsSelected")
               End If
           End Set
       End Property

       Public Property OpenAIIsSelected As Boolean
           Get
               Return m_OpenAIIsSelected
           End Get
           Set(value As Boolean)
               ' Turning the selection on clears OpenAIReply after OpenAIIsSelected has been
               ' announced, so each new selection starts with an empty reply. Turning it off keeps
               ' whatever reply is there.
               If ChangePropertyValue(Of Boolean)(m_OpenAIIsSelected, value) Then
                   RaisePropertyChanged("OpenAIIsSelected")
                   If value = True Then
                       OpenAIReply = ""
                   End If
               End If
           End Set
       End Property

       Public Property RoomId As Guid
           Get
               Return m_RoomId
           End Get
           Set(value As Guid)
               If ChangePropertyValue(Of Guid)(m_RoomId, value) Then
                   RaisePropertyChanged("RoomId")
               End If
           End Set
       End Property

       ''' <summary>
       ''' This property and the next four (metronome, mute, filming, screen sharing) each refresh
       ''' the toolbar once after their own notification, so toolbar state follows each call-control
       ''' change.
       ''' </summary>
       Public Property IsInCall As Boolean
           Get
               Return m_IsInCall
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_IsInCall, value) Then
                   RaisePropertyChanged("IsInCall")
                   ToolbarCoordinator.RefreshToolbarOnce()
               End If
           End Set
       End Property

       Public Property IsMetronomeEnabled As Boolean
           Get
               Return m_IsMetronomeEnabled
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_IsMetronomeEnabled, value) Then
                   RaisePropertyChanged("IsMetronomeEnabled")
                   ToolbarCoordinator.RefreshToolbarOnce()
               End If
           End Set
       End Property

       Public Property Muted As Boolean
           Get
               Return m_Muted
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_Muted, value) Then
                   RaisePropertyChanged("Muted")
                   ToolbarCoordinator.RefreshToolbarOnce()

               End If
           End Set
       End Property

       Public Property Filming As Boolean
           Get
               Return m_Filming
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_Filming, value) Then
                   RaisePropertyChanged("Filming")
                   ToolbarCoordinator.RefreshToolbarOnce()

               End If
           End Set
       End Property

       Public Property ScreenShared As Boolean
           Get
               Return m_ScreenShared
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_ScreenShared, value) Then
                   RaisePropertyChanged("ScreenShared")
                   ToolbarCoordinator.RefreshToolbarOnce()

               End If
           End Set
       End Property

       ''' <summary>
       ''' Lists of property names held as whole values. Only replacing the list raises a
       ''' notification; changing items inside it does not.
       ''' </summary>
       Public Property AvailablePropertyNames As List(Of String)
           Get
               Return m_AvailablePropertyNames
           End Get
           Set(ByVal value As List(Of String))
               If Me.ChangePropertyValue(Of List(Of String))(m_AvailablePropertyNames, value) Then
                   RaisePropertyChanged("AvailablePropertyNames")
               End If

           End Set
       End Property

       Public Property UsedPropertyNames As List(Of String)
           Get
               Return m_UsedPropertyNames
           End Get
           Set(ByVal value As List(Of String))
               If Me.ChangePropertyValue(Of List(Of String))(m_UsedPropertyNames, value) Then
                   RaisePropertyChanged("UsedPropertyNames")
               End If
           End Set
       End Property

       Public Property UsedProperties As String
           Get
               Return m_UsedProperties
           End Get
           Set(ByVal value As String)
               If Me.ChangePropertyValue(Of String)(m_UsedProperties, value) Then
                   RaisePropertyChanged("UsedProperties")
               End If
           End Set
       End Property

       Public Property TemplatesVisible As Boolean
           Get
               Return m_TemplatesVisible
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_TemplatesVisible, value) Then
                   RaisePropertyChanged("TemplatesVisible")
               End If
           End Set
       End Property

       Public Property TemplatesList As List(Of String)
           Get
               Return m_TemplatesList
           End Get
           Set(ByVal value As List(Of String))
               If Me.ChangePropertyValue(Of List(Of String))(m_TemplatesList, value) Then
                   RaisePropertyChanged("TemplatesList")
               End If
           End Set
       End Property

       Public Property SelectedTemplate As HTMLTemplate
           Get
               Return m_SelectedTemplate
           End Get
           Set(ByVal value As HTMLTemplate)
               If Me.ChangePropertyValue(Of HTMLTemplate)(m_SelectedTemplate, value) Then
                   ' The template's HTML replaces HTMLBody before SelectedTemplate is announced.
                   ' Whatever was in the body is overwritten whenever a template is chosen, and the
                   ' new body is already in place when listeners react.
                   If value IsNot Nothing Then HTMLBody = value.HTML
                   RaisePropertyChanged("SelectedTemplate")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Every change to the text also raises ApproxCountValue and MessageNo, the two counts
       ''' computed from it, and refreshes the toolbar. This runs on each edit that changes the
       ''' text.
       ''' </summary>
       Public Property SMSText As String
           Get
               Return m_SMSText
           End Get
           Set(ByVal value As String)
               If Me.ChangePropertyValue(Of String)(m_SMSText, value) Then
                   RaisePropertyChanged("SMSText")
                   RaisePropertyChanged("ApproxCountValue")
                   RaisePropertyChanged("MessageNo")
                   ToolbarCoordinator.RefreshToolbarOnce()
               End If
           End Set
       End Property

       Public ReadOnly Property ApproxCountValue As Integer
           Get
               ' Curly braces are removed before counting, and the length is taken modulo 110. "Hi
               ' {Name}" counts as "Hi Name", giving 7. A 250-character text gives 250 Mod 110 =
               ' 30. A text of Nothing gives 0.
               If Me.SMSText Is Nothing Then Return 0 Else Return SMSText.Replace("{", "").Replace("}", "").Length Mod 110
           End Get
       End Property

       Public ReadOnly Property MessageNo As Integer
           Get
               ' Without text, the result is 1 when there is no recipient list. Otherwise it is
               ' the number of selected recipients with a mobile number, so a list with no such
               ' recipients gives 0.
               If Me.SMSText Is Nothing Then
                   If Me.Recipients Is Nothing Then
                       Return 1
                   Else
                       Return SelectedSMSRecipients.Count
                   End If

               Else
                   If Me.Recipients Is Nothing Then
                       ' With no recipient list, the result uses integer division of the
                       ' brace-free length. 0 to 159 characters give 1, 160 to 319 give 2, and 200
                       ' give 200 \ 160 + 1 = 2.
                       Return (SMSText.Replace("{", "").Replace("}", "").Length \ 160) + 1
                   Else
                       ' The per-message figure is multiplied by the number of selected recipients
                       ' that have a mobile number. For example, 200 characters and 4 such
                       ' recipients give 2 * 4 = 8.
                       Return ((SMSText.Replace("{", "").Replace("}", "").Length \ 160) + 1) * SelectedSMSRecipients.Count
                   End If
               End If
           End Get
       End Property

       Public Property SelectedProperty As String
           Get
               Return m_SelectedProperty
           End Get
           Set(ByVal value As String)
               If Me.ChangePropertyValue(Of String)(m_SelectedProperty, value) Then
                   RaisePropertyChanged("SelectedProperty")
               End If

           End Set
       End Property

       Public Property RemainingMessageCredits As Integer
           Get
               Return m_RemainingMessageCredits
           End Get
           Set(ByVal value As Integer)
               If Me.ChangePropertyValue(Of Integer)(m_RemainingMessageCredits, value) Then
                   RaisePropertyChanged("RemainingMessageCredits")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Read-only, with no setter and no notification; bindings see whatever list the backing
       ''' field holds when they first read it.
       ''' </summary>
       Public ReadOnly Property StandardPropertiesList As List(Of String)
           Get
               Return _StandardPropertiesList
           End Get
       End Property

       Public Property LKContactViewModelCollection As LKContactViewModelCollection
           Get
               Return m_LKContactViewModelCollection
           End Get
           Set(ByVal value As LKContactViewModelCollection)
               If Me.ChangePropertyValue(Of LKContactViewModelCollection)(m_LKContactViewModelCollection, value) Then
                   RaisePropertyChanged("LKContactViewModelCollection")
               End If
           End Set
       End Property

       Public Property LKContactsVisible As Boolean
           Get
               Return m_LKContactsVisible
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_LKContactsVisible, value) Then
                   RaisePropertyChanged("LKContactsVisible")
               End If
           End Set
       End Property

       Public Property SendSMSVisible As Boolean
           Get
               Return m_SendSMSVisible
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_SendSMSVisible, value) Then
                   RaisePropertyChanged("SendSMSVisible")
               End If
           End Set
       End Property

       Public Property SMSPurchaseVisible As Boolean
           Get
               Return m_SMSPurchaseVisible
           End Get
           Set(ByVal value As Boolean)
               If Me.ChangePropertyValue(Of Boolean)(m_SMSPurchaseVisible, value) Then
                   RaisePropertyChanged("SMSPurchaseVisible")
               End If
           End Set
       End Property

       Public Property ContactAssociationViewModelCollection As ContactAssociationViewModelCollection
           Get
               Return m_ContactAssociationViewModelCollection
           End Get
           Set(ByVal value As ContactAssociationViewModelCollection)
               If Me.ChangePropertyValue(Of ContactAssociationViewModelCollection)(m_ContactAssociationViewModelCollection, value) Then
                   RaisePropertyChanged("ContactAssociationViewModelCollection")
               End If
           End Set
       End Property

       Public Property SelectedAssociation As LKContactAssociationViewModel
           Get
               Return m_SelectedAssociation
           End Get
           Set(ByVal value As LKContactAssociationViewModel)
               If Me.ChangePropertyValue(Of LKContactAssociationViewModel)(m_SelectedAssociation, value) Then
                   RaisePropertyChanged("SelectedAssociation")
               End If
           End Set
       End Property

       Public ReadOnly Property AssociationsVisible As Boolean
           Get
               ' True only when the association collection exists and its VmFilteredList has at
               ' least one entry. The value is computed on read; the
               ' ContactAssociationViewModelCollection setter announces only its own name.
               Return (ContactAssociationViewModelCollection IsNot Nothing AndAlso ContactAssociationViewModelCollection.VmFilteredList.Count > 0)
           End Get
       End Property

       ''' <summary>
       ''' A change of activity type refreshes the toolbar once, after the change has been
       ''' announced.
       ''' </summary>
       Public Property ContactActivityType As Models.ContactActivityModel.ContactActivityTypeEnum
           Get
               Return m_ContactActivityType
           End Get
           Set(ByVal value As Models.ContactActivityModel.ContactActivityTypeEnum)
               If Me.ChangePropertyValue(Of Models.ContactActivityModel.ContactActivityTypeEnum)(m_ContactActivityType, value) Then
                   RaisePropertyChanged("ContactActivityType")
                   ToolbarCoordinator.RefreshToolbarOnce()
               End If
           End Set
       End Property

       Public Property SubstitutionTags As String
           Get
               Return m_SubstitutionTags
           End Get
           Set(ByVal value As String)
               If Me.ChangePropertyValue(Of String)(m_SubstitutionTags, value) Then
                   RaisePropertyChanged("SubstitutionTags")
               End If
           End Set
       End Property

       Public Property SubstitutionValues As String
           Get
               Return m_SubstitutionValues
           End Get
           Set(ByVal value As String)
               If Me.ChangePropertyValue(Of String)(m_SubstitutionValues, value) Then
                   RaisePropertyChanged("SubstitutionValues")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Auto-property implementing the interface member. Assigning it raises no PropertyChanged.
       ''' </summary>
       Public Property ContactActivityModel As Models.ContactActivityModel Implements ICommunicationsViewModel.ContactActivityModel

       ''' <summary>
       ''' Auto-property with no change notification; replacing it is not seen by bindings that have
       ''' already read it.
       ''' </summary>
       Public Property Contact_ActivityJournalViewModelCollection As Contact_ActivityJournalViewModelCollection


       Public Property SMSManagerViewModel As SMSManagerViewModel
           Get
               Return m_SMSManagerViewModel
           End Get
           Set(ByVal value As SMSManagerViewModel)
               If Me.ChangePropertyValue(Of SMSManagerViewModel)(m_SMSManagerViewModel, value) Then
                   RaisePropertyChanged("SMSManagerViewModel")
               End If
           End Set
       End Property

       ''' <summary>
       ''' The text is fetched from XperiosLanguage with the key "OpenAI_Label" and the text
       ''' "OpenAI" on every read. Nothing is cached, and no notification is ever raised for it.
       ''' </summary>
       Public ReadOnly Property OpenAI_Label As String
           Get
               Return XperiosLanguage.GetLanguageString("OpenAI_Label", "OpenAI")

           End Get
       End Property

       Public Property Prompt As String
           Get
               Return m_Prompt
           End Get
           Set(value As String)
               If ChangePropertyValue(Of String)(m_Prompt, value) Then
                   RaisePropertyChanged("Prompt")
               End If
           End Set
       End Property

       Public Property OpenAIReply As String
           Get
               Return m_OpenAIReply
           End Get
           Set(value As String)
               If ChangePropertyValue(Of String)(m_OpenAIReply, value) Then
                   RaisePropertyChanged("OpenAIReply")
               End If
           End Set
       End Property

       Public Property SecureMessageTo As String
           Get
               Return m_SecureMessageTo
           End Get
           Set(ByVal value As String)
               If Me.ChangePropertyValue(Of String)(m_SecureMessageTo, value) Then
                   RaisePropertyChanged("SecureMessageTo")
               End If
           End Set
       End Property

#End Region

#Region " Communications "

       ''' <summary>
       ''' Declared as a Public auto-property instead of a private field, so it is reachable from
       ''' outside the class. Writing it directly skips the notification in IsEditorVisible.
       ''' </summary>
       Public Property m_IsEditorVisible As Boolean
       Private m_ShowFromSelector As Boolean
       Private m_HTMLTemplateMessage As String
       Private m_EmailTemplates As List(Of HTMLTemplate)
       Private m_SelectedContactActivityAttachmentViewModel As ContactActivityAttachmentViewModel
       Private m_FromEmail As CommunicationInfoViewModel
       Private m_FromEmailList As List(Of CommunicationInfoViewModel)
       Private m_ReplyEmail As CommunicationInfoViewModel
       Private m_ReplyEmailList As List(Of CommunicationInfoViewModel)
       Private m_Comment As String
       Private m_CurrentRecipient As CommunicationInfoViewModel
       ''' <summary>
       ''' Stays Nothing until the CcMailRecipients getter first runs, or after Nothing is assigned
       ''' through its setter.
       ''' </summary>
       Private m_CcMailRecipients As List(Of CommunicationInfoViewModel)
       Private m_CurrentCCRecipient As CommunicationInfoViewModel
       ''' <summary>
       ''' Stays Nothing until the BccMailRecipients getter runs; the getter then fills it with a
       ''' new empty list.
       ''' </summary>
       Private m_BccMailRecipients As List(Of CommunicationInfoViewModel)
       Private m_CurrentBCCRecipient As CommunicationInfoViewModel
       Private m_HTMLBody As String
       Private m_ShowSender As Boolean
       Private m_ShowAddContactButton As Boolean
       Private m_HTMLSave As Boolean
       Private m_ListIsSelected As Boolean
       ''' <summary>
       ''' Backing field for OpenAIIsSelected. Setting it to True through the property also empties
       ''' m_OpenAIReply by way of the OpenAIReply setter.
       ''' </summary>
       Private m_OpenAIIsSelected As Boolean
       Private m_RoomId As Guid
       Private m_IsInCall As Boolean
       Private m_IsMetronomeEnabled As Boolean
       Private m_Muted As Boolean
       Private m_ScreenShared As Boolean
       Private m_AvailablePropertyNames As List(Of String)
       Private m_UsedPropertyNames As List(Of String)
       Private m_UsedProperties As String
       Private m_TemplatesVisible As Boolean
       Private m_TemplatesList As List(Of String)
       Private m_SelectedTemplate As HTMLTemplate
       ''' <summary>
       ''' Source text for ApproxCountValue and MessageNo; both treat Nothing as a separate case
       ''' rather than as an empty string.
       ''' </summary>
       Private m_SMSText As String
       Private m_SelectedProperty As String
       Private m_RemainingMessageCredits As Integer
       Private m_LKContactViewModelCollection As LKContactViewModelCollection
       Private m_LKContactsVisible As Boolean
       Private m_ContactAssociationViewModelCollection As ContactAssociationViewModelCollection
       Private m_SelectedAssociation As LKContactAssociationViewModel
       Private m_ContactActivityType As Models.ContactActivityModel.ContactActivityTypeEnum
       Private m_SubstitutionTags As String
       Private m_SubstitutionValues As String
       Private m_SMSManagerViewModel As SMSManagerViewModel
       Private m_Prompt As String
       Private m_OpenAIReply As String


#End Region

#Region " Secure Messenger "

       ''' <summary>
       ''' Backs SecureMessageTo, whose setter notifies only through the ChangePropertyValue guard.
       ''' </summary>
       Private m_SecureMessageTo As String
       Private m_SecureMessage As String
#End Region

#Region " Contact Panel "

       ''' <summary>
       ''' Typed as Object, so code that uses this command has to cast it to the type it expects.
       ''' </summary>
       Private m_AddContactCommand As Object
       Private m_AddContactWorkEmailCommand As Object

#End Region

#End Region

   End Class
