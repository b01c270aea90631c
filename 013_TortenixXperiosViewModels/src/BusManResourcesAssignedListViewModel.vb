' Drives a dialog that lists activities awaiting resource provision and lets the user save, export
' and run activity commands against that list. InitialiseViewModel builds the pupil activity,
' contact activity, contact ledger and resource assignment collections, and it must run before the
' data load, toolbar or command members, which all dereference PupilActivityViewModelCollection.
' InitialiseDataloadAsync then calls LoadActiveListAsync, which fills the pupil activity lookups
' before reading the hire list. The menu item's ItemParam value "Organisations" switches both the
' grid columns and the service category of the hire list. Toolbar visibility and command handling
' are tried here first and then passed to the pupil activity collection.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Public Class BusManResourcesAssignedListViewModel
    Inherits DialogViewModel
    Implements IActivityServiceViewModel

    ''' <summary>
    ''' Nothing is set up here; the collections are created in InitialiseViewModel.
    ''' </summary>
    Public Sub New()
        
    End Sub


#Region "Object Definition"

    ''' <summary>
    ''' Each collection property below uses the same pattern: ChangePropertyValue updates the
    ''' backing field, and PropertyChanged is raised only when that call reports a change, so
    ''' assigning the same value again does not notify bindings.
    ''' </summary>
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            If ChangePropertyValue(m_ContactLedgerViewModelCollection, value, "") Then
                RaisePropertyChanged(NameOf(ContactLedgerViewModelCollection))
            End If
        End Set
    End Property

    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If ChangePropertyValue(m_DiaryViewModelCollection, value, "") Then
                RaisePropertyChanged(NameOf(DiaryViewModelCollection))
            End If
        End Set
    End Property

    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If ChangePropertyValue(m_ContactActivityViewModelCollection, value, "") Then
                RaisePropertyChanged(NameOf(ContactActivityViewModelCollection))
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
                RaisePropertyChanged(NameOf(ActivityPlanViewModelCollection))
            End If
        End Set
    End Property

    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_PupilActivityViewModelCollection, value, "") Then
                RaisePropertyChanged(NameOf(PupilActivityViewModelCollection))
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
                RaisePropertyChanged(NameOf(ResourceAssignmentViewModelCollection))
            End If
        End Set
    End Property

    ''' <summary>
    ''' These fixed False answers tell IActivityServiceViewModel consumers that this dialog is not
    ''' hosted as a child of a schedule or diary view.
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

    ''' <summary>
    ''' PupilActivityViewModelCollection must already be set, so this can only be read after
    ''' InitialiseViewModel. The result is False when there is no current list item.
    ''' </summary>
    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            Return PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab
        End Get
    End Property

    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property

#End Region

#Region "Scalar Properites"

    ''' <summary>
    ''' This is set to True at the end of LoadActiveListAsync whether or not the hire list read
    ''' succeeded, so it marks that loading finished, not that it worked.
    ''' </summary>
    Private m_PupilActivityLoaded As Boolean
    Public Property PupilActivityLoaded As Boolean
        Get
            Return m_PupilActivityLoaded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_PupilActivityLoaded, value, "") Then
                RaisePropertyChanged(NameOf(PupilActivityLoaded))
            End If
        End Set
    End Property

#End Region

#Region "Initialise Objects"

    Public Overrides Sub InitialiseViewModel()
        ' The standard menu actions are turned off because the toolbar is built from the pupil
        ' activity collection in DefineMenuToolBar.
        UseStandardMenuActions = False

        ' Setup pupil List and set to load on display
        PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, False) With _
        {
            .FilterOn = False,
            .ShowActivityTypeInGrid = False,
            .ShowDebtor = True,
            .ShowPupil = True,
            .ShowFinance = False,
            .ShowPupilDetailsInGrid = True,
            .ShowStatusInGrid = True,
            .OnPupilActivityListTab = True
        }

        ' In the "Organisations" variant the pupil columns are hidden and the debtor contact name
        ' is shown instead. LoadActiveListAsync checks the same value to choose the Organisations
        ' service category.
        If MenuItem.ItemParam = "Organisations" Then
            PupilActivityViewModelCollection.ShowPupilDetailsInGrid = False
            PupilActivityViewModelCollection.ShowPupil = False
            PupilActivityViewModelCollection.ShowDebtorContactNameInGrid = True
        End If


        ' The contact activity collection is needed by SaveDataAsync, which saves it after the
        ' pupil activities.
        ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)

        ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
        ResourceAssignmentViewModelCollection = New ResourceAssignmentViewModelCollection(Me, Me, False)

        ' The base initialisation runs last, after every collection it may reach through this view
        ' model already exists.
        MyBase.InitialiseViewModel()
    End Sub
#End Region

#Region "Control Authority"

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call fills ToolBarItems, and the pupil activity tools for the
        ' ActivitiesToAssign category set are then merged into that same list.
        MyBase.DefineMenuToolBar()

        MergeToolbars(ToolBarItems, PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.ActivitiesToAssign, True))

        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' The base result decides first. Nothing means undecided, and only then does this class
        ' decide.
        Dim ShowTool As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)

        If ShowTool Is Nothing Then
            Select Case ToolBarItemKey
                ' These four tools are always hidden in this dialog. For example, "ResourceAssign"
                ' returns False even if the pupil activity collection would show it. Any other
                ' undecided key is passed to the collection.
                Case "EditDetail", "ResourceAssign", "ResourceReturn", "WithdrawalHire"
                    ShowTool = False

                Case Else
                    ShowTool = PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)
            End Select
        End If

        Return ShowTool
    End Function

#End Region

#Region "Populate Objects"

    ''' <summary>
    ''' Populates Lookups on view display
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' The lookups and hire list are loaded before the base data load, so they are in place by
        ' the time it runs.
        Await LoadActiveListAsync()

        Return Await MyBase.InitialiseDataloadAsync()
    End Function

#End Region

#Region "Save Object"

    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        ' Pupil activities are saved first. If that fails, its reply is returned and the contact
        ' activities are not attempted.
        Dim PupilServerReply As ServerReplyContext = Await PupilActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)

        If PupilServerReply.Success Then
            ' When the pupil save succeeds, the caller receives the contact activity reply. The
            ' grid is refreshed and its current record re-raised only when both saves succeed.
            Dim ServerReply = Await ContactActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.All)
            If ServerReply.Success Then
                PupilActivityViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.RaiseCurrentChanged)
            End If
            Return ServerReply
        End If

        Return PupilServerReply

    End Function
#End Region

#Region "Populate Data Collections"

    Public Async Function LoadActiveListAsync() As Task
        ' Each lookup is awaited in turn, so they load one after another, never in parallel. If
        ' any call throws, the hire list and PupilActivityLoaded are never reached.
        Await PupilActivityViewModelCollection.LoadLookupsAsync()
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYear)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.AcademicYearTerm)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ActivityRate)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.DiscountCode)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Pupil)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ServiceType)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Remission)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Subsidy)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.ResourceGroup)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Activity)
        Await PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.LedgerCode)

        ' By default the hire list is read for the ResourceBus category. The "Organisations" menu
        ' item reads the Organisations category instead.
        Dim ServiceCategory As ServiceTypeModel.ServiceTypeCategoryEnum = ServiceTypeModel.ServiceTypeCategoryEnum.ResourceBus
        If MenuItem.ItemParam = "Organisations" Then
            ServiceCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Organisations
        End If
        Dim ServerReply = Await PupilActivityViewModelCollection.HireLookupAwaitingProvidedAsync(ServiceCategory)
        ' On failure the error is shown and the list notification, date default and toolbar
        ' refresh are all skipped.
        If Not ServerReply.Success Then
            DisplayErrorMessage("Read Hire List", ServerReply.ErrorContext, True, Nothing)
        Else
            ' The change is raised by its string name so that bindings re-read the
            ' awaiting-provision list just filled by HireLookupAwaitingProvidedAsync. The provided
            ' date then defaults to the current date and time.
            PupilActivityViewModelCollection.RaisePropertyChanged("vmAwaitingProvideList")
            PupilActivityViewModelCollection.ProvidedSelectedDate = Date.Now
            ' The toolbar is refreshed because tool visibility may depend on the list that has
            ' just loaded.
            Me.ToolbarCoordinator.RefreshToolbarOnce()
        End If

        PupilActivityLoaded = True
    End Function

#End Region

#Region "Control Commands"

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' Commands pass through a chain: the base handler first, then the two local commands, then
        ' the pupil activity collection, and finally the communication commands. Param is cast to
        ' String, so each command reaching the Select is expected to be a string key.
        Dim Result As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
        If Not Result.CommandProcessed Then
            Select Case CType(Param, String)
                Case "SaveRecord"
                    Dim ServerReply As ServerReplyContext = Await SaveDataAsync()
                    If Not ServerReply.Success Then
                        DisplayErrorMessage("Update Changes", ServerReply.ErrorContext, False, Nothing)
                    Else
                        ' Modified is cleared only after a successful save, so a failed save
                        ' leaves the dialog flagged as having unsaved changes.
                        Modified = False
                    End If
                    ' The command counts as handled even when the save failed, because the error
                    ' has already been shown to the user.
                    Return New CommandReplyContext(True)
                Case "ExportToExcel"
                    ' The export takes the pupil activity collection's grid, the only list this
                    ' dialog displays.
                    ExportGridToExcel(PupilActivityViewModelCollection)
                    Return New CommandReplyContext(True)
                Case Else
                    Dim SuperReply As CommandReplyContext = Await PupilActivityViewModelCollection.ProcessCommandAsync(Param)
                    If SuperReply.CommandProcessed Then
                        Return SuperReply
                    Else
                        ' This is reached only when neither the base handler nor the pupil
                        ' activity collection handled the command.
                        Return Await ProcessCommunicationCommandAsync(CType(Param, String))
                    End If
            End Select
        End If
        Return Result
    End Function

#End Region

End Class
