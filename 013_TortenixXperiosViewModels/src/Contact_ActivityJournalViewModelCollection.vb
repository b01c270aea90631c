' Loads a contact activity journal from the server page by page and wraps each record in a
' Contact_ActivityJournalViewModel for a list or grid screen. The InitialLoadFor methods set the
' query scope (contact, link or date range), reset paging and clear VmList, then call
' GetItemsAsync; each later call to GetItemsAsync fetches the next page. The state shared across
' these calls is Offset, Take and MoreAvailable. GetFilteredList sorts the loaded items newest
' first and can narrow them to one LinkID. The toolbar decides which resend buttons to show from
' ShowAsGrid, ViewIsActive and the activity types of the current or selected items.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Public Class Contact_ActivityJournalViewModelCollection
    Inherits ListBaseViewModelCollection(Of Contact_ActivityJournalViewModel)
    ''' <summary>
    ''' Standalone constructor with no root or parent set. InitialiseViewModel runs last so the base
    ''' setup sees the flags set above it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.IsDependancyViewModel = False
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Constructor for use inside another screen. The root and parent are set before
    ''' InitialiseViewModel runs, so initialisation can reach them.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        MyBase.New()
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Builds an item view model with this collection passed as its owner and the given model as
    ''' ItemModel, then returns it. Unlike LoadListAsync, it does not call InitialiseDataloadAsync
    ''' on the new item.
    ''' </summary>
    Public Overloads Function Add(Contact_ActivityJournalModel As Contact_ActivityJournalModel) As Contact_ActivityJournalViewModel
        Dim m_Contact_ActivityJournalViewModel As New Contact_ActivityJournalViewModel(Me, True) With {.ItemModel = Contact_ActivityJournalModel}
        Return m_Contact_ActivityJournalViewModel
    End Function


#Region "LabelSupport"
    ''' <summary>
    ''' Each _ColLabel property in this region works the same way. UserGetLabelDsc is tried first
    ''' and fills Dsc by reference when it returns True. Otherwise the language string keyed by the
    ''' field name is used, with the English text given as the default.
    ''' </summary>
    Public ReadOnly Property Annotation_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("Annotation", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("Annotation", "Annotation")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property BCCMail_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("BCCMail", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("BCCMail", "BCCMail")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property CCMail_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("CCMail", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("CCMail", "CCMail")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property Completed_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("Completed", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("Completed", "Completed")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property ContactActivity_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("ContactActivity", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property ContactActivityItem_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("ContactActivityItem", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("ContactActivityItem", "Contact Activity Item")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property ContactActivityType_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("ContactActivityType", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("ContactActivityType", "Contact Activity Type")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property ContactID_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("ContactID", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property DateStamp_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("DateStamp", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property EmailTemplate_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("EmailTemplate", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("EmailTemplate", "Email Template")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property EmailTemplateType_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("EmailTemplateType", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("EmailTemplateType", "Email Template Type")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property EventDateTime_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("EventDateTime", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("EventDateTime", "Event Date Time")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property EventType_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("EventType", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("EventType", "Event Type")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property FromAddress_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("FromAddress", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("FromAddress", "From Address")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property FromUserName_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("FromUserName", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("FromUserName", "From User Name")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property HTMLContent_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("HTMLContent", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("HTMLContent", "HTMLContent")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property LinkID_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("LinkID", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("LinkID", "Link ID")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property LinkType_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("LinkType", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("LinkType", "Link Type")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property NonDelivery_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("NonDelivery", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("NonDelivery", "Non Delivery")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property NonDeliveryAcknowledged_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("NonDeliveryAcknowledged", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("NonDeliveryAcknowledged", "Non Delivery Acknowledged")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property NonDeliveryNotes_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("NonDeliveryNotes", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("NonDeliveryNotes", "Non Delivery Notes")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property NoOfMessageCredits_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("NoOfMessageCredits", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("NoOfMessageCredits", "No Of Message Credits")
            End If
            Return Dsc
        End Get
    End Property



    Public ReadOnly Property PlainContent_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("PlainContent", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("PlainContent", "Plain Content")
            End If
            Return Dsc
        End Get
    End Property


    Public ReadOnly Property PrimaryContactName_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("PrimaryContactName", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("PrimaryContactName", "Primary Contact Name")
            End If
            Return Dsc
        End Get
    End Property


    Public ReadOnly Property ProviderMessageID_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("ProviderMessageID", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("ProviderMessageID", "Provider Message ID")
            End If
            Return Dsc
        End Get
    End Property


    Public ReadOnly Property Recipient_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("Recipient", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("Recipient", "Recipient")
            End If
            Return Dsc
        End Get
    End Property


    ''' <summary>
    ''' The key and default text are used exactly as written, so a label override or language entry
    ''' must use the same key to match.
    ''' </summary>
    Public ReadOnly Property RecpiantName_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("RecpiantName", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("RecpiantName", "Recpiant Name")
            End If
            Return Dsc
        End Get
    End Property


    Public ReadOnly Property Status_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("Status", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return Dsc
        End Get
    End Property


    Public ReadOnly Property Subject_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("Subject", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return Dsc
        End Get
    End Property


    Public ReadOnly Property SubstitutionTags_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("SubstitutionTags", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("SubstitutionTags", "Substitution Tags")
            End If
            Return Dsc
        End Get
    End Property


    Public ReadOnly Property SubstitutionValues_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("SubstitutionValues", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("SubstitutionValues", "Substitution Values")
            End If
            Return Dsc
        End Get
    End Property


    Public ReadOnly Property ToAddress_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("ToAddress", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("ToAddress", "To Address")
            End If
            Return Dsc
        End Get
    End Property


    Public ReadOnly Property UserID_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("UserID", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If
            Return Dsc
        End Get
    End Property


    Public ReadOnly Property ViewedDate_ColLabel As String
        Get
            Dim Dsc As String = ""
            If Not UserGetLabelDsc("ViewedDate", Dsc) Then
                Dsc = XperiosLanguage.GetLanguageString("ViewedDate", "Viewed Date")
            End If
            Return Dsc
        End Get
    End Property

#End Region

    ''' <summary>
    ''' When this has a value, GetFilteredList keeps only items whose LinkID equals it. The
    ''' filtering is done in memory over items already loaded and is never sent to the server.
    ''' </summary>
    Public Property FilterByLinkID As Guid?

    ''' <summary>
    ''' Passed to the server as the Status argument of every page request. A change raises
    ''' notification only; it does not reload data.
    ''' </summary>
    Public Property FilterStatus As String
        Get
            Return m_FilterStatus
        End Get
        Set(ByVal Value As String)
            If MyBase.ChangePropertyValue(Of String)(m_FilterStatus, Value) Then
                RaisePropertyChanged("FilterStatus")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Default status code sent to the server until the value is changed.
    ''' </summary>
    Private m_FilterStatus As String = "A"

    ''' <summary>
    ''' Sent to the server as an Integer in the paging request. This is separate from Filter, which
    ''' triggers a local list refresh instead.
    ''' </summary>
    Public Property ContactActivityType As Models.ContactActivityModel.ContactActivityTypeEnum
        Get
            Return m_ContactActivityType
        End Get
        Set(ByVal Value As Models.ContactActivityModel.ContactActivityTypeEnum)
            If MyBase.ChangePropertyValue(Of Models.ContactActivityModel.ContactActivityTypeEnum)(m_ContactActivityType, Value) Then
                RaisePropertyChanged("ContactActivityType")
            End If
        End Set
    End Property
    Private m_ContactActivityType As Models.ContactActivityModel.ContactActivityTypeEnum


    ''' <summary>
    ''' Zero-based position of the next page to request. GetItemsAsync advances it by Take after
    ''' each non-empty page, and the InitialLoadFor methods reset it to 0.
    ''' </summary>
    Public Property Offset As Integer
        Get
            Return m_Offset
        End Get
        Set(ByVal Value As Integer)
            If MyBase.ChangePropertyValue(Of Integer)(m_Offset, Value) Then
                RaisePropertyChanged("Offset")
            End If
        End Set
    End Property

    Private m_Offset As Integer

    ''' <summary>
    ''' Page size for server requests.
    ''' </summary>
    Public Property Take As Integer
        Get
            Return m_Take
        End Get
        Set(ByVal Value As Integer)
            If MyBase.ChangePropertyValue(Of Integer)(m_Take, Value) Then
                RaisePropertyChanged("Take")
            End If
        End Set
    End Property

    ''' <summary>
    ''' With the default of 15, the first call requests rows from offset 0 and moves Offset to 15;
    ''' the next call starts at 15 and moves it to 30.
    ''' </summary>
    Private m_Take As Integer = 15

    ''' <summary>
    ''' Cleared by GetItemsAsync once a page comes back empty. After that, further GetItemsAsync
    ''' calls skip the server until an InitialLoadFor method sets it back to True.
    ''' </summary>
    Public Property MoreAvailable As Boolean
        Get
            Return m_MoreAvailable
        End Get
        Set(ByVal Value As Boolean)
            If MyBase.ChangePropertyValue(Of Boolean)(m_MoreAvailable, Value) Then
                RaisePropertyChanged("MoreAvailable")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts True so the very first GetItemsAsync call reaches the server.
    ''' </summary>
    Private m_MoreAvailable As Boolean = True

    ''' <summary>
    ''' Contact scope for the server query. InitialLoadForLinkIDAsync and
    ''' InitialLoadForDateRangeAsync set it to Guid.Empty.
    ''' </summary>
    Public Property ContactID As Guid
        Get
            Return m_ContactID
        End Get
        Set(ByVal Value As Guid)
            If MyBase.ChangePropertyValue(Of Guid)(m_ContactID, Value) Then
                RaisePropertyChanged("ContactID")
            End If
        End Set
    End Property

    Private m_ContactID As Guid

    Public Property LinkType As Models.CommunicationInfoModel.CommunicationLinkTypeEnum
        Get
            Return m_LinkType
        End Get
        Set(ByVal Value As Models.CommunicationInfoModel.CommunicationLinkTypeEnum)
            If MyBase.ChangePropertyValue(Of Models.CommunicationInfoModel.CommunicationLinkTypeEnum)(m_LinkType, Value) Then
                RaisePropertyChanged("LinkType")
            End If
        End Set
    End Property

    Private m_LinkType As Models.CommunicationInfoModel.CommunicationLinkTypeEnum = Nothing

    ''' <summary>
    ''' Link scope for the server query. InitialLoadForContactIDAsync and
    ''' InitialLoadForDateRangeAsync set it to Guid.Empty.
    ''' </summary>
    Public Property LinkID As Guid
        Get
            Return m_LinkID
        End Get
        Set(ByVal Value As Guid)
            If MyBase.ChangePropertyValue(Of Guid)(m_LinkID, Value) Then
                RaisePropertyChanged("LinkID")
            End If
        End Set
    End Property

    Private m_LinkID As Guid

    ''' <summary>
    ''' Lower bound of the date range sent to the server. InitialLoadForContactIDAsync and
    ''' InitialLoadForLinkIDAsync replace it with a far-past date.
    ''' </summary>
    Public Property FromDate As Date
        Get
            Return m_FromDate
        End Get
        Set(ByVal Value As Date)
            If MyBase.ChangePropertyValue(Of Date)(m_FromDate, Value) Then
                RaisePropertyChanged("FromDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts at midnight of the day the object is created. Unless it is changed, a load covers
    ''' only that one day.
    ''' </summary>
    Private m_FromDate As Date = System.DateTime.Now.Date

    ''' <summary>
    ''' Upper bound of the date range sent to the server. The contact and link loads set it to the
    ''' current time.
    ''' </summary>
    Public Property ToDate As Date
        Get
            Return m_ToDate
        End Get
        Set(ByVal Value As Date)
            If MyBase.ChangePropertyValue(Of Date)(m_ToDate, Value) Then
                RaisePropertyChanged("ToDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also starts at midnight today. If a load ran with the same value as FromDate, the range sent
    ''' to the server would collapse to a single instant.
    ''' </summary>
    Private m_ToDate As Date = System.DateTime.Now.Date

    ''' <summary>
    ''' Changes are detected by ChangePropertyValue on the list reference. Adding to or removing
    ''' from the same list raises no notification.
    ''' </summary>
    Public Property ContactsList As List(Of LKContactViewModel)
        Get
            Return m_ContactsList
        End Get
        Set(ByVal Value As List(Of LKContactViewModel))
            If MyBase.ChangePropertyValue(Of List(Of LKContactViewModel))(m_ContactsList, Value) Then
                RaisePropertyChanged("ContactsList")
            End If
        End Set
    End Property

    Private m_ContactsList As List(Of LKContactViewModel)

    ''' <summary>
    ''' Contacts picked for forwarding. SendVisible is derived from this list.
    ''' </summary>
    Public Property SelectedContacts As List(Of LKContactViewModel)
        Get
            Return m_SelectedContacts
        End Get
        Set(ByVal Value As List(Of LKContactViewModel))
            If MyBase.ChangePropertyValue(Of List(Of LKContactViewModel))(m_SelectedContacts, Value) Then
                RaisePropertyChanged("SelectedContacts")
            End If
        End Set
    End Property

    Private m_SelectedContacts As List(Of LKContactViewModel)

    Public Property SelectedForwardContact As LKContactViewModel
        Get
            Return m_SelectedForwardContact
        End Get
        Set(ByVal value As LKContactViewModel)
            If MyBase.ChangePropertyValue(Of LKContactViewModel)(m_SelectedForwardContact, value) Then
                RaisePropertyChanged("SelectedForwardContact")
            End If
        End Set
    End Property

    Private m_SelectedForwardContact As LKContactViewModel

    Public Property LKContactViewModelCollection As LKContactViewModelCollection
        Get
            Return m_LKContactViewModelCollection
        End Get
        Set(ByVal Value As LKContactViewModelCollection)
            If MyBase.ChangePropertyValue(Of LKContactViewModelCollection)(m_LKContactViewModelCollection, Value) Then
                RaisePropertyChanged("LKContactViewModelCollection")
            End If
        End Set
    End Property

    Private m_LKContactViewModelCollection As LKContactViewModelCollection

    Public Property ForwardEmail As Boolean
        Get
            Return m_ForwardEmail
        End Get
        Set(ByVal value As Boolean)
            If MyBase.ChangePropertyValue(Of Boolean)(m_ForwardEmail, value) Then
                RaisePropertyChanged("ForwardEmail")
            End If
        End Set
    End Property

    Private m_ForwardEmail As Boolean


    Public Property ForwardingContactsString As String
        Get
            Return m_ForwardingContactsString
        End Get
        Set(ByVal Value As String)
            If MyBase.ChangePropertyValue(Of String)(m_ForwardingContactsString, Value) Then
                RaisePropertyChanged("ForwardingContactsString")
            End If
        End Set
    End Property

    Private m_ForwardingContactsString As String

    Public Property ShowLKContact As Boolean
        Get
            Return m_ShowLKContact
        End Get
        Set(ByVal Value As Boolean)
            If MyBase.ChangePropertyValue(Of Boolean)(m_ShowLKContact, Value) Then
                RaisePropertyChanged("ShowLKContact")
            End If
        End Set
    End Property

    Private m_ShowLKContact As Boolean

    ''' <summary>
    ''' True only when at least one contact is selected; a missing list counts as none. No change
    ''' notification is raised here, so a bound view sees a new value only when something else
    ''' raises SendVisible.
    ''' </summary>
    Public ReadOnly Property SendVisible As Boolean
        Get
            Return Me.SelectedContacts IsNot Nothing AndAlso Me.SelectedContacts.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' Changing this value refreshes the displayed list at once. The server query uses
    ''' ContactActivityType instead of this property.
    ''' </summary>
    Public Property Filter As Models.ContactActivityModel.ContactActivityTypeEnum
        Get
            Return m_Filter
        End Get
        Set(ByVal value As Models.ContactActivityModel.ContactActivityTypeEnum)
            If MyBase.ChangePropertyValue(Of Models.ContactActivityModel.ContactActivityTypeEnum)(m_Filter, value) Then
                RaisePropertyChanged("Filter")
                RefreshCollectionList()
            End If
        End Set
    End Property

    Private m_Filter As Models.ContactActivityModel.ContactActivityTypeEnum = Nothing

    ''' <summary>
    ''' Filled once by InitialiseDataloadAsync from the master e-mail HTML template request. It
    ''' stays Nothing if that request fails.
    ''' </summary>
    Public Property MasterTemplateContent As String

    ''' <summary>
    ''' Switches between grid and list layouts. The grid resend checks in ShowToolBarTool read
    ''' SelectedViewModelList, while the list checks read CurrentListViewModel.
    ''' </summary>
    Public Property ShowAsGrid As Boolean
        Get
            Return m_ShowAsGrid
        End Get
        Set(ByVal Value As Boolean)
            If MyBase.ChangePropertyValue(Of Boolean)(m_ShowAsGrid, Value) Then
                RaisePropertyChanged("ShowAsGrid")
                ' When entering the grid, the selection is seeded from the current item, or an
                ' empty array if there is none. This lets the grid resend buttons reflect the item
                ' that was open in the list. Leaving the grid keeps the selection as it was.
                If Value Then
                    If Me.CurrentListViewModel Is Nothing Then
                        Me.SelectedViewModelArray = Array.Empty(Of Contact_ActivityJournalViewModel)
                    Else
                        Me.SelectedViewModelArray = New List(Of Contact_ActivityJournalViewModel) From {Me.CurrentListViewModel}.ToArray
                    End If
                End If
                ' Runs in both directions, because the GridView and ListView buttons swap
                ' visibility whenever ShowAsGrid changes.
                Me.ToolbarCoordinator.RefreshToolbarOnce()
            End If

        End Set
    End Property

    Private m_ShowAsGrid As Boolean

    Public Property ShowWebBrowser As Boolean
        Get
            Return m_ShowWebBrowser
        End Get
        Set(ByVal Value As Boolean)
            If MyBase.ChangePropertyValue(Of Boolean)(m_ShowWebBrowser, Value) Then
                RaisePropertyChanged("ShowWebBrowser")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The web browser view starts shown.
    ''' </summary>
    Private m_ShowWebBrowser As Boolean = True


    ''' <summary>
    ''' While this is False, ShowToolBarTool hides every key, including the ones the base class
    ''' would handle. The toolbar is refreshed inline on every change so buttons appear or disappear
    ''' immediately.
    ''' </summary>
    Public Property ViewIsActive As Boolean
        Get
            Return m_ViewIsActive
        End Get
        Set(ByVal Value As Boolean)
            If MyBase.ChangePropertyValue(Of Boolean)(m_ViewIsActive, Value) Then
                RaisePropertyChanged("ViewIsActive")
                Me.ToolbarCoordinator.RefreshToolbarInline()
            End If
        End Set
    End Property

    Private m_ViewIsActive As Boolean

#Region "Language"
    ''' <summary>
    ''' Unlike the label region above, the properties in this region go straight to the language
    ''' strings and never consult UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property StatusDsc_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("StatusDsc_ColLabel", "Status")
        End Get
    End Property

    Public ReadOnly Property ShowMore_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("LoadMoreRecords_Label", "LoadAsync more records")
        End Get
    End Property


    Public ReadOnly Property ShowMore_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ShowMore_Label", "...More")
        End Get
    End Property

    Public ReadOnly Property Reply_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Reply_Label", "Reply")
        End Get
    End Property

    Public ReadOnly Property ReSend_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ReSend_Label", "Re-Send")
        End Get
    End Property
    Public ReadOnly Property Forward_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Forward_Label", "Forward")
        End Get
    End Property

    Public ReadOnly Property Send_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Send_Label", "Send")
        End Get
    End Property

    Public ReadOnly Property Reply_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Reply_ToolTip", "Reply to E-Mail")
        End Get
    End Property

    Public ReadOnly Property ReSend_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ReSend_ToolTip", "Re-SendAsync Message/E-Mail to Contact")
        End Get
    End Property

    Public ReadOnly Property Forward_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Forward_ToolTip", "Forward E-Mail to different Contact")
        End Get
    End Property


    Public ReadOnly Property Send_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Send_ToolTip", "Forward E-mail")
        End Get
    End Property

    Public ReadOnly Property AddContact_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AddContact_Label", "Add Contact")
        End Get
    End Property

    Public ReadOnly Property AddContactForward_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AddContactForward_Label", "Add Contacts to forward")
        End Get
    End Property


    ''' <summary>
    ''' Prefixes the current item's subject with "FW: ", or returns an empty string when nothing is
    ''' current. CurrentListViewModelChangedAsync raises this property's change notification on
    ''' every change of current item, including a change to none.
    ''' </summary>
    Public ReadOnly Property ForwardSubject As String
        Get
            If Me.CurrentListViewModel Is Nothing Then
                Return ""
            Else
                Return "FW: " + Me.CurrentListViewModel.Subject
            End If

        End Get
    End Property

#End Region


    ''' <summary>
    ''' When FilterByLinkID has a value, only matching items are kept; otherwise every loaded item
    ''' is returned. Either way the items are sorted by DateStamp, newest first. The result is a
    ''' deferred query, so it reflects VmList at the moment it is enumerated.
    ''' </summary>
    Public Overrides Function GetFilteredList() As System.Collections.Generic.IEnumerable(Of Contact_ActivityJournalViewModel)
        Dim m_List As System.Collections.Generic.IEnumerable(Of Contact_ActivityJournalViewModel)
        If Me.FilterByLinkID.HasValue Then
            m_List = Me.VmList.Where(Function(x) x.LinkID = Me.FilterByLinkID)


        Else
            m_List = Me.VmList

        End If

        Return m_List.OrderByDescending(Function(x) x.DateStamp)
    End Function

    ''' <summary>
    ''' The base call runs first, so any items it places in ToolBarItems come before the six added
    ''' here. Each visibility lambda calls ShowToolBarTool again whenever the toolbar refreshes, so
    ''' visibility tracks the current state rather than the state at definition time.
    ''' </summary>
    Public Overrides Function DefineMenuToolBar() As System.Collections.Generic.List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "GridView",
                                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("GridView_ToolTip", "Show as Grid View"),
                                             .ButtonPath = "GridView",
                                             .ToolBarItemVisibleAction = Function()
                                                                             Return Me.ShowToolBarTool("GridView")
                                                                         End Function})




        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ListView",
                                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("ListView_ToolTip", "Show as List View"),
                                             .ButtonPath = "ListView",
                                             .ToolBarItemVisibleAction = Function()
                                                                             Return Me.ShowToolBarTool("ListView")
                                                                         End Function})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ResendEmail",
                                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResendEmail", "Resend Email"),
                                             .ButtonPath = "ResendEmail",
                                             .ToolBarItemVisibleAction = Function()
                                                                             Return Me.ShowToolBarTool("ResendEmail")
                                                                         End Function})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ResendSMS",
                                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResendSMS", "Resend SMS"),
                                             .ButtonPath = "ResendSMS",
                                             .ToolBarItemVisibleAction = Function()
                                                                             Return Me.ShowToolBarTool("ResendSMS")
                                                                         End Function})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ResendMessage",
                                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResendMessage", "Resend Message"),
                                             .ButtonPath = "ResendMessage",
                                             .ToolBarItemVisibleAction = Function()
                                                                             Return Me.ShowToolBarTool("ResendMessage")
                                                                         End Function})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Refresh",
                                             .ToolBarToolTip = XperiosLanguage.GetLanguageString("Refresh", "Refresh"),
                                             .ButtonPath = "Refresh",
                                             .ToolBarItemVisibleAction = Function()
                                                                             Return Me.ShowToolBarTool("Refresh")
                                                                         End Function})

        Return ToolBarItems
    End Function



    ''' <summary>
    ''' Returns False for every key while the view is inactive. Keys not handled here fall through
    ''' to the base class.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        If Not Me.ViewIsActive Then Return False
        Select Case ToolBarItemKey
            Case "ExitWindow"
                Return True

            ' GridView and ListView are never shown together, because each tests the opposite
            ' value of ShowAsGrid.
            Case "GridView"
                Return Not Me.ShowAsGrid

            Case "ListView"
                Return Me.ShowAsGrid

            ' In grid mode the selection must be non-empty, and every selected item must be a
            ' TextMessage or a Page. For example, a selection of two TextMessages and one Email
            ' hides the button. In list mode only the current item is checked.
            Case "ResendMessage"
                If Me.ShowAsGrid Then
                    If SelectedViewModelList.Count = 0 OrElse SelectedViewModelList.Any(Function(x) Not x.ContactActivityType = Models.ContactActivityModel.ContactActivityTypeEnum.TextMessage AndAlso Not x.ContactActivityType = ContactActivityModel.ContactActivityTypeEnum.Page) Then Return False
                    Return True
                Else
                    Return Me.CurrentListViewModel IsNot Nothing AndAlso (Me.CurrentListViewModel.ContactActivityType = Models.ContactActivityModel.ContactActivityTypeEnum.TextMessage OrElse Me.CurrentListViewModel.ContactActivityType = Models.ContactActivityModel.ContactActivityTypeEnum.Page)
                End If


            ' Same pattern as ResendMessage, but only Email items qualify. A mixed grid selection,
            ' such as two Emails and one SMS, hides both ResendEmail and ResendSMS.
            Case "ResendEmail"
                If Me.ViewIsActive Then
                    If Me.ShowAsGrid Then
                        If SelectedViewModelList.Count = 0 OrElse SelectedViewModelList.Any(Function(x) Not x.ContactActivityType = Models.ContactActivityModel.ContactActivityTypeEnum.Email) Then Return False
                        Return True
                    Else
                        Return Me.CurrentListViewModel IsNot Nothing AndAlso Me.CurrentListViewModel.ContactActivityType = Models.ContactActivityModel.ContactActivityTypeEnum.Email
                    End If
                Else
                    Return False
                End If


            ' Only SMS items qualify. An empty grid selection or no current item in list mode
            ' hides the button.
            Case "ResendSMS"

                If Me.ViewIsActive Then
                    If Me.ShowAsGrid Then
                        If SelectedViewModelList.Count = 0 OrElse SelectedViewModelList.Any(Function(x) Not x.ContactActivityType = Models.ContactActivityModel.ContactActivityTypeEnum.SMS) Then Return False
                        Return True
                    Else
                        Return Me.CurrentListViewModel IsNot Nothing AndAlso Me.CurrentListViewModel.ContactActivityType = Models.ContactActivityModel.ContactActivityTypeEnum.SMS
                    End If
                Else
                    Return False
                End If

            ' Refresh is shown whenever the view is active, regardless of selection.
            Case "Refresh"
                Return True
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select


    End Function

    ''' <summary>
    ''' The master HTML template is fetched before the base data load runs. If the template request
    ''' fails, its reply is returned and the base load is skipped entirely. On success, the base
    ''' class result is returned unchanged.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Dim BaseContext As ServerReplyContext
        Using m_Proxy As New MessageContentTemplateProxy
            Dim TemplateReply As ServerObjectReplyContext(Of String) = Await m_Proxy.GetEmailMasterHTMLTemplateAsync
            If TemplateReply.Success Then
                Me.MasterTemplateContent = TemplateReply.ReplyObject
            Else
                Return TemplateReply.ToServerReplyContext
            End If
        End Using

        BaseContext = Await MyBase.InitialiseDataloadAsync
        Return BaseContext


    End Function

#Region "Overrides"


    ''' <summary>
    ''' Raises change notifications for the new item's ReplyVisible, ForwardVisible and
    ''' ReSendVisible values and refreshes the toolbar. It then awaits the item's attachment load
    ''' before handing over to the base class. ForwardSubject is notified even when Value is
    ''' Nothing, so bound text clears to an empty string.
    ''' </summary>
    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As Contact_ActivityJournalViewModel) As Task(Of Boolean)
        If Value IsNot Nothing Then
            Value.RaisePropertyChanged("ReplyVisible")
            Value.RaisePropertyChanged("ForwardVisible")
            Value.RaisePropertyChanged("ReSendVisible")
            Me.ToolbarCoordinator.RefreshToolbarOnce()
            Await Value.GetActivityAttachmentsAsync()
        End If


        Me.RaisePropertyChanged("ForwardSubject")
        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function


#End Region

    ''' <summary>
    ''' Passes every command straight to the base class and adds no handling of its own.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim BaseCommandStatus As CommandReplyContext

        BaseCommandStatus = Await MyBase.ProcessCommandAsync(Param)
        Return BaseCommandStatus

    End Function


#Region "Methods"

    ''' <summary>
    ''' Scopes the journal to one contact over its whole history. Offset and MoreAvailable are
    ''' reset, and VmList is cleared, before the fetch. Without this, a collection whose previous
    ''' load set MoreAvailable to False would return without querying. Without clearing VmList, new
    ''' items would be added to those of the old scope.
    ''' </summary>
    Public Async Function InitialLoadForContactIDAsync(ContactID As Guid) As Task(Of ServerReplyContext)
        Me.ContactID = ContactID
        Me.LinkID = Guid.Empty
        Me.LinkType = Nothing

        Me.FromDate = CDate("01-Jan-1900")
        Me.ToDate = System.DateTime.Now

        Me.Offset = 0
        Me.MoreAvailable = True
        Me.VmList.Clear()
        Return Await Me.GetItemsAsync()

    End Function

    ''' <summary>
    ''' Same reset sequence as InitialLoadForContactIDAsync, but the scope is a LinkID. The contact
    ''' scope is cleared to Guid.Empty.
    ''' </summary>
    Public Async Function InitialLoadForLinkIDAsync(LinkID As Guid) As Task(Of ServerReplyContext)
        Me.ContactID = Guid.Empty
        Me.LinkID = LinkID
        Me.LinkType = Nothing

        Me.FromDate = CDate("01-Jan-1900")
        Me.ToDate = System.DateTime.Now

        Me.Offset = 0
        Me.MoreAvailable = True
        Me.VmList.Clear()
        Return Await Me.GetItemsAsync()

    End Function

    ''' <summary>
    ''' Uses the caller's dates as given. Both the contact and link scopes are cleared to
    ''' Guid.Empty, so only the date range and the status and type values restrict the query.
    ''' </summary>
    Public Async Function InitialLoadForDateRangeAsync(FromDate As DateTime, ToDate As DateTime) As Task(Of ServerReplyContext)
        Me.ContactID = Guid.Empty
        Me.LinkID = Guid.Empty
        Me.LinkType = Nothing

        Me.FromDate = FromDate
        Me.ToDate = ToDate

        Me.Offset = 0
        Me.MoreAvailable = True
        Me.VmList.Clear()
        Return Await Me.GetItemsAsync()

    End Function

    ''' <summary>
    ''' Fetches the next page using the current scope and paging state. When MoreAvailable is
    ''' already False, it returns at once without a server call.
    ''' </summary>
    Public Async Function GetItemsAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of Contact_ActivityJournalModel)

        If Me.MoreAvailable Then
            ' Shows a progress scope on the root view model for the duration of the fetch. The
            ' Using block ends it on every exit path, including the early return on failure.
            Using UnitOfScreenUpdate As UnitOfScreenUpdate = New UnitOfScreenUpdate(Me.RootViewModel,
                                                                                    "Reading Contact Activity Journals",
                                                                                    1,
                                                                                    2)

                Using m_Proxy As New ContactProxy
                    ' The page is requested and loaded into VmList by the overload below, so items
                    ' are appended before the paging state is updated here.
                    ServerReply = Await Me.GetItemsAsync(Me.LinkID, Me.ContactID, Me.FromDate, Me.ToDate, Me.ContactActivityType, Me.FilterStatus, Me.Offset, Me.Take)

                    If ServerReply.Success Then
                        ' An empty page stops further paging. A short page still advances Offset
                        ' by the full Take: for example, 7 rows with Take 15 moves Offset from 15
                        ' to 30. Paging only stops when the next call returns 0 rows.
                        If ServerReply.ModelList.Count = 0 Then
                            Me.MoreAvailable = False
                        Else
                            Me.Offset += Me.Take

                        End If
                    Else
                        ' The server reply is returned on failure and Offset is left as it was, so
                        ' calling again retries the same page.
                        Return ServerReply

                    End If
                End Using
            End Using
        End If

        ' Returned both after a successful page and when no more pages are available. Callers do
        ' not receive the server reply in these cases.
        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Runs one server request with explicit arguments and loads the result into this collection.
    ''' Offset and MoreAvailable are neither read nor updated here, so paging state is only
    ''' maintained when this is called through the parameterless overload. ClearList defaults to
    ''' False, which appends to the current items.
    ''' </summary>
    Public Async Function GetItemsAsync(LinkID As Guid, ContactID As Guid, FromDate As DateTime, ToDate As DateTime, ContactActivityType As Integer, Status As String, Offset As Integer, Take As Integer, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Contact_ActivityJournalModel))

        ' A new ContactProxy is created for each request, built with this collection's UseMaster
        ' value.
        Dim ServerReply As ServerModelListReplyContext(Of Contact_ActivityJournalModel) = Await (New ContactProxy(Me.UseMaster, False)).ActivityJournalAsync(LinkID, ContactID, FromDate, ToDate, ContactActivityType, Status, Offset, Take)
        Await Me.LoadListAsync(ServerReply, ClearList)

        Return ServerReply
    End Function

    ''' <summary>
    ''' On a successful reply, VmList is optionally cleared and one item view model is built per
    ''' returned model. Each item's data load is awaited in turn, so a page finishes loading only
    ''' after every item has. The list is refreshed afterwards even when the reply failed.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Contact_ActivityJournalModel), ClearList As Boolean) As Task
        If ServerReply.Success Then
            If ClearList Then
                Me.VmList.Clear()
            End If

            ' Items are built with this collection as their owner, the same way Add builds them.
            For Each ModelItem In ServerReply.ModelList
                Dim m_Contact_ActivityJournalViewModel As New Contact_ActivityJournalViewModel(Me, True) With {.ItemModel = ModelItem}
                Await m_Contact_ActivityJournalViewModel.InitialiseDataloadAsync()
            Next

            ' Notifies bindings once per page rather than once per item.
            Me.RaisePropertyChanged("VmList")

        End If
        ' SetFirst selects the first record after each page. This also runs after a failed reply,
        ' leaving the current record on the first item.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetFirst)
    End Function

#End Region

End Class
