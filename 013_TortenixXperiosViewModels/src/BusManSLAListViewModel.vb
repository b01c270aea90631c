''' <summary>
''' Hosts a list of SLAs in a dialog, together with the diary, contact activity, activity plan,
''' pupil activity, resource assignment and ledger collections that the IActivityServiceViewModel
''' interface exposes to shared activity views. InitialiseViewModel must run first, because it
''' creates every child collection that the other members dereference. InitialiseDataloadAsync then
''' loads the child data and lookups, loads the SLA list last, and afterwards selects the current
''' academic year. Commands and toolbar visibility go to the base class first, then to
''' SLAViewModelCollection, and last to the communication handlers. Saving writes the SLA list first
''' and writes contact activity only if that succeeds.
''' </summary>
Public Class BusManSLAListViewModel
    Inherits DialogViewModel
    Implements IActivityServiceViewModel 'Need an interface for this class to use IsServiceActivity as an interface method

    Private ReadOnly AcademicYearLoadedList As New List(Of Guid)
#Region "SLAChartData"
    '   Private fields holding ViewModels related to SLAEditView, called by same name from InitialiseViewModel
    '
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection 'ViewModels related to the FinanceView tab
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            ' The PropertyChanged event for this property is raised here only when
            ' ChangePropertyValue returns True, so assigning the collection already held raises
            ' nothing from this setter; the other collection setters below follow the same
            ' pattern.
            If ChangePropertyValue(m_ContactLedgerViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactLedgerViewModelCollection")
            End If
        End Set
    End Property

    Private m_DiaryViewModelCollection As DiaryViewModelCollection 'Diary
    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If ChangePropertyValue(m_DiaryViewModelCollection, value, "") Then
                RaisePropertyChanged("DiaryViewModelCollection")
            End If
        End Set
    End Property
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection  'Previously called Activity Log or Journal
    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If ChangePropertyValue(m_ContactActivityViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactActivityViewModelCollection")
            End If
        End Set
    End Property
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If ChangePropertyValue(m_ActivityPlanViewModelCollection, value, "") Then
                RaisePropertyChanged("ActivityPlanViewModelCollection")
            End If
        End Set
    End Property
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection 'For SAHP Tab
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_PupilActivityViewModelCollection, value, "") Then
                RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property


    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value, "") Then
                RaisePropertyChanged("ResourceAssignmentViewModelCollection")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Always False: this list is never reported to the shared activity views as a child of a
    ''' schedule view.
    ''' </summary>
    Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Always False, just as IsChildOnScheduleView is, so activity views never treat this host as a
    ''' diary child.
    ''' </summary>
    Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' True only when a pupil activity is selected and that row reports itself on its finance tab.
    ''' PupilActivityViewModelCollection is dereferenced without a check, so this needs
    ''' InitialiseViewModel to have run.
    ''' </summary>
    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            Return PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab
        End Get
    End Property

    'Schedule View
    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            ' Always False, so the shared activity views never treat this host as a payment
            ' schedule view.
            Return False
        End Get
    End Property

#End Region

#Region "AcademicYearSelector"
    ''' <summary>
    ''' Forwards the SLA collection's list without copying it. It throws before InitialiseViewModel
    ''' assigns SLAViewModelCollection, and bindings re-read it only when InitialiseDataloadAsync
    ''' raises its change notification.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            Return SLAViewModelCollection.AvailableAcademicYearLK
        End Get
    End Property

    ''' <summary>
    ''' Has no setter; InitialiseDataloadAsync writes this field directly and then raises
    ''' LKAcademicYearViewModel itself.
    ''' </summary>
    Private m_LKAcademicYearViewModel As LKAcademicYearViewModel 'Selects the academic year
    Public ReadOnly Property LKAcademicYearViewModel As LKAcademicYearViewModel
        Get
            Return m_LKAcademicYearViewModel
        End Get
    End Property


    Public ReadOnly Property AcademicYear_Label As String
        Get
            ' Localised label text; the second argument is the fallback used by GetLanguageString.
            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property

    Public ReadOnly Property SelectAcademicYear_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectAcademicYear_ToolTip", "Select Academic Year")
        End Get
    End Property
#End Region

#Region "Contains"
    ''' <summary>
    ''' The main list. Toolbar building, toolbar visibility, unhandled commands, the message
    ''' recipient and the first save step all go through this collection.
    ''' </summary>
    Public Property SLAViewModelCollection As SLAViewModelCollection
#End Region

    ''' <summary>
    ''' Standard menu actions are switched off and every child collection is created before
    ''' MyBase.InitialiseViewModel, so base initialisation already finds them assigned. Each
    ''' collection receives this view model for both constructor arguments and False for the third.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        UseStandardMenuActions = False
        DiaryViewModelCollection = New DiaryViewModelCollection(Me, Me, False)
        ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
        ActivityPlanViewModelCollection = New ActivityPlanViewModelCollection(Me, Me, False)
        ' The SLA grid shows the contact column and hides the year column.
        SLAViewModelCollection = New SLAViewModelCollection(Me, Me, False) With {
            .ShowContactInGrid = True,
            .ShowYearInGrid = False}
        ResourceAssignmentViewModelCollection = New ResourceAssignmentViewModelCollection(Me, Me, False)
        PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, False)
        ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False) 'Financial Balances
        MyBase.InitialiseViewModel()
    End Sub

#Region "Menu Toolbar"
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call runs first. The SLA collection's toolbar items are then merged into
        ' ToolBarItems and communication tools are added, and ToolBarItems is returned as the
        ' final result.
        DefineMenuToolBar = MyBase.DefineMenuToolBar()
        XperiosViewModel.MergeToolbars(ToolBarItems, SLAViewModelCollection.DefineMenuToolBar) 'Contains SLAViewModelCollection with ToolBarItems
        DefineCommunicationTools()
        Return ToolBarItems
    End Function


    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base class decides first. Only when it returns Nothing is the SLA collection asked;
        ' otherwise the base value is returned through the function name.
        ShowToolBarTool = MyBase.ShowToolBarTool(ToolBarItemKey)
        If ShowToolBarTool Is Nothing Then
            Return SLAViewModelCollection.ShowToolBarTool(ToolBarItemKey) 'displays same tool bar items as the SAHP list itself
        End If
    End Function

    Public Overrides Function ShowCommunicationTools(ToolBarItemKey As String) As Boolean?
        ' Communication tools depend on a selected SLA row. For example, "SendMail" with a row
        ' selected gives True, "SendMail" with no selection gives False, and any other key always
        ' gives False.
        If SLAViewModelCollection IsNot Nothing AndAlso SLAViewModelCollection.CurrentListViewModel IsNot Nothing Then
            Select Case ToolBarItemKey
                Case "SendMail", "AddJournalEntry"
                    Return True
                Case Else
                    Return False
            End Select

        Else
            Return False
        End If
    End Function

#End Region

#Region "Dataload"

    ''' <summary>
    ''' The loads run one after another in this order. Child collections and pupil activity lookups
    ''' come first, so the Add/Edit views have their lists before the SLA list itself is loaded.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        Await DiaryViewModelCollection.InitialiseDataloadAsync()
        Await ContactActivityViewModelCollection.InitialiseDataloadAsync()
        Await ActivityPlanViewModelCollection.InitialiseDataloadAsync()

        Await SLAViewModelCollection.LoadLookupsAsync 'Ack Level, SLAStatus and Pupil Type
        Await PupilActivityViewModelCollection.LoadLookupsAsync 'lk collections
        'Lists for lookups within Pupil Activity Add/Edit view
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYear)
        ' Each LoadListLookupsAsync call fills one named list for the pupil activity Add/Edit
        ' view, selected by the enum value passed in.
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYearTerm)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ActivityRate)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.DiscountCode)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.InterestSource)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Pupil)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ServiceType)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Teacher)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Remission)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Bursary)

        'Load Resource Assignment Group and Types
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ResourceGroup)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ResourceType)

        ' The SLA dataload must come before the year selection below, because
        ' AvailableAcademicYearLK is only worth reading once this load has run.
        Await SLAViewModelCollection.InitialiseDataloadAsync()
        'Need to set LKAcademicYear after dataload as its lock not loaded when view initialised and the datalaod of the list is dependent on the year being not be nothing
        RaisePropertyChanged("AvailableAcademicYearLK") 'The nothing year most not be loaded but needs to be selectable
        ' Picks the entry whose AcademicYearNo equals XperiosViewModel.CurrentAcademicYearNo. If
        ' no entry matches, FirstOrDefault leaves the selection as Nothing.
        Me.m_LKAcademicYearViewModel = AvailableAcademicYearLK.Where(Function(x) x.AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo).FirstOrDefault
        RaisePropertyChanged("LKAcademicYearViewModel")
        Return New ServerReplyContext()
    End Function
