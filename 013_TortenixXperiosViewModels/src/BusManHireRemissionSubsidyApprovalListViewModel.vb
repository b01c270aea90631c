' Shows a dialog list of bus hire records for remission and subsidy approval, and hands most of
' its work to a pupil activity collection that it creates and configures. InitialiseViewModel
' builds the child collections. InitialiseDataloadAsync then loads the contact ledger, followed by
' the lookups and the hire list. Toolbar visibility and commands go to the base class first and
' fall through to the pupil activity collection only when the base leaves them unhandled. Saving
' writes the collection's list back through its own update call. As an IActivityServiceViewModel
' it reports fixed False for the schedule, diary and payment schedule views.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class BusManHireRemissionSubsidyApprovalListViewModel : Inherits DialogViewModel
    Implements IActivityServiceViewModel

    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    ''' <summary>
    ''' The diary, contact activity and activity plan collections are not created in this class, so
    ''' they stay Nothing unless a caller assigns them through their properties.
    ''' </summary>
    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Private m_ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection

    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
    ''' <summary>
    ''' Backs PupilActivityLoaded, which LoadRemissionSubsidyListAsync sets once a load attempt
    ''' finishes, whether or not it succeeded.
    ''' </summary>
    Private m_PupilActivityLoaded As Boolean

    Public Overrides Sub InitialiseViewModel()
        ' Set before MyBase.InitialiseViewModel runs, so the value is already in place during base
        ' initialisation.
        MyBase.UseStandardMenuActions = False
        ' Me is passed for both owner arguments. The "V" filter text matches the status later
        ' passed to HireLookupByStatusAsync, although FilterOn is False here.
        Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, False) With {
            .FilterOn = False,
            .Filter = "V",
            .ShowActivityTypeInGrid = False,
            .ShowVenueInGrid = True,
            .ShowPupilDetailsInGrid = True,
            .ShowStatusInGrid = True,
            .ShowPupil = True,
            .ShowDebtor = True,
            .ShowBooker = True,
            .AlwaysLoadDebtor = True,
            .OnPupilActivityListTab = True
        }


        Me.ResourceAssignmentViewModelCollection = New ResourceAssignmentViewModelCollection(Me, Me, False)
        ' Must exist before InitialiseDataloadAsync, which loads this collection before anything
        ' else.
        Me.ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
        Me.ResourceAssignmentViewModelCollection = New ResourceAssignmentViewModelCollection(Me, Me, False)

        MyBase.InitialiseViewModel()
    End Sub
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call fills Me.ToolBarItems, and its return value is ignored. The pupil activity
        ' toolbar for the BusManHire category is then merged into that same list, which is
        ' returned.
        MyBase.DefineMenuToolBar()

        XperiosViewModel.MergeToolbars(Me.ToolBarItems, m_PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeModel.ServiceTypeCategorySetEnum.BusManHire, True))

        Return ToolBarItems
    End Function
    ''' <summary>
    ''' A Nothing from the base means it has no rule for this key, so the pupil activity collection
    ''' decides instead, and that result may itself be Nothing.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        Dim ShowItem As Boolean?
        ShowItem = MyBase.ShowToolBarTool(ToolBarItemKey)
        If ShowItem Is Nothing Then
            Return Me.m_PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)

        End If
        Return ShowItem
    End Function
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
    ''' Both loads always run in sequence, even when the ledger load fails. A ledger failure takes
    ''' priority in the reply. For example, if the ledger fails and the list succeeds, the ledger
    ''' reply is returned; if the ledger succeeds and the list fails, the list reply is returned.
    ''' </summary>
    Public Overloads Overrides Async Function InitialiseDataloadAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        Dim xloadresult As ServerReplyContext
        xloadresult = Await Me.ContactLedgerViewModelCollection.InitialiseDataloadAsync()
        Dim ledgerresult As ServerReplyContext = xloadresult
        xloadresult = Await Me.LoadRemissionSubsidyListAsync()
        If ledgerresult.Success = False Then
            Return ledgerresult
        End If
        Return xloadresult

    End Function

    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            ' AndAlso stops at a missing current list view model, so no current list gives False
            ' rather than an error.
            Return (Me.PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso Me.PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab)
        End Get
    End Property

    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property

    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            ' PropertyChanged is raised only when ChangePropertyValue returns True after updating
            ' the field by reference. The same pattern is used by every setter below.
            If Me.ChangePropertyValue(m_ContactLedgerViewModelCollection, value) Then
                Me.RaisePropertyChanged(NameOf(Me.ContactLedgerViewModelCollection))
            End If
        End Set
    End Property

    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If Me.ChangePropertyValue(m_DiaryViewModelCollection, value) Then
                Me.RaisePropertyChanged(NameOf(Me.DiaryViewModelCollection))
            End If
        End Set
    End Property

    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If Me.ChangePropertyValue(m_ContactActivityViewModelCollection, value) Then
                Me.RaisePropertyChanged(NameOf(Me.ContactActivityViewModelCollection))
            End If
        End Set
    End Property

    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If Me.ChangePropertyValue(Of ActivityPlanViewModelCollection)(Me.m_ActivityPlanViewModelCollection, value) Then
                Me.RaisePropertyChanged(NameOf(Me.ActivityPlanViewModelCollection))
            End If
        End Set
    End Property
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If Me.ChangePropertyValue(Of PupilActivityViewModelCollection)(Me.m_PupilActivityViewModelCollection, value) Then
                Me.RaisePropertyChanged(NameOf(Me.PupilActivityViewModelCollection))
            End If
        End Set
    End Property


    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If Me.ChangePropertyValue(Of ResourceAssignmentViewModelCollection)(Me.m_ResourceAssignmentViewModelCollection, value) Then
                Me.RaisePropertyChanged(NameOf(Me.ResourceAssignmentViewModelCollection))

            End If
        End Set
    End Property

    ''' <summary>
    ''' Each lookup is awaited before the next one starts, so the calls never overlap, and all of
    ''' them finish before the hire list is read. None of the lookup calls' results are checked
    ''' here.
    ''' </summary>
    Public Async Function LoadRemissionSubsidyListAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim loadresult As ServerReplyContext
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
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.Activity)
        Await Me.PupilActivityViewModelCollection.LoadListLookupsAsync(PupilActivityViewModelCollection.VMPupilActivityListLookupEnum.LedgerCode)

        ' Its reply alone decides the success or failure returned to InitialiseDataloadAsync.
        loadresult = Await Me.PupilActivityViewModelCollection.HireLookupByStatusAsync("V")

        If loadresult.Success = False Then
            ' Failure is reported to the user here, so callers get a reply whose error has already
            ' been displayed.
            DisplayErrorMessage("Read Request List", loadresult.ErrorContext, True, Nothing)
        Else
            ' Raises a change for the collection property, so bindings re-read the freshly loaded
            ' list, and then refreshes the toolbar for the new data.
            RaisePropertyChanged(NameOf(PupilActivityViewModelCollection))
            Me.ToolbarCoordinator.RefreshToolbarOnce()
        End If
        ' Set on both paths, so it marks that loading was attempted, not that it succeeded.
        Me.PupilActivityLoaded = True
        Return loadresult


    End Function
    Public Property PupilActivityLoaded As Boolean
        Get
            Return m_PupilActivityLoaded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(Me.m_PupilActivityLoaded, value) Then
                Me.RaisePropertyChanged(NameOf(Me.PupilActivityLoaded))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Delegates the whole save to the collection with the State_ClearSelection action. The reply
    ''' is returned unchanged with no message shown, leaving error handling to the caller.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)
        Dim loadResult As ServerReplyContext
        loadResult = Await Me.PupilActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.State_ClearSelection)
        Return loadResult

    End Function

    ''' <summary>
    ''' The base class gets the first chance at every command. Only commands it leaves unprocessed
    ''' are handled below, with Param converted to a string key.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As System.Threading.Tasks.Task(Of CommandReplyContext)
        Dim commandresult As CommandReplyContext
        commandresult = Await MyBase.ProcessCommandAsync(Param)
        If commandresult.CommandProcessed = False Then
            Select Case CStr(Param)
                Case "SaveRecord"

                    ' The collection is switched to Summary view mode before the save starts.
                    Me.PupilActivityViewModelCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary


                    Dim sreply As ServerReplyContext
                    sreply = Await Me.SaveDataAsync()
                    ' On failure the message is shown and Modified stays as it was, so the changes
                    ' still count as pending; only a successful save clears it.
                    If sreply.Success = False Then
                        BaseViewModel.DisplayErrorMessage("Save Changes", sreply.ErrorContext.Message, True)
                    Else
                        Me.Modified = False
                    End If

                    ' SaveRecord is reported as processed even when the save failed, so the
                    ' command is not passed on further.
                    commandresult = New CommandReplyContext(True)

                Case Else
                    ' Every other command goes to the pupil activity collection, and its reply is
                    ' returned as this method's result.
                    commandresult = Await Me.PupilActivityViewModelCollection.ProcessCommandAsync(Param)

            End Select
        End If
        Return commandresult

    End Function

End Class
