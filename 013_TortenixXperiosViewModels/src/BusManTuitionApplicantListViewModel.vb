' Drives a dialog that lists tuition applicants by applicant status, and acts as the
' activity-service host for the pupil activity, diary, contact activity, contact ledger and
' resource assignment collections it creates. InitialiseViewModel builds those collections,
' passing Me for both of their first two arguments, before the base initialisation runs.
' InitialiseDataloadAsync then loads the lookups, initialises the diary and contact activity
' collections and moves the filter to its second entry. Each change of SelectedFilter queries
' applicants by that entry's status code. Toolbar visibility and commands fall back to the pupil
' activity collection when the base class leaves them unhandled, and SaveRecord saves the main
' list, pending hires and contact activity in that order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.CoreEnums
Imports Tortenix.Xperios.Core.Data
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.ViewModels.PupilActivityViewModelCollection

Public Class BusManTuitionApplicantListViewModel
    Inherits DialogViewModel
    Implements IActivityServiceViewModel

#Region " Temporary Code "

#Region " Properties "
    'Defined
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    ''' <summary>
    ''' Each collection setter raises PropertyChanged only when ChangePropertyValue reports that the
    ''' stored value changed, so assigning the same instance again raises no notification.
    ''' </summary>
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return (m_ContactLedgerViewModelCollection)
        End Get
        Set(ByVal Value As ContactLedgerViewModelCollection)
            If ChangePropertyValue(m_ContactLedgerViewModelCollection, Value, "") Then
                RaisePropertyChanged("ContactLedgerViewModelCollection")
            End If
        End Set
    End Property

    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return (m_DiaryViewModelCollection)
        End Get
        Set(ByVal Value As DiaryViewModelCollection)
            If ChangePropertyValue(m_DiaryViewModelCollection, Value, "") Then
                RaisePropertyChanged("DiaryViewModelCollection")
            End If
        End Set
    End Property

    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return (m_ContactActivityViewModelCollection)
        End Get
        Set(ByVal Value As ContactActivityViewModelCollection)
            If ChangePropertyValue(m_ContactActivityViewModelCollection, Value, "") Then
                RaisePropertyChanged("ContactActivityViewModelCollection")
            End If
        End Set
    End Property

    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return (m_ActivityPlanViewModelCollection)
        End Get
        Set(ByVal Value As ActivityPlanViewModelCollection)
            If ChangePropertyValue(m_ActivityPlanViewModelCollection, Value, "") Then
                RaisePropertyChanged("ActivityPlanViewModelCollection")
            End If
        End Set
    End Property

    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return (m_PupilActivityViewModelCollection)
        End Get
        Set(ByVal Value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_PupilActivityViewModelCollection, Value, "") Then
                RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property

    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return (m_ResourceAssignmentViewModelCollection)
        End Get
        Set(ByVal Value As ResourceAssignmentViewModelCollection)
            If ChangePropertyValue(m_ResourceAssignmentViewModelCollection, Value, "") Then
                RaisePropertyChanged("ResourceAssignmentViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fixed at False, so this list never reports being a child of the schedule view; the diary and
    ''' payment schedule flags below are fixed the same way.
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

    'New Property for the Finance View
    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            ' True only when an applicant is current and that applicant's OnFinanceTab is set;
            ' with no current item the AndAlso short-circuits and the result is False.
            Return PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab
        End Get
    End Property

    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Set to True by SetFilterAsync at the end of every status lookup, whether the lookup
    ''' succeeded or not.
    ''' </summary>
    Private m_PupilActivityLoaded As Boolean
    Public Property PupilActivityLoaded As Boolean
        Get
            Return m_PupilActivityLoaded
        End Get
        Set(ByVal Value As Boolean)
            If ChangePropertyValue(m_PupilActivityLoaded, Value, "") Then
                RaisePropertyChanged("PupilActivityLoaded")
            End If
        End Set
    End Property

#End Region

#End Region

#Region " Constructors / Initialisers "

    Public Sub New()
        ' Assigns the field rather than the property, so construction starts no load. The
        ' FilterList call builds the list on first use, so index 0 here is the "Validation
        ' Required" entry with code "V".
        m_SelectedFilter = FilterList.Item(0)
    End Sub

    Public Overrides Sub InitialiseViewModel()

        'Disable Standard Application Menu Actions
        UseStandardMenuActions = False

        ' Filter starts as the code chosen in the constructor ("V"), with FilterOn off, before any
        ' data has been loaded.
        PupilActivityViewModelCollection = New TuitionApplicantViewModelCollection(Me, Me, False) With {
          .FilterOn = False,
          .Filter = SelectedFilter.Value,
          .ShowActivityTypeInGrid = False,
          .ShowVenueInGrid = True,
          .ShowPupilDetailsInGrid = True,
          .ShowTeacherDetailsInGrid = True,
          .ShowStatusInGrid = False,
          .ShowPupil = True,
          .ShowDebtor = True,
          .ShowBooker = True,
          .AlwaysLoadDebtor = True,
          .OnPupilActivityListTab = True,
          .UseAreaFilter = True
        }

        DiaryViewModelCollection = New DiaryViewModelCollection(Me, Me, False)

        ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)

        ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)

        ResourceAssignmentViewModelCollection = New ResourceAssignmentViewModelCollection(Me, Me, False)

        ' The base initialisation runs last, after every collection used by this class has been
        ' assigned.
        MyBase.InitialiseViewModel()

    End Sub

#End Region

#Region " Menu / Command Actions "

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        MyBase.DefineMenuToolBar()
        ' The pupil activity collection's toolbar items are merged into ToolBarItems after the
        ' base call has populated it; the base call's return value is ignored and ToolBarItems
        ' itself is returned.
        MergeToolbars(ToolBarItems, PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(CType(11, Models.ServiceTypeModel.ServiceTypeCategorySetEnum), True))
        Return ToolBarItems

    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        Dim ShowTools As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        ' Nothing from the base means it made no decision about this key, so the pupil activity
        ' collection decides instead; any True or False from the base wins.
        If ShowTools Is Nothing Then
            Return PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)
        Else
            Return ShowTools
        End If

    End Function

#End Region

#Region " Data Load Functions "

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As ServerReplyContext

        'Load Lookups
        Await PupilActivityViewModelCollection.LoadLookupsAsync

        'Load All Lookups
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.AcademicYear))
        ' Each list lookup is awaited before the next one starts, so they load one at a time in
        ' this order, after the collection's general lookups.
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.AcademicYearTerm))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ActivityRate))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.DiscountCode))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.InterestSource))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Pupil))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ServiceType))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Teacher))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Subject))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Activity))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Remission))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.Subsidy))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.LedgerCode))
        Await (PupilActivityViewModelCollection.LoadListLookupsAsync(VMPupilActivityListLookupEnum.ProspectusItem))

        ' Call the Collection Initialise Function
        ServerReply = (Await DiaryViewModelCollection.InitialiseDataloadAsync())

        ' Call the Collection Initialise Function
        ServerReply = (Await ContactActivityViewModelCollection.InitialiseDataloadAsync())

        ' The field is set directly and the change raised by hand, so the setter's unawaited
        ' reload is skipped and the load below is awaited instead. Index 1 is the "Waiting" entry,
        ' so the first list shown holds applicants with status code "W".
        m_SelectedFilter = m_FilterList.Item(1)
        RaisePropertyChanged("SelectedFilter")

        Await SetFilterAsync()

        ServerReply = New ServerReplyContext

        Return (ServerReply)

    End Function

    Private Async Function SetFilterAsync() As Task

        ' DirectCast needs the collection to be the TuitionApplicantViewModelCollection created in
        ' InitialiseViewModel; any other type raises InvalidCastException here.
        Dim ServerReply As ServerReplyContext = (Await DirectCast(PupilActivityViewModelCollection, TuitionApplicantViewModelCollection).TuitionApplicantsLookupByStatusAsync(SelectedFilter.Value))

        ' Call the Collection Initialise Function
        If (Not ServerReply.Success) Then
            DisplayErrorMessage("Read Tuition List", ServerReply.ErrorContext, True, Nothing)
        Else
            ' The collection's Filter takes the new code only after a successful lookup; on
            ' failure it keeps the previous code.
            PupilActivityViewModelCollection.Filter = SelectedFilter.Value
        End If

        PupilActivityLoaded = True

    End Function

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As ServerReplyContext

        ' The applicant list is saved first. If that fails, the method returns at once and neither
        ' the hires nor the contact activity are saved.
        ServerReply = Await PupilActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AutoSave)
        If (Not ServerReply.Success) Then
            DisplayErrorMessage("Update Changes", ServerReply.ErrorContext, False, Nothing)
            Return (ServerReply)
        End If

        Dim HireReply As ServerReplyContext = Nothing

        ' Each item in VmList is handled as a TuitionApplicantViewModel; items without a hire view
        ' model or hire item model are skipped.
        For Each TuitionApplicant As TuitionApplicantViewModel In PupilActivityViewModelCollection.VmList

            If TuitionApplicant.HireViewModel IsNot Nothing AndAlso TuitionApplicant.HireViewModel.ItemModel IsNot Nothing Then
                ' A hire list is saved only when its item model reports that an update is required
                ' for the Create action.
                If TuitionApplicant.HireViewModel.ItemModel.IsUpdateRequired(ObjectStateActionEnum.Create) Then
                    ServerReply = Await TuitionApplicant.HireViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AutoSave)
                    If (Not ServerReply.Success) Then
                        DisplayErrorMessage("Update Hire Changes", ServerReply.ErrorContext, False, Nothing)
                        ' A failed hire save does not stop the loop. Each later failure replaces
                        ' the stored reply, so only the last failing hire's reply is kept.
                        HireReply = ServerReply
                    End If
                End If
            End If
        Next

        ' A failed hire reply is kept aside and returned once contact activity has been
        ' saved.
        ServerReply = Await ContactActivityViewModelCollection.UpdateListAsync(ObjectStateActionEnum.AutoSave)
        ' A contact activity failure is returned ahead of any stored hire failure.
        If (Not ServerReply.Success) Then
            DisplayErrorMessage("Update Contact Activity", ServerReply.ErrorContext, True, Nothing)
            Return (ServerReply)
        End If

        ' For example, if one hire save fails and contact activity then saves, the caller gets the
        ' failed hire reply rather than the successful one.
        If HireReply IsNot Nothing Then
            Return (HireReply)
        End If

        Return (ServerReply)

    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim CommandReply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)

        ' The base class gets the first chance at every command; this class acts only when the
        ' base reports that the command was not processed.
        If (Not CommandReply.CommandProcessed) Then

            Select Case CType(Param, String)

                Case "SaveRecord"

                    Dim TuitionApplicant As TuitionApplicantViewModel = PupilActivityViewModelCollection.CurrentListViewModel

                    ' The list, and the current applicant's hire list if there is one, switch to
                    ' Summary mode before the save runs.
                    PupilActivityViewModelCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary

                    If TuitionApplicant IsNot Nothing AndAlso TuitionApplicant.HireViewModel IsNot Nothing Then
                        TuitionApplicant.HireViewModelCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
                    End If

                    Dim ServerReply As ServerReplyContext = Await SaveDataAsync()
                    If Not ServerReply.Success Then
                        DisplayErrorMessage("Update Changes", ServerReply.ErrorContext, False, Nothing)
                    Else
                        ' Modified is cleared only on success. Either way the command is reported
                        ' as processed, so a failed save is not passed on to the collection.
                        Modified = False
                    End If
                    Return (New CommandReplyContext(True))

                Case Else

                    ' Any command other than SaveRecord is handed to the pupil activity
                    ' collection, and its reply is returned.
                    CommandReply = Await PupilActivityViewModelCollection.ProcessCommandAsync(Param)

            End Select

        End If

        Return (CommandReply)

    End Function

#End Region

#Region " Filter Controls "

    Public ReadOnly Property FilterList As List(Of KeyValuePair(Of String, String))
        Get
            If (m_FilterList Is Nothing) Then
                ' Built once, on first access. Each key is localised display text and each value
                ' is the status code sent to the lookup. The constructor and
                ' InitialiseDataloadAsync pick entries by index 0 and 1, so reordering the list
                ' changes the starting filters.
                m_FilterList = New List(Of KeyValuePair(Of String, String)) From {
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("ValidationRequired", "Validation Required"), "V"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("Waiting", "Waiting"), "W"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("Considering", "Considering"), "L"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("TeacherAccepted", "Teacher Accepted"), "T"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("OfferDeclined", "Offer Declined"), "D"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("OfferPlaced", "Offer Placed"), "O"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("ModificationRequested", "Modification Requested"), "M"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("Cancelled", "Cancelled"), "C"),
                    New KeyValuePair(Of String, String)(XperiosLanguage.GetLanguageString("WaitingSchedule", "Waiting Schedule"), "Q")
                }
            End If
            Return (m_FilterList)
        End Get
    End Property

    Public ReadOnly Property FilterByStatus_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("FilterByStatus_Label", "Applicant Status")
        End Get
    End Property

    ''' <summary>
    ''' Filled lazily by FilterList. Code inside this class that reads the field directly, as
    ''' InitialiseDataloadAsync does, relies on the constructor having already built it.
    ''' </summary>
    Private m_FilterList As List(Of KeyValuePair(Of String, String))

    Private m_SelectedFilter As KeyValuePair(Of String, String)
    Public Property SelectedFilter As KeyValuePair(Of String, String)
        Get
            Return (m_SelectedFilter)
        End Get
        Set(ByVal Value As KeyValuePair(Of String, String))
            ' Only a different entry triggers a reload; selecting the current entry again does
            ' nothing.
            If ChangePropertyValue(m_SelectedFilter, Value, "") Then
                ' The reload is not awaited. The setter returns and raises the change before
                ' the list is replaced; loads run one after another on the calling thread.
                RunLoadInTurn(AddressOf SetFilterAsync)
                RaisePropertyChanged("SelectedFilter")
            End If
        End Set
    End Property


#End Region

End Class