#End Region

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' The base class gets the command first; its reply is returned unchanged when it has
        ' already processed the command.
        Dim Reply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param) 'Basic Processing, collection classes will override process command
        If Not Reply.CommandProcessed Then
            Select Case CStr(Param)
                Case "SaveRecord"
                    ' After a save, Modified is cleared only on success. The command still counts
                    ' as processed on failure, because SaveDataAsync has already shown the error.
                    Dim SaveReply As ServerReplyContext = Await SaveDataAsync()
                    If SaveReply.Success Then
                        Modified = False
                    End If
                    Return New CommandReplyContext(True)
                Case Else
                    ' Any command other than SaveRecord goes to the SLA collection first and then
                    ' to ProcessCommunicationCommandAsync; for example "SendMail" reaches the
                    ' communication handler only if the SLA collection leaves it unprocessed.
                    Reply = Await SLAViewModelCollection.ProcessCommandAsync(Param)
                    If Not Reply.CommandProcessed Then Reply = Await ProcessCommunicationCommandAsync(CStr(Param))
            End Select
        End If
        Return Reply
    End Function


#Region "Communications"
    ''' <summary>
    ''' This override adds the parent contact from the pupil and the contacts of the ParentContact of the pupil
    ''' </summary>
    ''' <param name="CommunicationMode"></param>
    ''' <returns></returns>
    Public Async Function SendMessageAsync(CommunicationMode As CommunicationsViewModel.CommunicationModeEnum) As Task
        ' Needs a selected SLA: CurrentListViewModel is dereferenced here and below without a
        ' check. The secure message is addressed to the selected SLA's contact name.
        Dim vm As New CommunicationsViewModel(Me, Me, CommunicationMode) With {
            .SecureMessageTo = SLAViewModelCollection.CurrentListViewModel.ContactID_ContactName
        }
        'Define the contact list for this communication
        With vm
            .DefineStandardContactList()
        End With

        ' A separate association collection, set to parent associations, collects the contact's
        ' parent contacts as further recipients.
        Dim ContactAssociationViewModelCollection As New ContactAssociationViewModelCollection(Me, Me, False)
        With ContactAssociationViewModelCollection
            .ComplexViewModel = False
            .ContactAssociationType = ContactAssociationViewModelCollection.ContactAssociationTypeEnum.Parent
        End With

        'Add defaults from the sla contact - not getting the parent association only this contact  
        If SLAViewModelCollection.CurrentListViewModel.ContactID_Email <> "" Then
            ' The SLA contact is added as a preselected, non-individual recipient only when it has
            ' an email address.
            Dim cvm As New CommunicationInfoViewModel With {
                .ContactID = SLAViewModelCollection.CurrentListViewModel.ContactID,
                .Email = SLAViewModelCollection.CurrentListViewModel.ContactID_Email,
                .Individual = False,
                .IsSelected = True,
                .ContactName = SLAViewModelCollection.CurrentListViewModel.ContactID_ContactName,
                .ParentCommunicationsViewModel = vm
                }
            vm.Recipients.Add(cvm)
        End If

        'Add the parent associations
        Dim Reply As ServerReplyContext = Await ContactAssociationViewModelCollection.GetChildContactLookupItemsAsync(SLAViewModelCollection.CurrentListViewModel.ContactID)
        ' Association communication info is added only when the child contact lookup succeeds; on
        ' failure an error is shown but the message dialog still opens with the recipients
        ' gathered so far.
        If Reply.Success Then
            Await ContactAssociationViewModelCollection.GetAssociationCommunicationInfoAsync(vm, CommunicationMode)
        Else
            DisplayErrorMessage("Get Associations", Reply.ErrorContext, True, Nothing)
        End If

        ' The view loader is resolved from the Bootstrapper to process the finished
        ' CommunicationsViewModel.
        CType(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).ProcessCommunication(vm)

    End Function
#End Region


    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Saves run in order: the SLA list first, then contact activity only if the SLA update
        ' succeeded. The reply returned belongs to the last step attempted; for example, an SLA
        ' failure returns the SLA reply and leaves contact activity unsaved.
        Dim Reply As ServerReplyContext = Await SLAViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)
        If Not Reply.Success Then
            DisplayErrorMessage("Update Changes - SLA", Reply.ErrorContext, False, Nothing)
        Else
            Reply = Await ContactActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)
            If Not Reply.Success Then
                DisplayErrorMessage("Update Changes = Contact Activity", Reply.ErrorContext, False, Nothing)
            End If
        End If
        Return Reply
    End Function

End Class
