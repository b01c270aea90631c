' Loads SMS log entries between two dates from the contact-activity proxy into a collection of
' item view models, and supplies column header text for a list of them. GetItemsAsync passes the
' date range to the proxy and hands the reply to LoadListAsync. On success, LoadListAsync rebuilds
' VmList from scratch, creating one attached item per model and awaiting each item's data load in
' turn. Each _ColLabel property resolves its header the same way: a user-defined label when
' UserGetLabelDsc supplies one, otherwise a language string keyed on the field name with a spaced
' default.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ContactActivity_SMSLogViewModelCollection
    Inherits ListBaseViewModelCollection(Of ContactActivity_SMSLogViewModel)


#Region "CollectionClass"
    ''' <summary>
    ''' Sets no root or parent; the second constructor is the one that links the collection under
    ''' other view models.
    ''' </summary>
    Public Sub New()
        IsDependancyViewModel = False

        'The framework will only call initialise on ViewModels loaded via the bootstrapper
        'If you create a ViewModel dynamically (say a list item on screen) you must call
        'initialise manually
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Root and parent are assigned before InitialiseViewModel runs, and ComplexViewModel is
    ''' switched off.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Passes Attach True and returns the item with its model set; unlike LoadListAsync, it does
    ''' not await InitialiseDataloadAsync.
    ''' </summary>
    Public Function Add(ContactActivity_SMSLogModel As ContactActivity_SMSLogModel) As ContactActivity_SMSLogViewModel
        'Used to load ViewModel from a Model
        Dim NewViewModel As New ContactActivity_SMSLogViewModel(Me, True)
        NewViewModel.ItemModel = ContactActivity_SMSLogModel

        Return NewViewModel
    End Function

#End Region

    ''' <summary>
    ''' Headers live on the collection rather than the items, so they can be read even when VmList
    ''' is empty; without a user label the key Contact falls back to the default Contact.
    ''' </summary>
    Public ReadOnly Property Contact_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("Contact", metadata) Then metadata = XperiosLanguage.GetLanguageString("Contact", "Contact")
            Return metadata
        End Get
    End Property


    ''' <summary>
    ''' The default text splits the words, so ContactActivity becomes Contact Activity; a user label
    ''' from UserGetLabelDsc overrides it.
    ''' </summary>
    Public ReadOnly Property ContactActivity_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("ContactActivity", metadata) Then metadata = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            Return metadata
        End Get
    End Property


    Public ReadOnly Property ContactActivityType_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("ContactActivityType", metadata) Then metadata = XperiosLanguage.GetLanguageString("ContactActivityType", "Contact Activity Type")
            Return metadata
        End Get
    End Property


    Public ReadOnly Property ContactID_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("ContactID", metadata) Then metadata = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            Return metadata
        End Get
    End Property


    Public ReadOnly Property DateStamp_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("DateStamp", metadata) Then metadata = XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
            Return metadata
        End Get
    End Property


    ''' <summary>
    ''' The key NoOfMessageCredits defaults to No Of Message Credits, following the same
    ''' user-then-language order.
    ''' </summary>
    Public ReadOnly Property NoOfMessageCredits_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("NoOfMessageCredits", metadata) Then metadata = XperiosLanguage.GetLanguageString("NoOfMessageCredits", "No Of Message Credits")
            Return metadata
        End Get
    End Property


    Public ReadOnly Property PlainContent_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("PlainContent", metadata) Then metadata = XperiosLanguage.GetLanguageString("PlainContent", "Plain Content")
            Return metadata
        End Get
    End Property


    Public ReadOnly Property ProviderMessageID_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("ProviderMessageID", metadata) Then metadata = XperiosLanguage.GetLanguageString("ProviderMessageID", "Provider Message ID")
            Return metadata
        End Get
    End Property


    Public ReadOnly Property Sender_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("Sender", metadata) Then metadata = XperiosLanguage.GetLanguageString("Sender", "Sender")
            Return metadata
        End Get
    End Property


    Public ReadOnly Property SubstitutionTags_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("SubstitutionTags", metadata) Then metadata = XperiosLanguage.GetLanguageString("SubstitutionTags", "Substitution Tags")
            Return metadata
        End Get
    End Property


    ''' <summary>
    ''' The key TelNo defaults to Tel No when no user label is defined.
    ''' </summary>
    Public ReadOnly Property TelNo_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("TelNo", metadata) Then metadata = XperiosLanguage.GetLanguageString("TelNo", "Tel No")
            Return metadata
        End Get
    End Property


    Public ReadOnly Property UserID_ColLabel As String
        Get
            Dim metadata As String = ""
            If Not UserGetLabelDsc("UserID", metadata) Then metadata = XperiosLanguage.GetLanguageString("UserID", "User ID")
            Return metadata
        End Get
    End Property


#Region "DataProxy Calls"
    ''' <summary>
    ''' FromDate and ToDate are forwarded unchanged to SMSLogAsync, with no ordering or range check
    ''' here; the reply is returned after loading so callers can check Success.
    ''' </summary>
    Public Async Function GetItemsAsync(FromDate As DateTime, ToDate As DateTime) As Task(Of ServerModelListReplyContext(Of ContactActivity_SMSLogModel))
        Dim ServerResponse = Await New ContactActivityProxy(UseMaster, False).SMSLogAsync(FromDate, ToDate)

        'Retrieve collection from the Server
        Await LoadListAsync(ServerResponse)
        Return ServerResponse
    End Function

#End Region

#Region "Load Functions"

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ContactActivity_SMSLogModel)) As Task
        'Do we have a list

        If ServerReply.Success Then
            'Clear the list so we don't duplicate the records
            VmList.Clear()
            ' A successful reply clears VmList first, so repeated calls replace the list; a failed
            ' reply leaves the previous items in place.
            For Each ContactActivity_SMSLogModel In ServerReply.ModelList
                ' Passing Attach True is what places the item in VmList; nothing in this loop adds
                ' it explicitly.
                Dim NewContactActivity_SMSLogViewModel As New ContactActivity_SMSLogViewModel(Me, True)
                NewContactActivity_SMSLogViewModel.ItemModel = ContactActivity_SMSLogModel
                ' Items load one after another, each awaited before the next is built.
                Await NewContactActivity_SMSLogViewModel.InitialiseDataloadAsync
            Next
            RaisePropertyChanged("VmList")
        End If

        ' Executes whether or not the server call succeeded, moving the current record to the
        ' first entry of whatever VmList now holds.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.First)

    End Function

#End Region

End Class
