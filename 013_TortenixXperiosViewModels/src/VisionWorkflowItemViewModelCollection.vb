' Acts as a collection view model for vision workflow items and covers four jobs: column header
' labels, the TortenixForm and VisionObservation lookup lists, loading items through
' VisionWorkflowItemProxy, and saving all pending changes as one batch. IsDependancyViewModel is
' the central switch. When it is True, the lookup properties read from ParentViewModel by property
' name and LoadLookupsAsync fetches nothing. When it is False, LoadLookupsAsync fills the local
' fields once, guarded by LookupsLoaded. Items load either from full models (the Get* methods) or
' from lookup models (the GetLookup* methods). UpdateListAsync is the save path: before-hooks, a
' batch update, lookup refresh, an optional sync pass, after-hooks, then AcceptAllChanges.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class VisionWorkflowItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionWorkflowItemViewModel)

    ''' <summary>
    ''' RootViewModel, ParentViewModel and IsDependancyViewModel are all assigned before
    ''' InitialiseViewModel runs, so anything it reads from them is already set. The flag defaults
    ''' to True, so a caller must pass False to get an instance that loads and keeps its own
    ''' lookups.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region "View Model instance properties"
    ''' <summary>
    ''' Every label property follows the same two-step rule. A user-defined label from
    ''' UserGetLabelDsc wins; when that call returns False, the language string for the same key is
    ''' used, with the second argument as its default text. Example: with no user label for
    ''' "Duration", the result is whatever GetLanguageString returns for "Duration", with "Duration"
    ''' as the fallback.
    ''' </summary>
    Public ReadOnly Property Duration_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("Duration", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property Mandatory_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("Mandatory", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("Mandatory", "Mandatory")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property TortenixForm_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("TortenixForm", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("TortenixForm", "Tortenix Form")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property Progress_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("Progress", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("Progress", "Progress")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property ResponsibilityOf_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("ResponsibilityOf", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("ResponsibilityOf", "Responsibility Of")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property StartDateOffset_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("StartDateOffset", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("StartDateOffset", "Start Date Offset")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property Submitted_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("Submitted", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("Submitted", "Submitted")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property TaskDescription_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("TaskDescription", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("TaskDescription", "Task Description")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property VisionObservation_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("VisionObservation", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("VisionObservation", "Vision Observation")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property VisionWorkflow_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("VisionWorkflow", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("VisionWorkflow", "Vision Workflow")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItem_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("VisionWorkflowItem", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("VisionWorkflowItem", "Vision Workflow Item")
            End If
            Return Ret
        End Get
    End Property
    ''' <summary>
    ''' The default text here is "Vision Workflow Item", the same default as
    ''' VisionWorkflowItem_ColLabel, so the two headers match unless a user label or language string
    ''' separates them.
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItemDsc_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("VisionWorkflowItemDsc", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("VisionWorkflowItemDsc", "Vision Workflow Item")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItemNo_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("VisionWorkflowItemNo", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("VisionWorkflowItemNo", "Vision Workflow Item No")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItemPredecessor_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("VisionWorkflowItemPredecessor", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("VisionWorkflowItemPredecessor", "Vision Workflow Item Predecessor")
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property VisionWorkflowItemType_ColLabel As String
        Get
            Dim Ret As String = ""
            If (UserGetLabelDsc("VisionWorkflowItemType", Ret) = False) Then
                Ret = XperiosLanguage.GetLanguageString("VisionWorkflowItemType", "Vision Workflow Item Type")
            End If
            Return Ret
        End Get
    End Property
#End Region

#Region "View Model Refresh Methods"
    ''' <summary>
    ''' Adds at most one to RootViewModel.UpdateStages, however many items have changed. For
    ''' example, three modified items and one deleted item still add 1, and a collection with no
    ''' changes adds 0. Items whose ItemModelBase is Nothing are ignored, and with no RootViewModel
    ''' nothing happens.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If (Me.RootViewModel IsNot Nothing) Then
            If (Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count > 0) Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub
#End Region

#Region "View Model Lookups"
    Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
    ''' <summary>
    ''' In dependency mode the getter reads the parent's "TortenixFormLK" value by name and the
    ''' setter still writes only the local field, so a value set here is not seen until
    ''' IsDependancyViewModel is False.
    ''' </summary>
    Public Property TortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If (IsDependancyViewModel = True) Then
                Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("TortenixFormLK")
            Else
                Return m_TortenixFormLK
            End If
        End Get
        Set(ByVal Value As List(Of LKTortenixFormViewModel))
            m_TortenixFormLK = Value
        End Set
    End Property
    ''' <summary>
    ''' Standalone instances narrow the full list through FilterLookup using the "TortenixForm" key;
    ''' dependency instances take the parent's already-filtered list.
    ''' </summary>
    Public ReadOnly Property AvailableTortenixFormLK As List(Of LKTortenixFormViewModel)
        Get
            If (IsDependancyViewModel = True) Then
                Return ParentViewModel.GetValue(Of List(Of LKTortenixFormViewModel))("AvailableTortenixFormLK")
            Else
                Return FilterLookup(Of LKTortenixFormViewModel)("TortenixForm", TortenixFormLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the same dependency rule as TortenixFormLK. In dependency mode the getter reads the
    ''' parent's "VisionObservationLK" value, and the setter writes only the local field.
    ''' </summary>
    Private m_VisionObservationLK As List(Of LKVisionObservationViewModel)
    Public Property VisionObservationLK As List(Of LKVisionObservationViewModel)
        Get
            If (IsDependancyViewModel = True) Then
                Return ParentViewModel.GetValue(Of List(Of LKVisionObservationViewModel))("VisionObservationLK")
            Else
                Return m_VisionObservationLK
            End If
        End Get
        Set(ByVal Value As List(Of LKVisionObservationViewModel))
            m_VisionObservationLK = Value
        End Set
    End Property
    ''' <summary>
    ''' The counterpart of AvailableTortenixFormLK. Standalone instances filter the local list with
    ''' the "VisionObservation" key.
    ''' </summary>
    Public ReadOnly Property AvailableVisionObservationLK As List(Of LKVisionObservationViewModel)
        Get
            If (IsDependancyViewModel = True) Then
                Return ParentViewModel.GetValue(Of List(Of LKVisionObservationViewModel))("AvailableVisionObservationLK")
            Else
                Return FilterLookup(Of LKVisionObservationViewModel)("VisionObservation", VisionObservationLK)
            End If
        End Get
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Fetches a single lookup model by ID and wraps it in an item view model whose full ItemModel
    ''' argument is Nothing. It awaits InitialiseDataloadAsync before making that item the current
    ''' list item. VmList is not cleared first. On failure, only the reply's error context is copied
    ''' and ReplyObject stays unset.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of VisionWorkflowItemViewModel))
        Dim Msg As New ServerObjectReplyContext(Of VisionWorkflowItemViewModel)()
        Using Proxy As New DataProxy.VisionWorkflowItemProxy(UseMaster, False)
            Dim Reply As ServerLKModelReplyContext(Of LKVisionWorkflowItemModel) = Await Proxy.VisionWorkflowItemLookupItemAsync(ID)
            If Reply.Success = False Then
                Msg.SetError(Reply.ErrorContext, "")
                Return Msg
            End If
            Dim NewViewModel As VisionWorkflowItemViewModel = New VisionWorkflowItemViewModel(Me, True, Nothing, New LKVisionWorkflowItemViewModel With {.LKVisionWorkflowItemModel = Reply.Model}, False)
            Await NewViewModel.InitialiseDataloadAsync()
            Msg.ReplyObject = NewViewModel
            Await SetCurrentListItemAsync(NewViewModel)
        End Using
        Return Msg
    End Function
    ''' <summary>
    ''' The list is cleared before the server call. If the call then fails, a ClearList of True
    ''' leaves VmList empty rather than keeping the old items. Unlike the GetLookupBy* methods, this
    ''' method does not skip IDs already in VmList when appending. It also calls
    ''' RefreshCollectionList on success, which those methods do not do.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            VmList.Clear()
        End If
        Using Proxy As New DataProxy.VisionWorkflowItemProxy(UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel) = Await Proxy.VisionWorkflowItemLookupAsync(Predicate)
            If Reply.Success = False Then
                Return Reply.ToServerReplyContext
            End If
            For Each LKModel As LKVisionWorkflowItemModel In Reply.ModelList
                ' The new view model's reference is not kept by this loop; only its
                ' InitialiseDataloadAsync is awaited.
                Await New VisionWorkflowItemViewModel(Me, True, Nothing, New LKVisionWorkflowItemViewModel With {.LKVisionWorkflowItemModel = LKModel}, False).InitialiseDataloadAsync()
            Next LKModel
        End Using
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.None)
        Return New ServerReplyContext()
    End Function
    ''' <summary>
    ''' When appending (ClearList False), any lookup model whose VisionWorkflowItem already matches
    ''' an item in VmList is skipped. Example: if VmList holds item A and the reply returns A and B,
    ''' only B gets a new view model. With ClearList True the check is bypassed, because the list
    ''' was emptied beforehand.
    ''' </summary>
    Public Async Function GetLookupByTortenixFormAsync(ByVal TortenixForm As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList = True) Then
            VmList.Clear()
        End If
        Using Proxy As New DataProxy.VisionWorkflowItemProxy(UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel) = Await Proxy.VisionWorkflowItemLookupByTortenixFormAsync(TortenixForm)
            If Reply.Success = False Then
                Return Reply.ToServerReplyContext
            End If
            For Each LKModel As LKVisionWorkflowItemModel In Reply.ModelList
                If (ClearList = False AndAlso VmList.Any(Function(x) x.VisionWorkflowItem = LKModel.VisionWorkflowItem)) Then
                    Continue For
                End If
                Await New VisionWorkflowItemViewModel(Me, True, Nothing, New LKVisionWorkflowItemViewModel With {.LKVisionWorkflowItemModel = LKModel}, False).InitialiseDataloadAsync()
            Next LKModel
        End Using
        Return New ServerReplyContext()
    End Function
    ''' <summary>
    ''' Uses the same clear, append and skip-duplicates rules as GetLookupByTortenixFormAsync,
    ''' filtered by VisionObservation.
    ''' </summary>
    Public Async Function GetLookupByVisionObservationAsync(ByVal VisionObservation As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList = True) Then
            VmList.Clear()
        End If
        Using Proxy As New DataProxy.VisionWorkflowItemProxy(UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel) = Await Proxy.VisionWorkflowItemLookupByVisionObservationAsync(VisionObservation)
            If Reply.Success = False Then
                Return Reply.ToServerReplyContext
            End If
            For Each LKModel As LKVisionWorkflowItemModel In Reply.ModelList
                If (ClearList = False AndAlso VmList.Any(Function(x) x.VisionWorkflowItem = LKModel.VisionWorkflowItem)) Then
                    Continue For
                End If
                Await New VisionWorkflowItemViewModel(Me, True, Nothing, New LKVisionWorkflowItemViewModel With {.LKVisionWorkflowItemModel = LKModel}, False).InitialiseDataloadAsync()
            Next LKModel
        End Using
        Return New ServerReplyContext()
    End Function
    ''' <summary>
    ''' Uses the same clear, append and skip-duplicates rules as GetLookupByTortenixFormAsync,
    ''' filtered by VisionWorkflow.
    ''' </summary>
    Public Async Function GetLookupByVisionWorkflowAsync(ByVal VisionWorkflow As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList = True) Then
            VmList.Clear()
        End If
        Using Proxy As New DataProxy.VisionWorkflowItemProxy(UseMaster, False)
            Dim Reply As ServerLKModelListReplyContext(Of LKVisionWorkflowItemModel) = Await Proxy.VisionWorkflowItemLookupByVisionWorkflowAsync(VisionWorkflow)
            If Reply.Success = False Then
                Return Reply.ToServerReplyContext
            End If
            For Each LKModel As LKVisionWorkflowItemModel In Reply.ModelList
                If (ClearList = False AndAlso VmList.Any(Function(x) x.VisionWorkflowItem = LKModel.VisionWorkflowItem)) Then
                    Continue For
                End If
                Await New VisionWorkflowItemViewModel(Me, True, Nothing, New LKVisionWorkflowItemViewModel With {.LKVisionWorkflowItemModel = LKModel}, False).InitialiseDataloadAsync()
            Next LKModel
        End Using
        Return New ServerReplyContext()
    End Function
    ''' <summary>
    ''' The proxy is disposed before the reply is examined. VmList is cleared and rebuilt only when
    ''' the call succeeds and returns a model; on failure, or on a missing model, the existing list
    ''' is left unchanged and the reply is passed back. Lookups load only for standalone instances,
    ''' after the item is created.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of VisionWorkflowItemModel)
        Using Proxy As New DataProxy.VisionWorkflowItemProxy(UseMaster, False)
            ServerReply = Await Proxy.GetVisionWorkflowItemModelAsync(ID)
        End Using
        If ServerReply.Success = True AndAlso ServerReply.Model IsNot Nothing Then
            VmList.Clear()
            Await New VisionWorkflowItemViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()
            If (IsDependancyViewModel = False) Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        Return ServerReply
    End Function
    ''' <summary>
    ''' Supports paging. Offset 0 replaces the list and any other offset appends. Example: Offset 0
    ''' with Take 50 loads the first page fresh, and Offset 50 with Take 50 adds the next page to
    ''' it. Archived records are included according to XperiosViewModel.IncludeArchive. Unlike the
    ''' GetItemsBy* methods, this one does not load lookups.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of VisionWorkflowItemModel)
        Using Proxy As New DataProxy.VisionWorkflowItemProxy(UseMaster, False)
            ServerReply = Await Proxy.GetVisionWorkflowItemModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await LoadListAsync(ServerReply, Offset = 0)
            Return ServerReply.ToServerReplyContext()
        End Using
    End Function
    ''' <summary>
    ''' ClearList defaults to False here, the reverse of the lookup variants, so repeated calls
    ''' append. No duplicate check is made against items already loaded. LoadLookupsAsync runs for
    ''' standalone instances even when the server reply failed.
    ''' </summary>
    Public Async Function GetItemsByTortenixFormAsync(ByVal TortenixForm As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))
        Dim ServerReply As ServerModelListReplyContext(Of VisionWorkflowItemModel)
        Using Proxy As New DataProxy.VisionWorkflowItemProxy(UseMaster, False)
            ServerReply = Await Proxy.GetVisionWorkflowItemModelListByTortenixFormAsync(TortenixForm)
        End Using
        Await LoadListAsync(ServerReply, ClearList)
        If (IsDependancyViewModel = False) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function
    ''' <summary>
    ''' Uses the same append-by-default and lookup-loading behaviour as GetItemsByTortenixFormAsync,
    ''' filtered by VisionObservation.
    ''' </summary>
    Public Async Function GetItemsByVisionObservationAsync(ByVal VisionObservation As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))
        Dim ServerReply As ServerModelListReplyContext(Of VisionWorkflowItemModel)
        Using Proxy As New DataProxy.VisionWorkflowItemProxy(UseMaster, False)
            ServerReply = Await Proxy.GetVisionWorkflowItemModelListByVisionObservationAsync(VisionObservation)
        End Using
        Await LoadListAsync(ServerReply, ClearList)
        If (IsDependancyViewModel = False) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function
    ''' <summary>
    ''' Uses the same append-by-default and lookup-loading behaviour as GetItemsByTortenixFormAsync,
    ''' filtered by VisionWorkflow.
    ''' </summary>
    Public Async Function GetItemsByVisionWorkflowAsync(ByVal VisionWorkflow As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionWorkflowItemModel))
        Dim ServerReply As ServerModelListReplyContext(Of VisionWorkflowItemModel)
        Using Proxy As New DataProxy.VisionWorkflowItemProxy(UseMaster, False)
            ServerReply = Await Proxy.GetVisionWorkflowItemModelListByVisionWorkflowAsync(VisionWorkflow)
        End Using
        Await LoadListAsync(ServerReply, ClearList)
        If (IsDependancyViewModel = False) Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function
#End Region

#Region "Protected Methods"
    ''' <summary>
    ''' A failed reply leaves VmList and its change notifications untouched, so the caller sees the
    ''' previous contents. On success, "VmList" and "VmFilteredList" are both raised once, after all
    ''' items are created, not once per item.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of VisionWorkflowItemModel), Optional ClearList As Boolean = True) As Task
        If (ServerReply.Success = True) Then
            If (ClearList = True) Then
                VmList.Clear()
            End If
            For Each Model As VisionWorkflowItemModel In ServerReply.ModelList
                Await New VisionWorkflowItemViewModel(Me, True, Model, Nothing, False).InitialiseDataloadAsync()
            Next Model
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function
    ''' <summary>
    ''' Merges the given models into the collection, matching on VisionWorkflowItem. A match has its
    ''' ItemModel replaced; a model with no match gets a new view model. Both kinds are
    ''' re-initialised and then load their linked tables, in that order. Items already in VmList but
    ''' absent from ItemList are left as they are. An empty list does nothing, and a Nothing list
    ''' throws when the loop starts.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of VisionWorkflowItemModel)) As Task
        For Each Model As VisionWorkflowItemModel In ItemList
            Dim VM As VisionWorkflowItemViewModel = VmList.
                Where(Function(x) x.VisionWorkflowItem = Model.VisionWorkflowItem).
                FirstOrDefault
            If (VM Is Nothing) Then
                VM = New VisionWorkflowItemViewModel(Me, True, Model, Nothing, False)
            Else
                VM.ItemModel = Model
            End If
            Await VM.InitialiseDataloadAsync()
            Await VM.GetLinkedTablesAsync()
        Next Model
    End Function
#End Region

#Region "Public Update Methods"
    ''' <summary>
    ''' Runs the save in a fixed order, and the first failed step returns at once with that step's
    ''' reply. No later step runs after a failure, and changes already sent to the server are not
    ''' rolled back. ObjectStateAction decides, through IsUpdateRequired, which items count as
    ''' pending.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.Save) As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext()
        Using Proxy As New DataProxy.VisionWorkflowItemProxy(UseMaster, False)
        Dim ModelList As New List(Of VisionWorkflowItemModel)
        Dim DeleteList As New List(Of Guid)
        ' Every item's pre-process hook runs, changed or not, before anything is sent, so one
        ' failing item blocks the whole batch.
        For Each VM As VisionWorkflowItemViewModel In VmList
            ServerReply = Await VM.BeforeUpdateProcessUserCodeAsync
            If (ServerReply.Success = False) Then
                Return ServerReply
            End If
        Next VM

        ' The per-item before-update hook runs only for items that have a model and need an update
        ' under ObjectStateAction.
        For Each VM As VisionWorkflowItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await VM.BeforeUpdateUserCodeAsync
            If (ServerReply.Success = False) Then
                Return ServerReply
            End If
        Next VM

        ' Uses the same filter as the hook loop above, so the models sent are exactly those whose
        ' hooks just ran. If the list is empty, the server steps, the sync pass and the
        ' UpdateProgress increment are all skipped, and control goes straight to the after-process
        ' hooks.
        Dim ItemList As List(Of VisionWorkflowItemModel) = VmList.Where(Function(VisionWorkflowItemViewModel) VisionWorkflowItemViewModel.ItemModelBase IsNot Nothing AndAlso VisionWorkflowItemViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(VisionWorkflowItemViewModel) VisionWorkflowItemViewModel.ItemModel).ToList
        If (ItemList.Count > 0) Then
            ServerReply = Await Proxy.UpdateVisionWorkflowItemModelListAsync(ItemList)
            If (ServerReply.Success = False) Then
                Return ServerReply
            End If

            ' Re-reads the lookup model of every added or modified item, so display values match
            ' what the server stored. A failed lookup or a missing LK view model is skipped
            ' without stopping the loop, and that item keeps its old lookup data.
            If (ServerReply.Success = True) Then
                For Each VM As VisionWorkflowItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim LKServerReply As ServerLKModelReplyContext(Of LKVisionWorkflowItemModel) = Await Proxy.VisionWorkflowItemLookupItemAsync(VM.VisionWorkflowItem)
                    If (LKServerReply.Success = True) AndAlso (VM.LKVisionWorkflowItemViewModel IsNot Nothing) AndAlso (LKServerReply.Model IsNot Nothing) Then
                        VM.LKVisionWorkflowItemViewModel.LKVisionWorkflowItemModel = LKServerReply.Model
                    End If
                Next VM
            Else
                Return ServerReply
            End If

            ' The second pass only involves items whose lookup view model has ModifyProperties
            ' set. Added or modified items are copied field by field into new models for the sync
            ' update, and deleted items contribute only their IDs to DeleteList. Items that are
            ' neither contribute nothing.
            For Each ViewModel As VisionWorkflowItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                If (ViewModel.LKVisionWorkflowItemViewModel IsNot Nothing AndAlso ViewModel.LKVisionWorkflowItemViewModel.ModifyProperties = True) Then
                    If (ViewModel.ItemModel.IsAddedOrModified) Then
                        Dim NewModel As New VisionWorkflowItemModel()
                        With ViewModel
                            NewModel.VisionWorkflowItem = .VisionWorkflowItem
                            NewModel.VisionWorkflow = .VisionWorkflow
                            NewModel.VisionWorkflowItemDsc = .VisionWorkflowItemDsc
                            NewModel.VisionWorkflowItemNo = .VisionWorkflowItemNo
                            NewModel.VisionWorkflowItemPredecessor = .VisionWorkflowItemPredecessor
                            NewModel.VisionWorkflowItemType = .VisionWorkflowItemType.Value
                            NewModel.TortenixForm = .TortenixForm
                            NewModel.VisionObservation = .VisionObservation
                            NewModel.TaskDescription = .TaskDescription
                            NewModel.StartDateOffset = .StartDateOffset
                            NewModel.ResponsibilityOf = .ResponsibilityOf
                            NewModel.Mandatory = .Mandatory
                            NewModel.Duration = .Duration
                            NewModel.Submitted = .Submitted
                            NewModel.Progress = .Progress
                        End With
                        ModelList.Add(NewModel)
                    ElseIf (ViewModel.ItemModelBase.IsDeleted) Then
                        DeleteList.Add(ViewModel.VisionWorkflowItem)
                    End If
                End If
            Next ViewModel

            ' The sync update and the sync delete each run only when their list is non-empty. The
            ' update runs first, so a failed update prevents the delete from being sent.
            If (ModelList.Count > 0) Then
                ServerReply = Await Proxy.UpdateVisionWorkflowItemListToSyncAsync(True, ModelList)
                If (ServerReply.Success = False) Then
                    Return ServerReply
                End If
            End If

            If (DeleteList.Count > 0) Then
                ServerReply = Await Proxy.DeleteVisionWorkflowItemListToSyncAsync(True, DeleteList)
                If (ServerReply.Success = False) Then
                    Return ServerReply
                End If
            End If
            ' The after-update hook runs for items whose model reports it was added, modified or
            ' deleted. A failure here returns before UpdateProgress is incremented.
            For Each VM As VisionWorkflowItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await VM.AfterUpdateUserCodeAsync
                If (ServerReply.Success = False) Then
                    Return ServerReply
                End If
            Next VM

            ' Adds one progress step per successful batch, matching the single stage that
            ' IncrementUpdateStages adds when this collection has changes.
            If (RootViewModel IsNot Nothing) Then
                RootViewModel.UpdateProgress += 1
            End If
        End If
        ' The after-process hook runs on every item. If one fails, that item's Modified flag is
        ' cleared and the method returns before AcceptAllChanges. Other items therefore keep their
        ' pending state, and deleted items stay in VmList.
        For Each VM As VisionWorkflowItemViewModel In VmList
            ServerReply = Await VM.AfterUpdateProcessUserCodeAsync
            If (ServerReply.Success = False) Then
                VM.Modified = False
                Return ServerReply
            End If
        Next VM

        ' ToList takes a snapshot first, because removing entries from VmList while enumerating
        ' the live query would break the enumeration. Items whose state still reads Deleted after
        ' AcceptAllChanges are removed from the collection.
        For Each VM As VisionWorkflowItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            VM.ItemModel.AcceptAllChanges()
            If (VM.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted) Then
                VmList.Remove(VM)
            End If
        Next VM
        End Using
        ' Returns the reply from the last after-process hook. If VmList is empty, it returns the
        ' ServerReplyContext created at the start instead.
        Return ServerReply

    End Function
#End Region

#Region "Public Lookup Methods"
    ''' <summary>
    ''' Lookups are fetched at most once per instance, because LookupsLoaded is set at the end
    ''' whatever the outcome. Dependency instances fetch nothing and only set the flag, since their
    ''' lookup getters read from the parent. The method always returns True, even when both lookup
    ''' calls fail, and callers store that result in LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If (LookupsLoaded = False) Then
            If (IsDependancyViewModel = False) Then
                Dim LKServerReply As ServerLKModelListReplyContext(Of LKTortenixFormModel) = Await New DataProxy.TortenixFormProxy(UseMaster, False).TortenixFormLookupAsync("")
                Dim LKVMList As New List(Of LKTortenixFormViewModel)
                If (LKServerReply.Success = True) Then
                    For Each LK As LKTortenixFormModel In LKServerReply.ModelList
                        LKVMList.Add(New LKTortenixFormViewModel With {.LKTortenixFormModel = LK})
                    Next LK
                    TortenixFormLK = LKVMList
                Else
                    TortenixFormLK = New List(Of LKTortenixFormViewModel)
                End If
                ' The filtered list and the display name depend on the new lookup list, so both
                ' are raised as changed.
                RaisePropertyChanged("AvailableTortenixFormLK")
                RaisePropertyChanged("TortenixForm_DisplayName")

                ' Repeats the TortenixForm steps for observations. On failure it also falls back
                ' to an empty list, then raises the matching Available and DisplayName
                ' notifications.
                Dim LKObservationServerReply As ServerLKModelListReplyContext(Of LKVisionObservationModel) = Await New DataProxy.VisionObservationProxy(UseMaster, False).VisionObservationLookupAsync("")
                Dim LKObservationVMList As New List(Of LKVisionObservationViewModel)
                If (LKObservationServerReply.Success = True) Then
                    For Each LK As LKVisionObservationModel In LKObservationServerReply.ModelList
                        LKObservationVMList.Add(New LKVisionObservationViewModel With {.LKVisionObservationModel = LK})
                    Next LK
                    VisionObservationLK = LKObservationVMList
                Else
                    VisionObservationLK = New List(Of LKVisionObservationViewModel)
                End If
                RaisePropertyChanged("AvailableVisionObservationLK")
                RaisePropertyChanged("VisionObservation_DisplayName")
            End If
            LookupsLoaded = True
        End If

        Return True
    End Function
#End Region

End Class
