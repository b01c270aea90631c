' Lists hire applications by applicant status in a dialog, using a pupil activity collection set
' up for the hire service type category set, with diary, contact activity, contact ledger and
' resource assignment collections alongside it. InitialiseViewModel creates the collections.
' InitialiseDataloadAsync then loads the pupil activity lookups, starts the diary and contact
' activity data, and runs the first status lookup. After that, each change to SelectedFilter asks
' the pupil activity collection for the hires with that one-letter status code. Saving writes
' pupil activities before contact activities. Commands this class does not handle go to the base
' class first and then to the pupil activity collection.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class BusManHireListViewModel
    Inherits DialogViewModel
    Implements IActivityServiceViewModel

#Region "Fields"
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection

#End Region
    ''' <summary>
    ''' Sets the backing field directly, so no lookup starts during construction. Reading FilterList
    ''' here also builds m_FilterList, which InitialiseDataloadAsync later indexes directly, so that
    ''' method relies on this constructor having run.
    ''' </summary>
    Public Sub New()
        m_SelectedFilter = FilterList(0)
    End Sub


    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            ' PropertyChanged is raised only when ChangePropertyValue reports that it stored a
            ' different collection; the other collection properties below follow the same pattern.
            If ChangePropertyValue(m_ContactLedgerViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If ChangePropertyValue(m_DiaryViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If ChangePropertyValue(m_ContactActivityViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If ChangePropertyValue(m_ActivityPlanViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_PupilActivityViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The schedule, diary and payment schedule flags are fixed at False for this dialog, and only
    ''' the finance flag depends on state.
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
            ' Reads PupilActivityViewModelCollection, which is assigned in InitialiseViewModel, so
            ' this holds a real value only after initialisation. It is True only when a current
            ' list item exists and that item is on its finance tab.
            Return PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab
        End Get
    End Property

    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property

