' Builds and manages the list of attachment view models for an issue event, backed by the
' collection base class's vmList, vmFilteredList and current selection. Lists are filled from
' server replies (GetItemsByIssueEventID, GetItem), from models the caller already holds
' (LoadDependantList), or from lookup records (LoadLookupEventAttachmentsAsync). UpdateListAsync
' then pushes changed items back through IssueEventAttachmentProxy in a fixed order and reports
' progress to the parent record card. Next/previous navigation and the first/last flags all work
' on the filtered list and the current item.
Imports System.Collections.ObjectModel
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.TortenixEnums


Public Class IssueEventAttachmentViewModelCollection
    Inherits ListBaseViewModelCollection(Of IssueEventAttachmentViewModel)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets the parent links used elsewhere in this class: ParentRecordCardViewModel receives
    ''' UpdateStages and UpdateProgress counts, and IsDependancyViewModel decides whether lookups
    ''' are loaded after a fetch. When no separate ParentViewModel is given, the record card also
    ''' serves as the parent.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional ByVal IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

    ''' <summary>
    ''' The list is cleared and rebuilt only when the reply succeeds, so a failed fetch leaves the
    ''' previous items in place. The selection check after the If still runs in both cases.
    ''' </summary>
    Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of IssueEventAttachmentModel))

        If ServerReply.Success Then
            Me.vmList.Clear()
            For Each item In ServerReply.ModelList
                ' Each item gets a new view model with this collection as its parent, and then the
                ' server model is attached to it.
                Dim IssueEventAttachmentViewModel As IssueEventAttachmentViewModel = New IssueEventAttachmentViewModel(Me, True)
                IssueEventAttachmentViewModel.ItemModelBase = item
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        ' Selection is set only when the list has items, so an empty reply leaves nothing
        ' selected.
        If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)

    End Sub

    Public Sub LoadDependantList(ByVal ItemList As List(Of IssueEventAttachmentModel))

        ' Assigns a new collection object instead of clearing the old one. The two property-change
        ' notifications at the end tell bindings to pick up the new instance.
        Me.vmList = New ObservableCollection(Of IssueEventAttachmentViewModel)
        For Each model As IssueEventAttachmentModel In ItemList
            Dim newAttachmentViewModel As New IssueEventAttachmentViewModel(Me, True) With {.ItemModel = model}
        Next

        If Me.vmList.Count > 0 Then Me.SetSelected(-1, True)

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub

    ''' <summary>
    ''' Copies AttachmentID into the view model's ID before the model is attached, and returns the
    ''' view model to the caller.
    ''' </summary>
    Public Function Add(IssueEventAttachmentModel As IssueEventAttachmentModel) As IssueEventAttachmentViewModel

        Dim IssueEventAttachmentViewModel As IssueEventAttachmentViewModel = New IssueEventAttachmentViewModel(Me, True)

        IssueEventAttachmentViewModel.ID = IssueEventAttachmentModel.AttachmentID
        IssueEventAttachmentViewModel.ItemModelBase = IssueEventAttachmentModel

        Return IssueEventAttachmentViewModel

    End Function

    Public Overrides Sub RefreshModifiedItem(ByVal ID As System.Guid)

        ' Matches by ID and raises a change notification with an empty name, so bound views
        ' re-read every property of that item.
        Dim IssueEventAttachmentViewModel As IssueEventAttachmentViewModel = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
        IssueEventAttachmentViewModel.RaisePropertyChanged("")

    End Sub

    ''' <summary>
    ''' Adds one stage in total, however many items are added, modified or deleted. With no changed
    ''' items, or no record card parent, the count stays the same.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If Me.ParentRecordCardViewModel IsNot Nothing Then
            If Me.vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each read returns a new collection holding a single design-mode item.
    ''' </summary>
    Public Shared ReadOnly Property IssueEventAttachmentViewModelCollection_DesignMode As IssueEventAttachmentViewModelCollection
        Get
            Dim IssueEventAttachmentViewModelCollection As New IssueEventAttachmentViewModelCollection
            IssueEventAttachmentViewModelCollection.vmList.Add(IssueEventAttachmentViewModel.IssueEventAttachmentViewModel_DesignMode)
            Return IssueEventAttachmentViewModelCollection
        End Get
    End Property

    Private Property OperationMode As TortenixEnums.OperationModeEnum

    ''' <summary>
    ''' Set only by the constructor that takes an operation mode, and passed only to the lookup
    ''' fetch in LoadLookupEventAttachmentsAsync. Every other proxy call here passes False.
    ''' </summary>
    Private Property UseMasterDatabase As Boolean

    Public ReadOnly Property OnFirstAttachment
        Get
            ' Returns False when the filtered list is Nothing. A filtered list that is empty but
            ' not Nothing also returns False.
            If vmFilteredList IsNot Nothing AndAlso vmFilteredList.Any AndAlso Me.CurrentListViewModel Is vmFilteredList.First Then Return True Else Return False
        End Get
    End Property

    Public ReadOnly Property OnLastAttachment
        Get
            ' Uses reference identity against the last filtered item, mirroring OnFirstAttachment.
            ' An empty or Nothing filtered list gives False.
            If vmFilteredList IsNot Nothing AndAlso vmFilteredList.Any AndAlso Me.CurrentListViewModel Is vmFilteredList.Last Then Return True Else Return False
        End Get
    End Property

    Public Sub New(ByVal OperationMode As TortenixEnums.OperationModeEnum, ByVal IssueEventViewModel As IssueEventViewModel)
        Me.OperationMode = OperationMode
        ParentViewModel = IssueEventViewModel
        ' True only for OperationModeEnum.SupportIssue. The other constructors leave it False.
        UseMasterDatabase = (Me.OperationMode = TortenixEnums.OperationModeEnum.SupportIssue)
    End Sub

    Public Sub NextAttachment()

        ' Finds the current item's position in the filtered list by AttachmentID and moves one
        ' step forward. For example, a current item at index 2 becomes the item at index 3.
        Dim currentndx As Integer = Me.vmFilteredList.ToList.FindIndex(Function(x) x.AttachmentID = CurrentListViewModel.AttachmentID)
        Me.CurrentListViewModel = Me.vmFilteredList.ToList(currentndx + 1)

    End Sub

    Public Sub PreviousAttachment()

        ' Same lookup as NextAttachment, but steps back one position; a current item at index 2
        ' becomes the item at index 1.
        Dim currentIndex As Integer = Me.vmFilteredList.ToList.FindIndex(Function(x) x.AttachmentID = CurrentListViewModel.AttachmentID)
        Me.CurrentListViewModel = Me.vmFilteredList.ToList(currentIndex - 1)

    End Sub

    Public Async Function GetItem(ByVal ID As System.Guid) As System.Threading.Tasks.Task(Of ServerReplyContext)

        Dim IssueEventAttachmentProxy As New IssueEventAttachmentProxy
        ' Fetches a single attachment. The list is replaced only when the reply succeeds and
        ' carries a model; otherwise the reply is returned and the list is left unchanged.
        Dim ServerReply As ServerModelReplyContext(Of IssueEventAttachmentModel) = Await IssueEventAttachmentProxy.GetIssueEventAttachmentAsync(ID, False)
        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                Me.vmList.Clear()
                Dim IssueEventAttachmentViewModel As New IssueEventAttachmentViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                If Not Me.IsDependancyViewModel Then
                    ' Dependency collections skip lookups; only a top-level collection loads them.
                    Me.LookupsLoaded = Await Me.LoadLookups()
                End If
                Me.SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If

        Return ServerReply

    End Function

    Public Async Function GetItemsByIssueEventID(ByVal IssueEventID As System.Guid) As System.Threading.Tasks.Task(Of ServerModelListReplyContext(Of IssueEventAttachmentModel))

        Dim IssueEventAttachmentProxy As New IssueEventAttachmentProxy
        ' LoadList keeps the old items when this reply fails. Lookups are still loaded afterwards,
        ' and the reply is returned either way.
        Dim ServerReply As ServerModelListReplyContext(Of IssueEventAttachmentModel) = Await IssueEventAttachmentProxy.GetIssueEventAttachmentByIssueEventIDAsync(IssueEventID, False)

        Me.LoadList(ServerReply)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookups()
        End If

        Return ServerReply

    End Function

    Public Async Function UpdateListAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

        '// ServerReply is passed back to ModelCard to display any error occuring during save
        Dim ServerReply As ServerReplyContext = New ServerReplyContext
        ' When nothing has changed, the default ServerReplyContext created above is what gets
        ' returned.
        Dim IssueEventAttachmentProxy As New IssueEventAttachmentProxy

        Dim syncUpdateList As New List(Of syncIssueEventAttachmentModel)
        Dim syncdeleteList As New List(Of Guid)

        ' An item whose lookup view model has ModifyProperties set goes to the sync update list,
        ' even if it is deleted. Otherwise, a deleted item goes to the sync delete list. Example:
        ' A (lookup with ModifyProperties), B (deleted, no lookup) and C (modified) give update
        ' [A], delete [B], and all three in the full update further down.
        For Each evIssueEventAttachmentViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
            If evIssueEventAttachmentViewModel.LKIssueEventAttachmentViewModel IsNot Nothing AndAlso evIssueEventAttachmentViewModel.LKIssueEventAttachmentViewModel.ModifyProperties Then
                Dim syncIssueEventAttachmentModel As New syncIssueEventAttachmentModel
                With syncIssueEventAttachmentModel
                    .AttachmentID = evIssueEventAttachmentViewModel.AttachmentID
                    .IssueEventID = evIssueEventAttachmentViewModel.IssueEventID
                    .AttachmentName = evIssueEventAttachmentViewModel.AttachmentName
                    .MediaType = evIssueEventAttachmentViewModel.MediaType
                End With
                syncUpdateList.Add(syncIssueEventAttachmentModel)
            Else
                If evIssueEventAttachmentViewModel.ItemModelBase.IsDeleted Then
                    syncdeleteList.Add(evIssueEventAttachmentViewModel.AttachmentID)
                End If
            End If
        Next

        ' Steps run in order: sync update, sync delete, full list update. A failure returns
        ' straight away and skips every later step, including the progress count.
        If syncUpdateList.Count > 0 Then
            ServerReply = Await IssueEventAttachmentProxy.UpdateIssueEventAttachmentListToSyncAsync(True, syncUpdateList, False)
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        End If

        If syncdeleteList.Count > 0 Then
            ServerReply = Await IssueEventAttachmentProxy.DeleteIssueEventAttachmentListToSyncAsync(True, syncdeleteList, False)
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        End If

        ' Every changed item is sent here, whatever was already sent to the sync calls above.
        Dim IssueEventAttachmentList As List(Of IssueEventAttachmentModel) = (From IssueEventAttachmentViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted) Select IssueEventAttachmentViewModel.ItemModel).ToList

        If IssueEventAttachmentList.Count > 0 Then
            ServerReply = Await IssueEventAttachmentProxy.UpdateIssueEventAttachmentListAsync(IssueEventAttachmentList, False)
            If ServerReply.Success Then
                ' After a successful save, each added or modified item has its lookup model
                ' refreshed from the server, one request per item. A failed lookup reply leaves
                ' that item's lookup unchanged.
                For Each IssueEventAttachmentViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim LKServerReply As ServerLKModelReplyContext(Of LKIssueEventAttachmentModel) = Await IssueEventAttachmentProxy.IssueEventAttachmentLookupItemAsync(IssueEventAttachmentViewModel.AttachmentID, False)
                    If LKServerReply.Success Then
                        If (IssueEventAttachmentViewModel.LKIssueEventAttachmentViewModel IsNot Nothing) Then
                            IssueEventAttachmentViewModel.LKIssueEventAttachmentViewModel.LKIssueEventAttachmentModel = LKServerReply.Model
                        End If
                    End If
                Next IssueEventAttachmentViewModel
            End If

            ' Progress is counted whenever the full update was attempted, even if it failed.
            If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If

        Return ServerReply

    End Function

    Public Overrides Async Function LoadLookups() As System.Threading.Tasks.Task(Of Boolean)

        ' Nothing needs to be fetched, so this completes at once with True.
        Return Await System.Threading.Tasks.Task.FromResult(True)

    End Function

    Public Async Function LoadLookupEventAttachmentsAsync(IssueEventID As Guid) As System.Threading.Tasks.Task(Of ServerReplyContext)

        Dim IssueEventAttachmentProxy As New IssueEventAttachmentProxy
        ' This is the only proxy call here that uses the operation-mode database flag. A failed
        ' reply is converted and returned before any view models are created or the selection
        ' changes.
        Dim LKServerReply As ServerModelListReplyContext(Of LKIssueEventAttachmentModel) = Await IssueEventAttachmentProxy.IssueEventAttachmentLookupByIssueEventIDAsync(IssueEventID, UseMasterDatabase)
        If Not LKServerReply.Success Then
            Return LKServerReply.ToServerReplyContext
        End If

        For Each LKIssueEventAttachmentModel As LKIssueEventAttachmentModel In LKServerReply.ModelList
            Dim IssueEventAttachmentViewModel As IssueEventAttachmentViewModel = New IssueEventAttachmentViewModel(Me, True)
            ' Each lookup record is wrapped in its own lookup view model and attached to a new
            ' item view model. No full attachment model is set on these items.
            Dim lookupViewModel As New LKIssueEventAttachmentViewModel With {.LKIssueEventAttachmentModel = LKIssueEventAttachmentModel}
            IssueEventAttachmentViewModel.LKViewModel = lookupViewModel
        Next

        Me.SetSelected(-1, True)
        ' Only the filtered list is announced here, unlike the loaders that also raise a change
        ' for vmList.
        RaisePropertyChanged("vmFilteredList")

        Return LKServerReply.ToServerReplyContext

    End Function

    Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As System.Threading.Tasks.Task(Of CommandReplyContext)

        ' No command is handled; every call reports success at once.
        Return Await System.Threading.Tasks.Task.FromResult(New CommandReplyContext(True))

    End Function

End Class
