''' <summary>
''' Presents the issue events of one issue as a selectable list, loads them through the issue event
''' proxy, and saves pending changes back to the server. Server replies are wrapped into
''' IssueEventViewModel items, each created with this collection as its parent, and the vmList and
''' vmFilteredList change notifications are raised after each load. Selecting an event loads its
''' attachments, and the attachment properties and commands drive the attachment panel for that
''' selected event. UpdateListAsync sends updates and deletions in a fixed order, then refreshes
''' lookup models. The operation mode given to the IssueViewModel constructor decides which database
''' lookups use and is passed on when attachments load.
''' </summary>
Public Class IssueEventViewModelCollection
    Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of IssueEventViewModel)

#Region "Constructors/Destructors/Exit"

    ''' <summary>
    ''' Parameterless form with no parent links; the design-time property below builds its sample
    ''' collection through it.
    ''' </summary>
    Public Sub New()
        'Any not lists dependant on this list, set IsDependantViewModel to False
    End Sub

    Public Sub New(ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel,
                   ParentContainerViewModel As Core.ViewModels.IContainerViewModel,
                   Optional ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' When no separate parent is given, the record card doubles as the parent view model.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        'Any not lists dependant on this list, set IsDependantViewModel to False
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' Wraps each model in the reply in a new view model. On a failed reply the list is neither
    ''' cleared nor notified, so the old items stay.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.IssueEventModel))
        If ServerReply.Success = True Then
            Me.vmList.Clear()
            For Each prgItem In ServerReply.ModelList
                Dim prgItemViewModel As New IssueEventViewModel(Me, True)
                prgItemViewModel.ItemModelBase = prgItem
            Next
            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")
        End If
        ' Runs whether or not the reply succeeded, and only when vmList holds items at that point.
        If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)
    End Sub

    ''' <summary>
    ''' Replaces vmList with a fresh collection instead of clearing it, so bindings to the old
    ''' instance only see the new one through the vmList notification raised below.
    ''' </summary>
    Public Sub LoadDependantList(ByVal ItemList As List(Of Tortenix.Xperios.Models.IssueEventModel))
        Me.vmList = New System.Collections.ObjectModel.ObservableCollection(Of IssueEventViewModel)
        For Each IssueEventModel In ItemList
            Dim vm = New IssueEventViewModel(Me, True) With
                     {
                        .ItemModel = IssueEventModel
                    }
        Next
        If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)
        Me.RaisePropertyChanged("vmList")
        Me.RaisePropertyChanged("vmFilteredList")
    End Sub

    ''' <summary>
    ''' Sets the view model ID from IssueEventID before the model is attached, then returns the new
    ''' item to the caller.
    ''' </summary>
    Public Function Add(ByVal IssueEventModel As Tortenix.Xperios.Models.IssueEventModel) As IssueEventViewModel
        Dim IssueEventViewModel As New IssueEventViewModel(Me, True)
        IssueEventViewModel.ID = IssueEventModel.IssueEventID
        IssueEventViewModel.ItemModelBase = IssueEventModel
        Return IssueEventViewModel
    End Function
    ''' <summary>
    ''' Finds the first item with the given ID and raises a change notification on it so its
    ''' bindings re-read its values.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        Dim ModifiedItemViewModel = Me.vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        ModifiedItemViewModel.RaisePropertyChanged("")
    End Sub

    ''' <summary>
    ''' Raises the parent's UpdateStages by one when at least one item has a pending add, change or
    ''' delete, whatever their number. For example, three modified events still add only 1. A
    ''' non-zero Count converts to True.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel IsNot Nothing Then
            If Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count Then
                Me.ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Design-time instance holding a single sample event.
    ''' </summary>
    Public Shared ReadOnly Property IssueEventViewModelCollection_DesignMode As IssueEventViewModelCollection
        Get
            Dim DesignMode As New IssueEventViewModelCollection
            DesignMode.vmList.Add(IssueEventViewModel.IssueEventViewModel_DesignMode)
            Return DesignMode
        End Get
    End Property
#End Region

#Region "Attachments"
    ''' <summary>
    ''' Set only by the IssueViewModel constructor and passed to LoadAttachments when the selection
    ''' changes.
    ''' </summary>
    Private Property OperationMode As TortenixEnums.OperationModeEnum
    Private Property UseMasterDatabase As Boolean
    ''' <summary>
    ''' True only when there is a selected event whose attachment collection has a non-empty
    ''' filtered list. A non-zero Count converts to True.
    ''' </summary>
    Public ReadOnly Property AttachmentViewVisible As Boolean
        Get
            If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.IssueEventAttachmentViewModelCollection IsNot Nothing Then
                If CurrentListViewModel.IssueEventAttachmentViewModelCollection.vmFilteredList IsNot Nothing AndAlso CurrentListViewModel.IssueEventAttachmentViewModelCollection.vmFilteredList.Count Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Expansion level steps: at 0 only expand shows, at 1 or 2 both buttons show, and at 3 only
    ''' collapse shows.
    ''' </summary>
    Public ReadOnly Property ExpandAttachmentVisible As Boolean
        Get
            If Me.ExpandAttachmentAreaBy = 3 Then Return False
            Return True
        End Get
    End Property
    Public ReadOnly Property CollapseAttachmentVisible As Boolean
        Get
            If Me.ExpandAttachmentAreaBy = 0 Then Return False
            Return True
        End Get
    End Property
    Private m_ExpandAttachmentAreaBy As Integer
    Public Property ExpandAttachmentAreaBy As Integer
        Get
            Return m_ExpandAttachmentAreaBy
        End Get
        Set(value As Integer)
            ' The setter's notifications, including the two button visibilities derived from this
            ' value, are raised only when ChangePropertyValue reports a change.
            If Me.ChangePropertyValue(Of Integer)(m_ExpandAttachmentAreaBy, value, "") Then
                Me.RaisePropertyChanged()
                Me.RaisePropertyChanged("ExpandAttachmentVisible")
                Me.RaisePropertyChanged("CollapseAttachmentVisible")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hidden when no event is selected or its attachment collection is missing; otherwise shown
    ''' unless the first attachment is current.
    ''' </summary>
    Public ReadOnly Property PreviousAttachmentVisible As Boolean
        Get
            If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.IssueEventAttachmentViewModelCollection IsNot Nothing Then
                Return CurrentListViewModel.IssueEventAttachmentViewModelCollection.OnFirstAttachment = False
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same rule as PreviousAttachmentVisible, using the last attachment.
    ''' </summary>
    Public ReadOnly Property NextAttachmentVisible As Boolean
        Get
            If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.IssueEventAttachmentViewModelCollection IsNot Nothing Then
                Return CurrentListViewModel.IssueEventAttachmentViewModelCollection.OnLastAttachment = False
            Else
                Return False
            End If
        End Get
    End Property
#End Region
#Region "New/Load data"
    ''' <summary>
    ''' Used when the list belongs to an IssueViewModel. ProcessCommandAsync relies on that parent
    ''' type to change the issue detail opacity.
    ''' </summary>
    Public Sub New(ByVal OperationMode As TortenixEnums.OperationModeEnum,
                   ByVal IssueViewModel As IssueViewModel)

        'Any not lists dependant on this list, set IsDependantViewModel to False

        Me.ParentViewModel = IssueViewModel
        Me.OperationMode = OperationMode
        ' Lookups go to the master database only in SupportIssue mode.
        Me.UseMasterDatabase = Me.OperationMode = TortenixEnums.OperationModeEnum.SupportIssue
    End Sub

    ''' <summary>
    ''' Loads a single event into the list, replacing any existing items, and only when the reply
    ''' succeeded and carries a model. The reply is returned to the caller in every case.
    ''' </summary>
    Public Async Function GetItem(ByVal ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim IssueEventProxy As New Tortenix.DataProxy.IssueEventProxy
        Dim IssueEventModel As Tortenix.Xperios.Core.ServerModelReplyContext(Of Tortenix.Xperios.Models.IssueEventModel) = Await IssueEventProxy.GetIssueEventAsync(ID, False)

        If IssueEventModel.Success = True AndAlso IssueEventModel.Model IsNot Nothing Then
            Me.vmList.Clear()
            Dim IssueEventViewModel = New IssueEventViewModel(Me, True)
            IssueEventViewModel.ItemModelBase = IssueEventModel.Model
            ' Lists that depend on another list skip the lookup load here.
            If Not Me.IsDependancyViewModel Then
                'Any not lists dependant on this list, set IsDependantViewModel to False
                Me.LookupsLoaded = Await Me.LoadLookups()
            End If
            Me.SetSelected(-1, True)
            Me.RaisePropertyChanged("vmList")
            Me.RaisePropertyChanged("vmFilteredList")
        End If
        Return IssueEventModel
    End Function
    ''' <summary>
    ''' Delegates the fill to LoadList. Lookups for an independent list are loaded even when the
    ''' reply failed, and the raw reply is returned.
    ''' </summary>
    Public Async Function GetItemsByIssueID(ByVal IssueID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Tortenix.Xperios.Models.IssueEventModel))
        Dim IssueEventProxy As New Tortenix.DataProxy.IssueEventProxy
        Dim LKItems = Await IssueEventProxy.GetIssueEventByIssueIDAsync(IssueID, False)

        Me.LoadList(LKItems)

        If Not Me.IsDependancyViewModel Then
            'Any not lists dependant on this list, set IsDependantViewModel to False
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If
        Return LKItems
    End Function
    ''' <summary>
    ''' Saves in three steps: a sync update, a sync delete, then a full update of all changed
    ''' models. If any step fails, that reply is returned at once and the remaining steps are
    ''' skipped. If nothing is pending, the default new ServerReplyContext is returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim ServerReply As New Tortenix.Xperios.Core.ServerReplyContext
        Dim IssueEventProxy As New Tortenix.DataProxy.IssueEventProxy
        Dim SyncEventsToUpdate As New List(Of Models.syncIssueEventModel)
        Dim DeletedEvents As New List(Of Guid)
        'Firstly add items being deleted to a delete list
        'Secondly collect all items being add or modified into a sync item and add to a sync list
        For Each IssueEventViewModel In Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            ' An item whose lookup has ModifyProperties set goes to the sync list even if it is
            ' deleted. Other items are added to the delete list only when IsDeleted is set. For
            ' example, A modified with ModifyProperties, B deleted without it, and C unchanged
            ' gives sync [A], delete [B.ID], and a full update of [A, B].
            If IssueEventViewModel.LKIssueEventViewModel IsNot Nothing AndAlso IssueEventViewModel.LKIssueEventViewModel.ModifyProperties Then

                Dim SyncItem As New Models.syncIssueEventModel
                With SyncItem
                    .IssueEventID = IssueEventViewModel.IssueEventID
                    .IssueID = IssueEventViewModel.IssueID
                    .AuthorZendevioID = IssueEventViewModel.AuthorZendevioID
                    .AuthorName = IssueEventViewModel.AuthorName
                    .IssueEventDetail = IssueEventViewModel.IssueEventDetail
                    .IssueEventDateTime = IssueEventViewModel.IssueEventDateTime
                    .EventType = IssueEventViewModel.EventType
                End With
                SyncEventsToUpdate.Add(SyncItem)
            Else
                If IssueEventViewModel.ItemModelBase.IsDeleted Then DeletedEvents.Add(IssueEventViewModel.IssueEventID)
            End If
        Next
        If SyncEventsToUpdate.Count > 0 Then
            ServerReply = Await IssueEventProxy.UpdateIssueEventListToSyncAsync(True, SyncEventsToUpdate, False)
            If ServerReply.Success = False Then Return ServerReply
        End If
        If DeletedEvents.Count > 0 Then
            ServerReply = Await IssueEventProxy.DeleteIssueEventListToSyncAsync(True, DeletedEvents, False)
            If ServerReply.Success = False Then Return ServerReply
        End If

        ' The full update sends every changed model, including deleted ones, and reuses the same
        ' filter as the first loop.
        Dim Events = Me.vmList.Where(Function(IssueEventViewModel) IssueEventViewModel.ItemModelBase IsNot Nothing AndAlso IssueEventViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(IssueEventViewModel) IssueEventViewModel.ItemModel).ToList
        If Events.Count > 0 Then
            ServerReply = Await IssueEventProxy.UpdateIssueEventListAsync(Events, False)
            If ServerReply.Success = True Then
                'Refresh the lookup Item for each item added or modified
                'Sync Lookup items
                For Each IssueEventViewModel In Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim ServerLKReply = Await IssueEventProxy.IssueEventLookupItemAsync(IssueEventViewModel.IssueEventID, False)
                    If ServerLKReply.Success = True AndAlso IssueEventViewModel.LKIssueEventViewModel IsNot Nothing Then
                        IssueEventViewModel.LKIssueEventViewModel.LKIssueEventModel = ServerLKReply.Model
                    End If

                Next
            End If
            ' Progress is advanced once whenever changed events were sent, whether the update
            ' succeeded or not.
            If Me.ParentRecordCardViewModel IsNot Nothing Then Me.ParentRecordCardViewModel.UpdateProgress += 1
        End If
        Return ServerReply
    End Function

#End Region

#Region "Load lookups for whole list"
    ''' <summary>
    ''' Nothing to load for this list, so it reports success immediately.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function
#End Region

#Region "Current List View Model is being changed"
    ''' <summary>
    ''' Resets the attachment area, then loads the new selection's attachments without awaiting
    ''' them, so this returns before loading finishes.
    ''' </summary>
    Public Overrides Sub CurrentListViewModelChanged()
        If CurrentListViewModel IsNot Nothing Then
            Me.ExpandAttachmentAreaBy = 0
            ' The selection is captured in a local so the lambda loads the event that was selected
            ' at this moment, even if the selection changes while it runs.
            Dim SelectedEvent = CurrentListViewModel
            Dim LoadSelectedAttachments As Func(Of Task) = Async Function()
                                                               Await SelectedEvent.LoadAttachments(OperationMode)
                                                               Me.RaisePropertyChanged("AttachmentViewVisible")
                                                           End Function
            LoadSelectedAttachments()
        End If
    End Sub
#End Region

#Region "Special Commands"
    ''' <summary>
    ''' Param is treated as a command string. Unknown commands do nothing and still return a
    ''' successful reply.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of Tortenix.Xperios.Core.CommandReplyContext)
        Dim SubParam As String = Param

        Select Case SubParam
            Case "ExpandArea"
                Me.ExpandAttachmentAreaBy += 1
                ' Requires ParentViewModel to be an IssueViewModel, since DirectCast throws on any
                ' other type. The issue detail is dimmed while the attachment area is expanded and
                ' restored to full opacity on collapse.
                DirectCast(Me.ParentViewModel, IssueViewModel).IssueDetailOpacity = 0.25
            Case "CollapseArea"
                Me.ExpandAttachmentAreaBy = 0
                DirectCast(Me.ParentViewModel, IssueViewModel).IssueDetailOpacity = 1.0
            Case "NextAttachment"
                ' Expects a selected event with an attachment collection. The button visibilities
                ' are re-notified after moving because their values depend on the new position.
                Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection.NextAttachment()
                Me.RaisePropertyChanged("PreviousAttachmentVisible")
                Me.RaisePropertyChanged("NextAttachmentVisible")
            Case "PreviousAttachment"
                Me.CurrentListViewModel.IssueEventAttachmentViewModelCollection.PreviousAttachment()
                Me.RaisePropertyChanged("PreviousAttachmentVisible")
                Me.RaisePropertyChanged("NextAttachmentVisible")
        End Select
        Return Await Task.FromResult(New Tortenix.Xperios.Core.CommandReplyContext(True))
    End Function
#End Region

    ''' <summary>
    ''' Queries lookups for the issue from the database chosen by UseMasterDatabase and builds a
    ''' view model for each lookup model, with its lookup view model attached. The reply is returned
    ''' as a plain ServerReplyContext.
    ''' </summary>
    Public Async Function LoadLookupEventItemsAsync(IssueID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim IssueEventProxy As New Tortenix.DataProxy.IssueEventProxy
        Dim LKModel = Await IssueEventProxy.IssueEventLookupByIssueIDAsync(IssueID, Me.UseMasterDatabase)
        If LKModel.Success = True Then
            For Each LKItemModel In LKModel.ModelList
                Dim CourseProgrammeVieModel = New IssueEventViewModel(Me, True)
                Dim LKViewModel = New LKIssueEventViewModel With {.LKIssueEventModel = LKItemModel}
                CourseProgrammeVieModel.LKViewModel = LKViewModel

            Next
        End If
        Return LKModel.ToServerReplyContext
    End Function

End Class
