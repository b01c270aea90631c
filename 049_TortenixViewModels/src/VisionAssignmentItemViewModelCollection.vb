' Wraps a list of vision assignment item view models: it fills the list from server replies,
' pushes the user's edits back, and supplies the workflow item lookup lists that the item editors
' bind to. The GetItems and GetItem functions fetch models through VisionAssignmentItemProxy,
' rebuild vmList, raise change notifications for vmList and vmFilteredList, and then load lookups,
' but only when the collection stands alone. When IsDependancyViewModel is set, the lookup
' properties come from ParentViewModel by name instead of local state. Saving goes through
' UpdateListAsync, which reports to the parent record card through UpdateProgress, and
' IncrementUpdateStages adds to UpdateStages on the same changed-item test.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class VisionAssignmentItemViewModelCollection
    Inherits Core.ViewModels.ListBaseViewModelCollection(Of VisionAssignmentItemViewModel)

    ''' <summary>
    ''' Parameterless constructor used by the design-mode sample, which has no parents.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When ParentViewModel is omitted, the record card also acts as the parent that lookup values
    ''' are read from. IsDependancyViewModel defaults to True, so callers must pass False to make
    ''' this collection fetch its own lookups.
    ''' </summary>
    Public Sub New(ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel,
                   ParentContainerViewModel As Core.ViewModels.IContainerViewModel,
                   Optional ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing,
                   Optional IsDependancyViewModel As Boolean = True)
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
    ''' Clears and rebuilds vmList only when the reply succeeded, so a failed fetch leaves the
    ''' earlier items in place. Selection is reset whenever the list ends up non-empty, including
    ''' after a failure.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of VisionAssignmentItemModel))
        If ServerReply.Success = True Then
            vmList.Clear()
            For Each Model As VisionAssignmentItemModel In ServerReply.ModelList
                Dim NewViewModel As VisionAssignmentItemViewModel = New VisionAssignmentItemViewModel(Me, True)
                NewViewModel.ItemModelBase = Model
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")
        End If

        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' Unlike LoadList, this replaces vmList with a new collection rather than clearing it. It
    ''' takes already-fetched models and makes no server call.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of VisionAssignmentItemModel))
        vmList = New ObservableCollection(Of VisionAssignmentItemViewModel)
        For Each Model As VisionAssignmentItemModel In ItemList
            Dim NewViewModel As VisionAssignmentItemViewModel = New VisionAssignmentItemViewModel(Me, True) With {.ItemModel = Model}
        Next
        If vmList.Count > 0 Then
            SetSelected(-1, True)
        End If

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
    End Sub
    ''' <summary>
    ''' ID is copied from the model's VisionAssignmentItem key before the model is assigned.
    ''' </summary>
    Public Function Add(VisionAssignmentItemModel As VisionAssignmentItemModel) As VisionAssignmentItemViewModel
        Dim NewViewModel As New VisionAssignmentItemViewModel(Me, True)
        NewViewModel.ID = VisionAssignmentItemModel.VisionAssignmentItem
        NewViewModel.ItemModelBase = VisionAssignmentItemModel
        Return NewViewModel
    End Function

#Region "Refresh Functions"

    ''' <summary>
    ''' Raising PropertyChanged with an empty name tells bindings that every property of the
    ''' matching item may have changed.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")
    End Sub

#End Region

#Region "UpdateStages Functions"

    ''' <summary>
    ''' Adds at most one stage however many items are flagged, for example one stage for five edited
    ''' rows. It uses the same added/modified/deleted test that makes UpdateListAsync bump
    ''' UpdateProgress, so the two counters stay paired.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If ParentRecordCardViewModel Is Nothing = False Then
            If vmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted = True).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#End Region


#Region "Value Lists"

    ''' <summary>
    ''' Backing store used only when the collection is not dependant; in dependant mode the setter
    ''' still writes here but the getter ignores it.
    ''' </summary>
    Private m_VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
    Public Property VisionWorkflowItemLK() As List(Of LKVisionWorkflowItemViewModel)
        Get
            If IsDependancyViewModel Then
                ' Reads the parent's property of the same name, so the parent must expose a value
                ' called exactly VisionWorkflowItemLK.
                Return ParentViewModel.GetValue(Of List(Of LKVisionWorkflowItemViewModel))("VisionWorkflowItemLK")
            Else
                Return m_VisionWorkflowItemLK
            End If
        End Get
        Set(value As List(Of LKVisionWorkflowItemViewModel))
            m_VisionWorkflowItemLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableVisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKVisionWorkflowItemViewModel))("AvailableVisionWorkflowItemLK")
            Else
                ' Hides archived entries; for example, four lookup rows with one archived yield
                ' three.
                Return VisionWorkflowItemLK.Where(Function(x) x.Archive = False).ToList
            End If
        End Get
    End Property

#End Region


#Region "Design Mode Data"

    ''' <summary>
    ''' Builds a new instance on every read, holding one sample item for designers.
    ''' </summary>
    Public Shared ReadOnly Property VisionAssignmentItemViewModelCollection_DesignMode As VisionAssignmentItemViewModelCollection
        Get
            Dim NewViewModel = New VisionAssignmentItemViewModelCollection
            NewViewModel.vmList.Add(VisionAssignmentItemViewModel.VisionAssignmentItemViewModel_DesignMode)
            Return NewViewModel
        End Get
    End Property

