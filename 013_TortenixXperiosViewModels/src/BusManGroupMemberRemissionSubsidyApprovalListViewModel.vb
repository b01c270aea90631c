' A dialog view model that lists group member activity records read by status "V" for remission
' and subsidy approval, and saves edits made to them. InitialiseViewModel builds a pupil activity
' collection and a contact ledger collection. InitialiseDataloadAsync then loads the ledger,
' followed by the lookups and the list. Toolbar definition, toolbar tool visibility and unhandled
' commands go to the base class first and then to the pupil activity collection, so that
' collection must exist before any of them run. Saving writes the pupil activity list, then the
' contact activity list if that collection has been set.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.ServiceTypeModel

Public Class BusManGroupMemberRemissionSubsidyApprovalListViewModel : Inherits DialogViewModel : Implements IActivityServiceViewModel
    ''' <summary>
    ''' Each collection property below raises PropertyChanged only when ChangePropertyValue reports
    ''' that the stored reference actually changed, so assigning the same instance again notifies
    ''' nothing.
    ''' </summary>
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            If Me.ChangePropertyValue(m_ContactLedgerViewModelCollection, value, "") Then
                RaisePropertyChanged("ContactLedgerViewModelCollection")
            End If
        End Set
    End Property
    Private m_DiaryViewModelCollection As DiaryViewModelCollection
    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If Me.ChangePropertyValue(m_DiaryViewModelCollection, value, "") Then
                RaisePropertyChanged("DiaryViewModelCollection")
            End If
        End Set
    End Property
    ''' <summary>
    ''' SaveDataAsync saves this collection only when it is not Nothing, because InitialiseViewModel
    ''' never creates it.
    ''' </summary>
    Private m_ContactActivityViewModelCollection As ContactActivityViewModelCollection
    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If Me.ChangePropertyValue(m_ContactActivityViewModelCollection, value, "") Then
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
            If Me.ChangePropertyValue(m_ActivityPlanViewModelCollection, value, "") Then
                RaisePropertyChanged("ActivityPlanViewModelCollection")
            End If
        End Set
    End Property

    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If Me.ChangePropertyValue(m_PupilActivityViewModelCollection, value, "") Then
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

            If Me.ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value, "") Then
                RaisePropertyChanged("ResourceAssignmentViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The schedule, diary and payment-schedule flags are fixed at False for this dialog; only
    ''' IsOnFinanceView depends on state.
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
            ' Only CurrentListViewModel is null-checked here, so this must not be read before
            ' InitialiseViewModel has created PupilActivityViewModelCollection.
            Return PupilActivityViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso PupilActivityViewModelCollection.CurrentListViewModel.OnFinanceTab
        End Get
    End Property

    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Set to True after every list load attempt, including a failed one, so it marks that loading
    ''' finished rather than that it succeeded.
    ''' </summary>
    Private m_PupilActivityLoaded As Boolean
    Public Property PupilActivityLoaded As Boolean
        Get
            Return m_PupilActivityLoaded
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_PupilActivityLoaded, value, "") Then
                RaisePropertyChanged("PupilActivityLoaded")
            End If
        End Set
    End Property

    Public Overrides Sub InitialiseViewModel()

        Me.UseStandardMenuActions = False

        ' The collection must be created before MyBase.InitialiseViewModel runs, because the
        ' toolbar and command overrides use it without a null check.
        Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me, False)
        With Me.PupilActivityViewModelCollection
            ' The filter value is stored but switched off; the list is instead read by passing the
            ' same "V" status to GroupMembersLookupByStatusAsync.
            .FilterOn = False
            .Filter = "V"
            .ShowActivityTypeInGrid = False
            .ShowVenueInGrid = True
            .ShowPupilDetailsInGrid = True
            .ShowStatusInGrid = True
            .ShowPupil = True
            .ShowDebtor = True
            .ShowBooker = True
            .AlwaysLoadDebtor = True
            .OnPupilActivityListTab = True
        End With

        'We need to edit ledger entries for the debtor...
        Me.ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)

        ' Runs last, after both collections exist.
        MyBase.InitialiseViewModel()

    End Sub

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base call fills Me.ToolBarItems and its return value is ignored. The pupil activity
        ' toolbar for the BusManGroup category is then merged into that same list.
        MyBase.DefineMenuToolBar()
        XperiosViewModel.MergeToolbars(Me.ToolBarItems, Me.PupilActivityViewModelCollection.DefinePupilActivityMenuToolBar(ServiceTypeCategorySetEnum.BusManGroup, True))
        Return Me.ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' Nothing from the base means it does not decide this key. For example, a key the base
        ' does not handle returns Nothing, and the pupil activity collection's answer is used
        ' instead.
        Dim Result As Boolean? = MyBase.ShowToolBarTool(ToolBarItemKey)
        If Result Is Nothing Then
            Result = Me.PupilActivityViewModelCollection.ShowToolBarTool(ToolBarItemKey)
        End If
        Return Result
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' A failed ledger load does not stop the list from loading; its reply is returned once
        ' the list has loaded.
        Dim ledgerReply As ServerReplyContext = Await Me.ContactLedgerViewModelCollection.InitialiseDataloadAsync()
        ' Runs even when the ledger load failed. If both loads fail, the ledger's reply is
        ' returned, and the list error has already been shown inside
        ' LoadRemissionSubsidyListAsync.
        Dim listReply As ServerReplyContext = Await Me.LoadRemissionSubsidyListAsync()
        If Not ledgerReply.Success Then Return ledgerReply
        Return listReply
    End Function

    Public Async Function LoadRemissionSubsidyListAsync() As Task(Of ServerReplyContext)
        ' Each lookup is awaited in turn, and all of them finish before the group member list is
        ' read below.
        Await Me.PupilActivityViewModelCollection.LoadLookupsAsync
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

        ' Reads the group members with status "V" into the collection; its reply is the result of
        ' this method.
        Dim reply As ServerReplyContext = Await Me.PupilActivityViewModelCollection.GroupMembersLookupByStatusAsync("V")
        If Not reply.Success Then
            ' On failure the error is shown here, and the reply is also returned so callers can
            ' see it.
            DisplayErrorMessage("Read Request List", reply.ErrorContext, True, Nothing)
        Else
            ' Raising the change for the whole collection makes bindings re-read it after the new
            ' list has loaded, and the toolbar is refreshed to match.
            RaisePropertyChanged(NameOf(PupilActivityViewModelCollection))
            Me.ToolbarCoordinator.RefreshToolbarOnce()
        End If
        ' Set whatever the outcome, after the error or refresh step.
        Me.PupilActivityLoaded = True
        Return reply

    End Function

    ''' <summary>
    ''' Saves in order: pupil activities first, then contact activities.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)
        'Save the pupil service type changes
        Dim reply As ServerReplyContext = Await Me.PupilActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.Update)
        ' A failed pupil activity save skips the contact activity save and returns the failure. If
        ' the contact collection is Nothing, the pupil activity reply is returned unchanged.
        If reply.Success AndAlso Me.ContactActivityViewModelCollection IsNot Nothing Then
            'Save the new activities that have been added
            reply = Await Me.ContactActivityViewModelCollection.UpdateListAsync(DataEnums.ObjectStateActionEnum.Update)
        End If
        Return reply
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' The base class gets the first chance at every command; this class handles only what it
        ' leaves unprocessed.
        Dim reply As CommandReplyContext = Await MyBase.ProcessCommandAsync(Param)
        If Not reply.CommandProcessed Then
            Select Case CStr(Param)
                Case "SaveRecord"
                    'Save any changes to the group member detal
                    Me.PupilActivityViewModelCollection.PupilActivityViewMode = IPupilActivityViewModelCollection.PupilActivityViewModeEnum.Summary
                    Dim serversavereply As ServerReplyContext = Await Me.SaveDataAsync
                    If Not serversavereply.Success Then
                        DisplayErrorMessage("Update Changes", serversavereply.ErrorContext, True, Nothing)
                    Else
                        ' Modified is cleared only after a successful save, so a failed save
                        ' leaves the dialog marked as changed.
                        Me.Modified = False
                    End If
                    ' Reports the command as processed even when the save failed, since the error
                    ' has already been displayed.
                    Return New CommandReplyContext(True)
                Case Else
                    ' Any other command goes to the pupil activity collection, and its reply is
                    ' returned as is.
                    Return Await Me.PupilActivityViewModelCollection.ProcessCommandAsync(Param)
            End Select
        End If
        Return reply
    End Function

End Class