#Region "Filter property"

    ''' <summary>
    ''' Each entry pairs the text shown in the selector with the status code passed to
    ''' HireLookupByStatusAsync. Index 0 is "V", set in the constructor, and index 1 is "W", chosen
    ''' once the data has loaded. The list is built on first read and kept in m_FilterList.
    ''' </summary>
    Public ReadOnly Property FilterList As List(Of KeyValuePair(Of String, String))
        Get
            If m_FilterList Is Nothing Then
                m_FilterList = New List(Of KeyValuePair(Of String, String)) From
                    {
                        New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("ValidationRequired", "Validation Required"), "V"),
                        New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("Waiting", "Waiting"), "W"),
                        New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("Considering", "Considering"), "L"),
                        New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("OfferPlaced", "Offer Placed"), "O"),
                        New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("OfferDeclined", "Offer Declined"), "D"),
                        New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("Cancelled", "Cancelled"), "C"),
                        New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("Active", "Active"), "A"),
                        New KeyValuePair(Of String, String)("Terminated", "E"),
                        New KeyValuePair(Of String, String)("Acceptance Required", "X")
                    }
            End If
            Return m_FilterList
        End Get
    End Property
    ''' <summary>
    ''' Cache behind FilterList; it stays Nothing until FilterList is first read.
    ''' </summary>
    Private Property m_FilterList As List(Of KeyValuePair(Of String, String))

    Public ReadOnly Property FilterByStatus_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("FilterByStatus_Label", "Applicant Status")
        End Get
    End Property

    Public Overrides Sub InitialiseViewModel()
        Me.UseStandardMenuActions = False
        ' The pupil activity collection is limited to the hire category set and shows debtor,
        ' pupil details and status columns but not finance. FilterOn starts False, so no status
        ' filter applies until SetFilterAsync assigns Filter.
        Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, False) With {.FilterOn = False, .FilterServiceTypeCategorySet = ServiceTypeModel.ServiceTypeCategorySetEnum.gTypeSet_Hire, .ShowActivityTypeInGrid = False,
            .ShowDebtor = True, .ShowPupil = True, .ShowFinance = False, .ShowPupilDetailsInGrid = True, .ShowStatusInGrid = True, .OnPupilActivityListTab = True}
        Me.DiaryViewModelCollection = New DiaryViewModelCollection(Me, Me, False)
        Me.ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
        Me.ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
        Me.ResourceAssignmentViewModelCollection = New ResourceAssignmentViewModelCollection(Me, Me, False)

        ' The base initialisation runs only after every collection created here has been assigned.
        MyBase.InitialiseViewModel()
    End Sub

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()
        ' The collection's pupil activity toolbar, built for the category set passed here, is
        ' merged into the items the base call has just defined.
        MergeToolbars(ToolBarItems, PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.gTypeSet_Bursary, True))
        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The binary If returns the base answer unless it is Nothing, and only then asks the
        ' collection. For example, a base result of False hides the tool even if the collection
        ' would show it, while Nothing defers the choice to the collection.
        Return If(MyBase.ShowToolBarTool(ToolBarItemKey), PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey))
    End Function

    Private m_SelectedFilter As KeyValuePair(Of String, String)

    Private Async Function SetFilterAsync() As Task
        Dim filterValue As String = SelectedFilter.Value
        ' The server lookup uses the selected status code, such as "W" for Waiting.
        Dim callResult = Await PupilActivityViewModelCollection.HireLookupByStatusAsync(filterValue)
        Dim reply = callResult
        ' On failure the error is shown and the collection keeps its previous Filter value. Filter
        ' changes only after a successful lookup, so it always names the status last loaded.
        If Not reply.Success Then
            DisplayErrorMessage("Read Hire List", reply.ErrorContext)
        Else
            PupilActivityViewModelCollection.Filter = filterValue
        End If
        ' The toolbar is refreshed on both paths, because tool visibility can depend on the list
        ' contents.
        ToolbarCoordinator.RefreshToolbarOnce()
    End Function
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' Each lookup is awaited before the next one starts, so the lookup lists are filled one at
        ' a time in this order before any hire data is read.
        Await PupilActivityViewModelCollection.LoadLookupsAsync()
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYear)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYearTerm)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ActivityRate)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.DiscountCode)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.InterestSource)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Pupil)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ServiceType)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Teacher)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Remission)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Bursary)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ResourceGroup)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ResourceType)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Activity)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.LedgerCode)
        Dim Reply = Await Me.DiaryViewModelCollection.InitialiseDataloadAsync
        Dim Reply2 = Await Me.ContactActivityViewModelCollection.InitialiseDataloadAsync
        ' Writing the field instead of the property skips the setter, so RunLoadInTurn does not
        ' start a lookup. PropertyChanged is raised by hand so the bound selector shows "Waiting",
        ' and the lookup is then awaited directly below.
        m_SelectedFilter = m_FilterList(1)
        RaisePropertyChanged(NameOf(SelectedFilter))

        ' Awaiting here means the initial hire list is loaded before this method returns. Lookup
        ' errors are shown by SetFilterAsync itself; the new ServerReplyContext returned does not
        ' carry them.
        Await SetFilterAsync()
        Return New ServerReplyContext
    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext
        Reply = Await PupilActivityViewModelCollection.UpdateListAsync
        ' A failed pupil activity save returns at once, so contact activities are not written.
        ' Otherwise the contact activity reply decides the overall result.
        If Not Reply.Success Then Return Reply
        Reply = Await ContactActivityViewModelCollection.UpdateListAsync
        Return (Reply)
    End Function


    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Dim Reply As CommandReplyContext
        Reply = Await MyBase.ProcessCommandAsync(Param)
        ' The base class gets the first chance at every command, and only commands it leaves
        ' unprocessed are handled here.
        If Not Reply.CommandProcessed Then
            Select Case CStr(Param)
                Case "SaveRecord"
                    ' The collection is switched to its summary view before the save runs.
                    Me.PupilActivityViewModelCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
                    Dim r = Await Me.SaveDataAsync
                    If Not r.Success Then
                        BaseViewModel.DisplayErrorMessage("Update Contact Activity", r.ErrorContext)
                    Else
                        ' Modified is cleared only after a successful save, so a failed save
                        ' leaves the dialog marked as changed. The command counts as processed
                        ' either way.
                        Me.Modified = False
                    End If
                    Return New CommandReplyContext(True)
                Case Else
                    ' Any other command string is passed to the pupil activity collection, and its
                    ' reply is returned.
                    Reply = Await Me.PupilActivityViewModelCollection.ProcessCommandAsync(Param)
            End Select
        End If
        Return (Reply)
    End Function

    Public Property SelectedFilter As KeyValuePair(Of String, String)
        Get
            Return m_SelectedFilter
        End Get
        Set(value As KeyValuePair(Of String, String))
            ' Only when the new pair differs from the current one is a fresh hire lookup queued.
            Dim oldvalue As KeyValuePair(Of String, String) = m_SelectedFilter
            If ChangePropertyValue(m_SelectedFilter, value) Then
                ' The filter load is started on the calling thread and not awaited, so the setter
                ' returns at once and PropertyChanged is raised before the hire lookup finishes.
                RunLoadInTurn(AddressOf SetFilterAsync)
                RaisePropertyChanged()
            End If
        End Set
    End Property
#End Region
End Class