#End Region


#Region "Custom Data Load"

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim Proxy = New VisionAssignmentItemProxy
        ' The single-record fetch replaces the whole list only when the reply succeeds and carries
        ' a model; otherwise vmList is left unchanged.
        Dim ServerReply As ServerModelReplyContext(Of VisionAssignmentItemModel) = Await Proxy.GetVisionAssignmentItemAsync(ID, False)
        If ServerReply.Success = True Then
            If Not ServerReply.Model Is Nothing Then
                vmList.Clear()
                Dim NewViewModel As New VisionAssignmentItemViewModel(Me, True)
                NewViewModel.ItemModelBase = ServerReply.Model

                If IsDependancyViewModel = False Then
                    LookupsLoaded = Await LoadLookups()
                End If
                SetSelected(-1, True)

                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")
            End If
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' Loads the list before the lookups, so items can appear before their lookup lists are filled.
    ''' </summary>
    Public Async Function GetItemsByVisionWorkflowItem(VisionWorkflowItem As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))
        Dim Proxy As New VisionAssignmentItemProxy
        Dim ServerReply = Await Proxy.GetVisionAssignmentItemByVisionWorkflowItemAsync(VisionWorkflowItem, False)

        LoadList(ServerReply)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Same flow as the workflow-item query, filtered by assignment instead.
    ''' </summary>
    Public Async Function GetItemsByVisionAssignment(VisionAssignment As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))
        Dim Proxy = New VisionAssignmentItemProxy
        Dim ServerReply = Await Proxy.GetVisionAssignmentItemByVisionAssignmentAsync(VisionAssignment, False)
        LoadList(ServerReply)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function

    ''' <summary>
    ''' Filters by both keys; otherwise identical to the single-key queries.
    ''' </summary>
    Public Async Function GetItemsByVisionAssignmentVisionWorkflowItem(VisionAssignment As Guid, VisionWorkflowItem As Guid) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))
        Dim Proxy = New VisionAssignmentItemProxy
        Dim ServerReply = Await Proxy.GetVisionAssignmentItemByVisionAssignmentVisionWorkflowItemAsync(VisionAssignment, VisionWorkflowItem, False)
        LoadList(ServerReply)

        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply
    End Function
#End Region

#Region "Update Functions"
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim Proxy As New VisionAssignmentItemProxy

        ' Two batches: sync models for items whose lookup view model allows property changes, and
        ' bare keys for deleted items.
        Dim UpdateList As New List(Of syncVisionAssignmentItemModel)
        Dim DeleteList As New List(Of Guid)

        For Each VisionAssignmentItemViewModel In vmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted = True)
            ' The If/ElseIf means an item both deleted and allowed property changes goes only to
            ' the update batch. A flagged item that fits neither branch goes to no batch but is
            ' still sent in ModifiedModelList. Example: one such item of each kind gives one
            ' update, one delete and three full models.
            If VisionAssignmentItemViewModel.LKVisionAssignmentItemViewModel Is Nothing = False _
            AndAlso VisionAssignmentItemViewModel.LKVisionAssignmentItemViewModel.ModifyProperties = True Then

                Dim Model As New syncVisionAssignmentItemModel
                With Model
                    .VisionAssignmentItem = VisionAssignmentItemViewModel.VisionAssignmentItem
                    .VisionAssignment = VisionAssignmentItemViewModel.VisionAssignment
                    .VisionWorkflowItem = VisionAssignmentItemViewModel.VisionWorkflowItem
                    .TortenixFormXML = VisionAssignmentItemViewModel.TortenixFormXML
                    .Venue = VisionAssignmentItemViewModel.Venue
                    .Complete = VisionAssignmentItemViewModel.Complete
                    .AssignmentDate = VisionAssignmentItemViewModel.AssignmentDate
                End With

                UpdateList.Add(Model)
            ElseIf VisionAssignmentItemViewModel.ItemModelBase.IsDeleted = True Then
                DeleteList.Add(VisionAssignmentItemViewModel.VisionAssignmentItem)
            End If

        Next

        ' Run the Updates in a batch.
        If UpdateList.Count > 0 Then
            ' A failed batch stops the save at once, so the later steps never run.
            ServerReply = Await Proxy.UpdateVisionAssignmentItemListToSyncAsync(True, UpdateList, False)
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        End If

        If DeleteList.Count > 0 Then
            ServerReply = Await Proxy.DeleteVisionAssignmentItemListToSyncAsync(True, DeleteList, False)
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        End If

        ' Rechecked after both batches, so it holds every flagged item, including deleted ones.
        Dim ModifiedModelList = vmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted = True).Select(Function(VisionAssignmentItemViewModel) VisionAssignmentItemViewModel.ItemModel).ToList

        ' If we were successful run the update proc for each one.
        If ModifiedModelList.Count > 0 Then
            ServerReply = Await Proxy.UpdateVisionAssignmentItemListAsync(ModifiedModelList, False)
            If ServerReply.Success = True Then
                ' If we were successful at each one then update the mapping.
                For Each VisionAssignmentItemViewModel In vmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.WasAddedOrModified = True)
                    ' Refreshes each saved item's lookup entry from the server one at a time;
                    ' lookup failures are ignored and do not change the returned reply.
                    Dim LookupServerReply = Await Proxy.VisionAssignmentItemLookupItemAsync(VisionAssignmentItemViewModel.VisionAssignmentItem, False)
                    If LookupServerReply.Success = True Then
                        If VisionAssignmentItemViewModel.LKVisionAssignmentItemViewModel Is Nothing = False Then
                            VisionAssignmentItemViewModel.LKVisionAssignmentItemViewModel.LKVisionAssignmentItemModel = LookupServerReply.Model
                        End If
                    End If
                Next
            End If

            ' Counts a progress step whenever there were changed models, whether or not the list
            ' update succeeded.
            If ParentRecordCardViewModel Is Nothing = False Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If

        ' With no flagged items this is the fresh ServerReplyContext made at the start.
        Return ServerReply
    End Function

#End Region

#Region "Utility Function"

    ''' <summary>
    ''' LookupsLoaded guards against loading twice. It is set True before the await so that a second
    ''' call made during the fetch does nothing.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)
        If LookupsLoaded = False Then
            LookupsLoaded = True
            If IsDependancyViewModel = False Then

                Dim VisionWorkflowItemProxy As VisionWorkflowItemProxy
                VisionWorkflowItemProxy = New VisionWorkflowItemProxy
                Dim VisionWorkflowItemServerReply As ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel) = Await VisionWorkflowItemProxy.VisionWorkflowItemLookupAsync("", False)

                Dim NewVisionWorkflowItemLookupList As New List(Of LKVisionWorkflowItemViewModel)

                If VisionWorkflowItemServerReply.Success = True Then
                    For Each VisionWorkflowItemLKModel In VisionWorkflowItemServerReply.ModelList
                        NewVisionWorkflowItemLookupList.Add(New LKVisionWorkflowItemViewModel With {.LKVisionWorkflowItemModel = VisionWorkflowItemLKModel})
                    Next

                    VisionWorkflowItemLK = NewVisionWorkflowItemLookupList
                Else
                    ' On failure the lookup is emptied and the flag reset, so the next call
                    ' retries the fetch.
                    VisionWorkflowItemLK = New List(Of LKVisionWorkflowItemViewModel)
                    LookupsLoaded = False
                End If

                ' Notifies the filtered list and the display name as well as the raw list, since
                ' both are derived from it.
                RaisePropertyChanged("AvailableVisionWorkflowItemLK")
                RaisePropertyChanged("VisionWorkflowItemLK")
                RaisePropertyChanged("VisionWorkflowItem_DisplayName")

            End If

        End If

        ' This returns False when the fetch failed, and True otherwise, including when nothing was
        ' loaded in dependant mode.
        Return LookupsLoaded

    End Function

#End Region


End Class
