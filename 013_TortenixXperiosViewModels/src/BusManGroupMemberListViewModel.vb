' Backs a dialog that lists group members for the BusMan service category, filtered by applicant
' status. InitialiseViewModel builds a GroupMemberViewModelCollection plus diary, contact-activity
' and contact-ledger collections, and this view model forwards toolbar, command and save work to
' them. InitialiseDataloadAsync loads the lookups in order, then switches the status filter to its
' second entry and reloads the member list through SetFilterAsync. Later filter changes come
' through the SelectedFilter setter, which queues the same reload with RunLoadInTurn. Saving
' writes pupil activities first and contact activities second.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.BaseListViewModelCollection
Imports Tortenix.Xperios.Core.BaseViewModel
Imports Tortenix.Xperios.Models.PupilActivityModel
Imports Tortenix.Xperios.Models.PupilModel
Imports System.Threading.Tasks

Public Class BusManGroupMemberListViewModel
    Inherits DialogViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' Assigns the backing field directly rather than the SelectedFilter property, so no reload is
    ''' queued while the collections do not yet exist. Reading FilterList here also builds
    ''' m_FilterList, which InitialiseDataloadAsync later indexes directly.
    ''' </summary>
    Public Sub New()
        MyBase.New
        Me.m_SelectedFilter = FilterList.Item(0)
    End Sub
    ''' <summary>
    ''' Each collection property below follows the same pattern: RaisePropertyChanged is called only
    ''' when ChangePropertyValue reports that the stored value changed.
    ''' </summary>
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return Me.m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            If Me.ChangePropertyValue(Of ContactLedgerViewModelCollection)(Me.m_ContactLedgerViewModelCollection, value) Then
                RaisePropertyChanged("ContactLedgerViewModelCollection")
            End If
        End Set
    End Property
    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return Me.m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If Me.ChangePropertyValue(Of DiaryViewModelCollection)(Me.m_DiaryViewModelCollection, value) Then
                RaisePropertyChanged("DiaryViewModelCollection")
            End If
        End Set
    End Property
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return Me.m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If Me.ChangePropertyValue(Of ContactActivityViewModelCollection)(Me.m_ContactActivityViewModelCollection, value) Then
                RaisePropertyChanged("ContactActivityViewModelCollection")
            End If
        End Set
    End Property

    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return Me.m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If Me.ChangePropertyValue(Of ActivityPlanViewModelCollection)(Me.m_ActivityPlanViewModelCollection, value) Then
                RaisePropertyChanged("ActivityPlanViewModelCollection")
            End If
        End Set
    End Property

    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return Me.m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If Me.ChangePropertyValue(Of PupilActivityViewModelCollection)(Me.m_PupilActivityViewModelCollection, value) Then
                RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property

    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return Me.m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If Me.ChangePropertyValue(Of ResourceAssignmentViewModelCollection)(Me.m_ResourceAssignmentViewModelCollection, value) Then
                RaisePropertyChanged("ResourceAssignmentViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The schedule, diary and payment-schedule flags are fixed at False for this dialog; only the
    ''' finance flag depends on current state.
    ''' </summary>
    Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            ' Reads PupilActivityViewModelCollection without a null check, so it must not be
            ' queried before InitialiseViewModel has assigned that collection. When no current
            ' list item exists, the result is False.
            Return Me.PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab
        End Get
    End Property
    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Set to True at the end of every SetFilterAsync call, whether or not the member lookup
    ''' succeeded.
    ''' </summary>
    Private m_PupilActivityLoaded As Boolean
    Public Property PupilActivityLoaded As Boolean
        Get
            Return Me.m_PupilActivityLoaded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_PupilActivityLoaded, value) Then
                RaisePropertyChanged("PupilActivityLoaded")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Built lazily on first read. Each pair holds a localised display label as its key and a
    ''' one-letter status code as its value, and that code is what gets sent to
    ''' GroupMembersLookupByStatusAsync. The order matters: index 0 ("V") is the constructor default
    ''' and index 1 ("W") is the filter set after the initial load.
    ''' </summary>
    Private m_FilterList As List(Of KeyValuePair(Of String, String))
    Public ReadOnly Property FilterList As List(Of KeyValuePair(Of String, String))
        Get
            If Me.m_FilterList Is Nothing Then
                Me.m_FilterList = New List(Of KeyValuePair(Of String, String)) From {
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("ValidationRequired", "Validation Required"), "V"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("Waiting", "Waiting"), "W"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("Considering", "Considering"), "L"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("OfferDeclined", "Offer Declined"), "D"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("OfferPlaced", "Offer Placed"), "O"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("ModificationRequested", "Modification Requested"), "M"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("Cancelled", "Cancelled"), "C")}
            End If
            Return Me.m_FilterList
        End Get
    End Property
    Public ReadOnly Property FilterByStatus_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("FilterByStatus_Label", "Applicant Status")
        End Get
    End Property

    Public Overrides Sub InitialiseViewModel()
        Me.UseStandardMenuActions = False
        ' Created as GroupMemberViewModelCollection because SetFilterAsync casts to that type. Its
        ' Filter starts from the constructor default, "V", until the data load replaces it.
        Me.PupilActivityViewModelCollection = New GroupMemberViewModelCollection(Me, Me, False) With {
            .FilterOn = False, .Filter = Me.SelectedFilter.Value, .ShowActivityTypeInGrid = False, .ShowVenueInGrid = True,
            .ShowPupilDetailsInGrid = True, .ShowTeacherDetailsInGrid = True, .ShowStatusInGrid = False, .ShowPupil = True, .ShowDebtor = True, .ShowBooker = True,
            .AlwaysLoadDebtor = True, .OnPupilActivityListTab = True}
        Me.DiaryViewModelCollection = New DiaryViewModelCollection(Me, Me, False)
        Me.ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
        Me.ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
        ' The base initialisation is called last, after every collection it may use has been
        ' assigned.
        MyBase.InitialiseViewModel()
    End Sub
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base toolbar is built first so that the pupil-activity BusMan toolbar is merged into
        ' the existing ToolBarItems rather than replaced by it.
        MyBase.DefineMenuToolBar()
        XperiosViewModel.MergeToolbars(Me.ToolBarItems, Me.PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(Models.ServiceTypeModel.ServiceTypeCategorySetEnum.BusMan, True))
        Return Me.ToolBarItems
    End Function
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base answer wins whenever it is True or False. Only when the base returns Nothing is
        ' the question passed on to the pupil-activity collection.
        Return If(MyBase.ShowToolBarTool(ToolBarItemKey), Me.PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey))
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of Core.ServerReplyContext)

        ' Each lookup is awaited in turn, so they load one after another rather than concurrently.
        Await Me.PupilActivityViewModelCollection.LoadLookupsAsync()

        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYear)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYearTerm)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ActivityRate)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.DiscountCode)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.InterestSource)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Pupil)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ServiceType)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Teacher)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Subject)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Activity)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Remission)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Subsidy)

        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.LedgerCode)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ProspectusItem)

        Dim srvReply As ServerReplyContext = Await Me.DiaryViewModelCollection.InitialiseDataloadAsync()

        Dim srvReply2 As ServerReplyContext = Await Me.ContactActivityViewModelCollection.InitialiseDataloadAsync()

        ' Switches to "W" through the field and raises the change notification by hand. This
        ' avoids the setter's RunLoadInTurn queueing, so the reload below is awaited and has
        ' finished before this method returns.
        Me.m_SelectedFilter = Me.m_FilterList.Item(1)
        RaisePropertyChanged("SelectedFilter")
        Await Me.SetFilterAsync()

        ' Returns a newly constructed reply rather than any of the replies gathered above.
        Return New ServerReplyContext
    End Function

    Private Async Function SetFilterAsync() As Task
        ' The cast succeeds only because InitialiseViewModel assigned a
        ' GroupMemberViewModelCollection. If SelectedFilter is "O" (Offer Placed), for example,
        ' the lookup is asked for status "O".
        Dim srvReply As ServerReplyContext = Await CType(Me.PupilActivityViewModelCollection, GroupMemberViewModelCollection).GroupMembersLookupByStatusAsync(SelectedFilter.Value)
        If Not srvReply.Success Then
            DisplayErrorMessage("Read Group Member List", srvReply.ErrorContext, True, Nothing)
        Else
            'call base load data then set the list filter to the filter setting.
            Me.PupilActivityViewModelCollection.Filter = Me.SelectedFilter.Value
        End If
        ' Marks the load as complete even after an error, so anything waiting on this flag is not
        ' left blocked.
        Me.PupilActivityLoaded = True


    End Function


    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' Pupil activities are saved first. If that save fails, its reply is returned at once and
        ' contact activities are not written.
        Dim srvReply As ServerReplyContext = Await Me.PupilActivityViewModelCollection.UpdateListAsync
        If Not srvReply.Success Then Return srvReply

        Dim srvReply2 As ServerReplyContext = Await Me.ContactActivityViewModelCollection.UpdateListAsync
        If Not srvReply2.Success Then Return srvReply2

        ' On success the contact-activity reply is returned, so a caller sees the outcome of the
        ' last step that ran.
        Return srvReply2
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' The base class gets the first chance at every command. Only commands it leaves
        ' unprocessed are handled below.
        Dim cmdReply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
        If Not cmdReply.CommandProcessed Then
            Select Case CStr(Param)
                Case "SaveRecord"
                    ' Switches the list back to Summary mode before the save.
                    Me.PupilActivityViewModelCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
                    Dim srvReply As ServerReplyContext = Await Me.SaveDataAsync
                    If Not srvReply.Success Then
                        Me.DisplayErrorMessage("Save Changes", srvReply.ErrorContext, False, Nothing)
                    Else
                        ' Modified is cleared only after a successful save; after a failure it
                        ' stays set and the error is shown.
                        Me.Modified = False
                    End If
                    ' Reports SaveRecord as processed whether the save succeeded or not, which
                    ' stops further handling of the command.
                    Return New CommandReplyContext(True)
                Case Else
                    ' Every other command is passed to the pupil-activity collection, and its
                    ' reply becomes the result.
                    cmdReply = Await Me.PupilActivityViewModelCollection.ProcessCommandAsync(Param)
            End Select
        End If
        Return cmdReply
    End Function

    Private m_SelectedFilter As KeyValuePair(Of String, String)
    Public Property SelectedFilter As KeyValuePair(Of String, String)
        Get
            Return Me.m_SelectedFilter
        End Get
        Set(Value As KeyValuePair(Of String, String))
            ' Assigning the pair that is already selected triggers no reload. A real change queues
            ' SetFilterAsync through RunLoadInTurn and then raises the notification; the
            ' notification does not wait for the reload to finish.
            If Me.ChangePropertyValue(Of KeyValuePair(Of String, String))(Me.m_SelectedFilter, Value) Then
                Me.RunLoadInTurn(AddressOf Me.SetFilterAsync)
                RaisePropertyChanged("SelectedFilter")
            End If
        End Set
    End Property

End Class
