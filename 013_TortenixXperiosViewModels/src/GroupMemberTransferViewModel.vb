' Moves a pupil's group membership to another group by building a new, separately saved membership
' record from a clone of the existing one. InitialiseViewModel runs from the constructor and sets
' the transfer date. InitialiseDataloadAsync then loads the other non-archived groups into a
' lookup, waits for the source membership, and clones its models into
' TransferGroupMemberViewModel. After that, each accepted change to TransferDate is copied into
' the new record's start date and recalculates its fees. The FindGroup, ChangeActivity and
' ExitGroup commands toggle ShowGroupSelect, which decides which toolbar buttons appear.
' GroupMemberViewModel must be assigned before the data load, because the load reads it without a
' null check.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberTransferViewModel
    Inherits DialogViewModel

    Public Property ExistingDLInvoiceLineViewModel As DLInvoiceLineViewModel

#Region "Fields"

    Public Property DLAdjustmentViewModel As DLAdjustmentViewModel


    ''' <summary>
    ''' Starts as TransferFromDate; it is raised as a property change only when ChangePropertyValue
    ''' reports that the stored value actually changed.
    ''' </summary>
    Private m_TransferFromOption As TransferFromOptionEnum = TransferFromOptionEnum.TransferFromDate
    Public Property TransferFromOption As TransferFromOptionEnum
        Get
            Return m_TransferFromOption
        End Get
        Set(value As TransferFromOptionEnum)
            If ChangePropertyValue(m_TransferFromOption, value) Then
                RaisePropertyChanged(NameOf(TransferFromOption))
            End If
        End Set
    End Property


    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            'changes?
            If ChangePropertyValue(m_PupilActivityViewModelCollection, value) Then
                RaisePropertyChanged(NameOf(PupilActivityViewModelCollection))
            End If
        End Set
    End Property


    ''' <summary>
    ''' This is the source membership being transferred away from. Its academic year bounds
    ''' TransferDate, and its item model is the template cloned for the new record.
    ''' </summary>
    Private WithEvents m_GroupMemberViewModel As GroupMemberViewModel
    Public Property GroupMemberViewModel As GroupMemberViewModel
        Get
            Return m_GroupMemberViewModel
        End Get
        Set(value As GroupMemberViewModel)
            'changes?
            If ChangePropertyValue(m_GroupMemberViewModel, value) Then
                RaisePropertyChanged(NameOf(GroupMemberViewModel))
            End If
        End Set
    End Property

    ''' <summary>
    ''' the new groupmembership record
    ''' </summary>
    Public Property TransferGroupMemberViewModel As GroupMemberViewModel

    Private m_LKGroupViewModelCollection As LKGroupViewModelCollection
    Public Property LKGroupViewModelCollection As LKGroupViewModelCollection
        Get
            Return m_LKGroupViewModelCollection
        End Get
        Set(value As LKGroupViewModelCollection)
            'changes?
            If ChangePropertyValue(m_LKGroupViewModelCollection, value) Then
                RaisePropertyChanged(NameOf(LKGroupViewModelCollection))
            End If
        End Set
    End Property

    Private m_ToLKGroupViewModel As LKGroupViewModel
    Public Property ToLKGroupViewModel As LKGroupViewModel
        Get
            Return m_ToLKGroupViewModel
        End Get
        Set(value As LKGroupViewModel)
            'changes?
            If ChangePropertyValue(m_ToLKGroupViewModel, value) Then
                RaisePropertyChanged(NameOf(ToLKGroupViewModel))
            End If
            ' Runs on every assignment, even when the value is unchanged, so the toolbar
            ' visibility checks are re-evaluated each time a target group is set.
            Me.ToolbarCoordinator.RefreshToolbarOnce()
        End Set
    End Property

    Private m_LKAcademicYearTermViewModel As LKAcademicYearTermViewModel
    Public Property LKAcademicYearTermViewModel As LKAcademicYearTermViewModel
        Get
            Return m_LKAcademicYearTermViewModel
        End Get
        Set(value As LKAcademicYearTermViewModel)
            'changes?
            If ChangePropertyValue(m_LKAcademicYearTermViewModel, value) Then
                RaisePropertyChanged(NameOf(LKAcademicYearTermViewModel))
                ' AcademicYearTermDsc is read from the term, so bound views must be told it
                ' changed too.
                RaisePropertyChanged(NameOf(AcademicYearTermDsc))
            End If
        End Set
    End Property

    Private m_TransferDate As Date

    Public Property TransferDate As Date
        Get
            Return m_TransferDate
        End Get
        Set(value As Date)

            'make sure the transfer date is within the academic year
            If Me.GroupMemberViewModel IsNot Nothing Then
                ' Both bounds are inclusive: a date equal to YearStart or YearEnd passes. A
                ' rejected date shows an error and leaves m_TransferDate untouched, because Exit
                ' Property skips the assignment below.
                If value < Me.GroupMemberViewModel.AcademicYear_AcademicYearLK.YearStart Then
                    DisplayErrorMessage("Transfer Date", "The transfer date cannot be before the start of the Academic Year", True)
                    Exit Property
                End If

                If value > Me.GroupMemberViewModel.AcademicYear_AcademicYearLK.YearEnd Then
                    DisplayErrorMessage("Transfer Date", "The transfer date cannot be after the end of the Academic Year", True)
                    Exit Property
                End If
            End If

            If ChangePropertyValue(m_TransferDate, value) Then
                RaisePropertyChanged(NameOf(TransferDate))

                ' The new record exists only after InitialiseDataloadAsync. Earlier assignments,
                ' such as the one made from the constructor, just store the date.
                If Me.TransferGroupMemberViewModel IsNot Nothing Then
                    Me.TransferGroupMemberViewModel.StartDate = value
                    ' GetInvoiceDetails is an Async Sub, so the setter returns before the fee
                    ' calculation finishes.
                    GetInvoiceDetails()
                End If

            End If

        End Set
    End Property

    Public ReadOnly Property TransferDate_Label As String
        Get
            Return "Transfer Date"
        End Get
    End Property

    Public ReadOnly Property TransferDate_ToolTip As String
        Get
            Return "Date of the Transfer"
        End Get
    End Property

    ''' <summary>
    ''' Reads through GroupMemberViewModel with no null check, so the source membership must be set
    ''' before a view binds to this.
    ''' </summary>
    Public ReadOnly Property DisplayDateEnd As Date
        Get
            Return GroupMemberViewModel.AcademicYear_AcademicYearLK.YearEnd
        End Get
    End Property

    Public ReadOnly Property AcademicYearTermDsc As String
        Get
            ' A term description is shown only when the group's invoice frequency is "T"; every
            ' other frequency gives an empty string.
            If Not Me.GroupMemberViewModel.GroupViewModel.ServiceType_InvoiceFrequency = "T" Then
                Return ""
            End If
            If LKAcademicYearTermViewModel Is Nothing Then Return ""
            Return Me.LKAcademicYearTermViewModel.AcademicYearTermDsc
        End Get
    End Property

    Private m_TermNo As Integer
    Public Property TermNo As Integer
        Get
            Return m_TermNo
        End Get
        Set(value As Integer)
            'changes?
            If ChangePropertyValue(m_TermNo, value) Then
                RaisePropertyChanged(NameOf(TermNo))
            End If
        End Set
    End Property

#End Region


    Private m_ShowGroupSelect As Boolean
    Public Property ShowGroupSelect As Boolean
        Get
            Return m_ShowGroupSelect
        End Get
        Set(value As Boolean)
            'changes?
            If ChangePropertyValue(m_ShowGroupSelect, value) Then
                RaisePropertyChanged(NameOf(ShowGroupSelect))
            End If
        End Set
    End Property

#Region "Interfaces"

#Region "IViewModel"

    Public Overrides Sub InitialiseViewModel()
        ' Called from the constructor before GroupMemberViewModel is set, so the range check and
        ' recalculation are skipped. The stored value keeps the current time of day.
        Me.TransferDate = Date.Now
        MyBase.InitialiseViewModel()

    End Sub

#End Region


#Region "IMenuToolbarItems"

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        MyBase.DefineMenuToolBar()

        ' Each visibility delegate calls ShowToolBarTool whenever the toolbar refreshes, so the
        ' buttons follow ShowGroupSelect.
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitGroup", .ToolBarToolTip = "Exit Group", .ButtonPath = "ExitWindow", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExitGroup")})
        Me.ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ChangeActivity", .ToolBarToolTip = "Change Group/Activity", .ButtonPath = "Swap", .ToolBarItemVisibleAction = Function() ShowToolBarTool("ChangeActivity")})


        Return Me.ToolBarItems
    End Function


    ''' <summary>
    ''' ShowToolBarTool - action to determine if a tool should appear in the toolbar (called from GetToolBar) (can be overridden to show icons on toolbar)
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?
        ' ShowGroupSelect switches between two button sets. While a group is being picked,
        ' ExitGroup and ChangeActivity show; otherwise SaveRecord and ExitWindow show.
        ' SaveAndCloseRecord never shows.
        Select Case ToolBarItemKey
            Case "SaveAndCloseRecord"
                Return False
            Case "SaveRecord", "ExitWindow"
                Return ShowGroupSelect = False
            Case "ExitGroup"
                Return ShowGroupSelect = True
            Case "ChangeActivity"
                ' ChangeActivity is offered only when a group is highlighted in the lookup, which
                ' the ChangeActivity command relies on when it reads CurrentLKModel.
                Return ShowGroupSelect = True AndAlso LKGroupViewModelCollection IsNot Nothing AndAlso LKGroupViewModelCollection.CurrentLKModel IsNot Nothing
            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)
        End Select
    End Function

#End Region


#End Region


#Region "Events"

#End Region

#Region "Event Handlers"

#End Region

#Region "Constructors"

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        MyBase.New()

        'save root viewmodel
        SetRootViewModel(RootViewModel)

        'save parent
        Me.ParentViewModel = ParentViewModel

        ' Runs after the root and parent are stored, so initialisation can use them.
        InitialiseViewModel()
    End Sub

#End Region


    ''' <summary>
    ''' can save the selected item
    ''' </summary>
    ''' <returns>boolean</returns>
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)

        'new record validated OK?
        Return Await MyBase.OKToSaveAsync()

    End Function

#Region "Dataload"

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)


        'load up the LKGroups, filtered on
#Region "LKGROUP"

        'create lkgroup collection
        LKGroupViewModelCollection = New LKGroupViewModelCollection With {.ShowAdditionalFilterArea = False, .FilterByType = False, .SelectedAction = AddressOf LKGroupViewModelSelectedAction}

        Dim lvReply As ServerReplyContext
        ' The filter leaves out the source membership's own group and archived groups, so a pupil
        ' cannot be transferred into the group they are leaving.
        lvReply = Await LKGroupViewModelCollection.LoadLookupItemsAsync($"GroupID<>'{Me.GroupMemberViewModel.GroupID.ToString}' and tblGroup.Archive=0")

        ' A failed lookup load is shown, but the load carries on to build the new record anyway.
        If Not lvReply.Success Then
            DisplayErrorMessage("Get Transfer Events", lvReply.ErrorContext)
        Else

            ' Raised only on success, so the filtered list binding picks up the loaded groups.
            Me.LKGroupViewModelCollection.RaisePropertyChanged("vmFilteredLK")

        End If

#End Region

        'get the server values...
        Await GroupMemberViewModel.EnsureItemLoadedAsync

        'Create new GroupMembership record for new group
        Dim biModel As GroupMemberModel = Me.GroupMemberViewModel.ItemModel.Clone
        ' A fresh key, together with MarkAsAdded, makes the clone save as a new row instead of
        ' overwriting the source membership.
        biModel.GroupMemberID = Guid.NewGuid
        biModel.MarkAsAdded()

        'create LKGroupMembership model
        Dim bilkModel As LKGroupMemberModel = Me.GroupMemberViewModel.LKGroupMemberViewModel.LKGroupMemberModel.Clone
        Dim bilkViewModel As New LKGroupMemberViewModel With {.LKGroupMemberModel = bilkModel}
        ' Points the cloned lookup model at the new membership's key so the two stay linked.
        bilkModel.GroupMemberID = biModel.GroupMemberID

        'create GroupMembetr viewmodel
        Me.TransferGroupMemberViewModel = New GroupMemberViewModel(Me.PupilActivityViewModelCollection, False, biModel, bilkViewModel, False) With
                {
                    .DisplayMode = IPupilActivityViewModel.DisplayModeEnum.Transfer,
                    .TransferedFrom = Me.GroupMemberViewModel.GroupMemberID,
                    .PerformCalculationOnChange = True,
                    .StartDate = Me.TransferDate,
                    .ProgressedFrom = Nothing, .InvoiceTransID = Nothing, .Term1InvoiceLineID = Nothing, .Term2InvoiceLineID = Nothing,
                    .Term3InvoiceLineID = Nothing, .Term4InvoiceLineID = Nothing, .Term5InvoiceLineID = Nothing, .Term6InvoiceLineID = Nothing
                }

        ' The record built above starts at TransferDate, refers back through TransferedFrom, and
        ' has its progression, invoice and per-term invoice-line IDs cleared, so it carries none
        ' of the source's billing. Setting Modified marks the dialog as holding unsaved changes.
        Me.Modified = True

        Me.ToolbarCoordinator.RefreshToolbarOnce()

        ' A new reply is returned whatever the lookup load result was; lookup errors have already
        ' been displayed.
        Return New ServerReplyContext

    End Function

#End Region


#Region "Commands"

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)

        Dim aiReply As CommandReplyContext

        ' The base class gets the first chance at each command; only commands it leaves
        ' unprocessed are handled below.
        aiReply = Await MyBase.ProcessCommandAsync(Param)


        'processed?
        If aiReply.CommandProcessed Then Return aiReply


        'process command
        Select Case CStr(Param)

            Case "FindGroup"

                Me.ShowGroupSelect = True
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)


            Case "ExitGroup"

                Me.ShowGroupSelect = False
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case "ChangeActivity"

                'change this too (MUST match groupmember)
                Me.TransferGroupMemberViewModel.GroupID = Me.LKGroupViewModelCollection.CurrentLKModel.ID
                Me.TransferGroupMemberViewModel.Narrative = Me.LKGroupViewModelCollection.CurrentLKModel.DisplayName
                Me.ToLKGroupViewModel = TryCast(Me.LKGroupViewModelCollection.CurrentLKModel, LKGroupViewModel)
                Me.TransferGroupMemberViewModel.LedgerCode = Me.ToLKGroupViewModel.LedgerCode
                ' The activity and venue descriptions on the new record depend on its GroupID, so
                ' their bindings are refreshed after the change.
                Me.TransferGroupMemberViewModel.RaisePropertyChanged(NameOf(GroupMemberViewModel.ActivityDsc))
                Me.TransferGroupMemberViewModel.RaisePropertyChanged(NameOf(GroupMemberViewModel.VenueName))

                ' Leaving select mode swaps the toolbar back to the save and exit buttons.
                Me.ShowGroupSelect = False
                Me.ToolbarCoordinator.RefreshToolbarOnce()
                Return New CommandReplyContext(True)

            Case Else

                ' Returning an unprocessed reply lets the caller handle other command names.
                Return New CommandReplyContext(False)

        End Select


    End Function

#End Region

#Region "Methods"

    ''' <summary>
    ''' Recalculates the transfer membership's fees from its new start date; a failed calculation is shown.
    ''' </summary>
    Private Async Sub GetInvoiceDetails()
        ' Uses the new record's own CalculationAcademicYearTerm. Because this is an Async Sub,
        ' failures reach the user only through the error message below, not through the caller.
        Dim CalculationReply = Await Me.TransferGroupMemberViewModel.CalculateValuesAsync(Me.TransferGroupMemberViewModel.CalculationAcademicYearTerm)
        If Not CalculationReply.Success Then Me.DisplayErrorMessage("Calculate Group Fees", CalculationReply.ErrorContext.Message)
    End Sub


    Private Async Function LKGroupViewModelSelectedAction(LKGroupViewModel As LKGroupViewModel) As Task
        ' Waits half a second and then applies the group only if it is still the current lookup
        ' item. When selections change quickly, only the one still highlighted becomes
        ' ToLKGroupViewModel.
        Await Task.Delay(500)

        If LKGroupViewModel Is Me.LKGroupViewModelCollection.CurrentLKModel Then
            Me.ToLKGroupViewModel = LKGroupViewModel
            Me.ToolbarCoordinator.RefreshToolbarOnce()
        End If

    End Function

#End Region


#Region "Members"

    ''' <summary>
    ''' These are the choices for where a transfer starts: all of it, the current term start, the
    ''' next term start, or an explicit date, which is the default for TransferFromOption.
    ''' </summary>
    Enum TransferFromOptionEnum
        TransferAll
        TransferFromCurrentTermStart
        TransferFromNextTermStart
        TransferFromDate
    End Enum

#End Region

End Class
