' Holds the VisionObservationSectionResponse view models for one parent, loads them from
' VisionObservationSectionResponseProxy and saves their changes back. There are two ways to load:
' as lightweight lookup entries (the GetLookup* methods) or as full models (GetItemAsync,
' GetListAsync, GetItemsBy*, LoadDependantListAsync). Each load builds child view models with this
' collection as their owner and awaits InitialiseDataloadAsync, then treats VmList as the loaded
' set. When IsDependancyViewModel is True, the lookup lists are read from ParentViewModel by
' property name and LoadLookupsAsync fetches nothing. UpdateListAsync runs user hooks and server
' calls in a fixed order and stops at the first failed reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class VisionObservationSectionResponseViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionObservationSectionResponseViewModel)

#Region "Constructors"

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so unless a caller passes False, lookup lists come
    ''' from the parent and this collection never fetches its own.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        ' Runs last, so initialisation sees the root, parent and dependency flag already set.
        InitialiseViewModel()
    End Sub

#End Region

#Region "Control Bindings"
    ''' <summary>
    ''' Each column label first asks UserGetLabelDsc with the column key. Only when that returns
    ''' False does it fall back to the language string for the same key, with an English default
    ''' text.
    ''' </summary>
    Public ReadOnly Property CPD_ColLabel As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("CPD", label) Then
                label = XperiosLanguage.GetLanguageString("CPD", "CPD")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property Target_ColLabel As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("Target", label) Then
                label = XperiosLanguage.GetLanguageString("Target", "Target")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_ColLabel As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("VisionAssignmentItem", label) Then
                label = XperiosLanguage.GetLanguageString("VisionAssignmentItem", "Vision Assignment Item")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property VisionObservationSection_ColLabel As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("VisionObservationSection", label) Then
                label = XperiosLanguage.GetLanguageString("VisionObservationSection", "Vision Observation Section")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property VisionObservationSectionResponse_ColLabel As String
        Get
            Dim label As String = ""
            If Not Me.UserGetLabelDsc("VisionObservationSectionResponse", label) Then
                label = XperiosLanguage.GetLanguageString("VisionObservationSectionResponse", "Vision Observation Section Response")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Adds at most one stage per call, however many items are pending. For example, three modified
    ''' items raise UpdateStages by 1, and no pending items or no root leave it unchanged. The test
    ''' here is IsAddedOrModifiedOrDeleted, while UpdateListAsync selects items with
    ''' IsUpdateRequired(ObjectStateAction).
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub
#End Region

#Region "LK Lists"

    'LK Lists
#Region "VisionAssignmentItemLK LookupList"
    ''' <summary>
    ''' Backing store used only in standalone mode; in dependency mode the setter still writes it
    ''' but the getter ignores it.
    ''' </summary>
    Private m_VisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)

    Public Property VisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVisionAssignmentItemViewModel))("VisionAssignmentItemLK")
            End If
            Return m_VisionAssignmentItemLK
        End Get
        Set(value As List(Of LKVisionAssignmentItemViewModel))
            m_VisionAssignmentItemLK = value
        End Set
    End Property

    ''' <summary>
    ''' In dependency mode the parent's own filtered list is returned by name. Otherwise
    ''' FilterLookup is applied under the "VisionAssignmentItem" key to the full lookup list.
    ''' </summary>
    Public ReadOnly Property AvailableVisionAssignmentItemLK As List(Of LKVisionAssignmentItemViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVisionAssignmentItemViewModel))("AvailableVisionAssignmentItemLK")
            End If
            Return FilterLookup("VisionAssignmentItem", VisionAssignmentItemLK)
        End Get
    End Property
#End Region

#Region "VisionObservationSectionLK LookupList"
    Private m_VisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)

    ''' <summary>
    ''' Same dependency rule as VisionAssignmentItemLK: the parent's list by name when dependent,
    ''' the local field otherwise.
    ''' </summary>
    Public Property VisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVisionObservationSectionViewModel))("VisionObservationSectionLK")
            End If
            Return m_VisionObservationSectionLK
        End Get
        Set(value As List(Of LKVisionObservationSectionViewModel))
            m_VisionObservationSectionLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filtered by FilterLookup under the "VisionObservationSection" key unless dependent, in which
    ''' case the parent supplies it.
    ''' </summary>
    Public ReadOnly Property AvailableVisionObservationSectionLK As List(Of LKVisionObservationSectionViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKVisionObservationSectionViewModel))("AvailableVisionObservationSectionLK")
            End If
            Return FilterLookup("VisionObservationSection", VisionObservationSectionLK)
        End Get
    End Property
#End Region


#End Region


#Region "Dynamic List Functions"

    ''' <summary>
    ''' Fetches one lookup record by ID and wraps it as an item backed only by lookup data. On a
    ''' failed reply it returns the error with an empty message and creates no item. VmList is not
    ''' cleared first.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of VisionObservationSectionResponseViewModel))
        Dim retValue As New ServerObjectReplyContext(Of VisionObservationSectionResponseViewModel)
        Using Connection As New VisionObservationSectionResponseProxy(Me.UseMaster)
            Dim serverReply As ServerLKModelReplyContext(Of LKVisionObservationSectionResponseModel) = Await Connection.VisionObservationSectionResponseLookupItemAsync(ID)
            If Not serverReply.Success Then
                retValue.SetError(serverReply.ErrorContext, "")
                Return retValue
            End If

            ' The Nothing third argument means there is no full model, so the item carries only
            ' the LK view model built from the server reply.
            Dim VisionObservationSectionResponseViewModel As New VisionObservationSectionResponseViewModel(Me, True, Nothing, New LKVisionObservationSectionResponseViewModel With {.LKVisionObservationSectionResponseModel = serverReply.Model})
            Await VisionObservationSectionResponseViewModel.InitialiseDataloadAsync()
            retValue.ReplyObject = VisionObservationSectionResponseViewModel
            ' Runs after initialisation so the newly loaded item becomes the current list item.
            Await Me.SetCurrentListItemAsync(VisionObservationSectionResponseViewModel)
        End Using

        Return retValue
    End Function
    ''' <summary>
    ''' ClearList empties the list before the server call, so a failed call returns its error with
    ''' the list already empty. Unlike the GetLookupBy* methods there is no duplicate-key check, so
    ''' ClearList False can add a record twice.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If
        Using Connection As New VisionObservationSectionResponseProxy(Me.UseMaster)
            Dim serverReply As ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel) = Await Connection.VisionObservationSectionResponseLookupAsync(Predicate)
            If (serverReply.Success) Then
                For Each ObjectItem In serverReply.ModelList
                    Await (New VisionObservationSectionResponseViewModel(Me, True, Nothing, New LKVisionObservationSectionResponseViewModel With {.LKVisionObservationSectionResponseModel = ObjectItem})).InitialiseDataloadAsync()
                Next
            Else
                Return serverReply.ToServerReplyContext()
            End If

        End Using
        ' Reached only on success; refreshes the list and selects its first entry.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Selectfirst)
        Return New ServerReplyContext
    End Function

#End Region

#Region "Dynamic List Functions"

    ''' <summary>
    ''' When ClearList is False, existing entries are kept and only records whose key is not already
    ''' present are added. For example, with A and B loaded and the server returning B and C, only C
    ''' is added. No list refresh or selection follows, unlike GetLookupListAsync.
    ''' </summary>
    Public Async Function GetLookupByVisionAssignmentItemAsync(VisionAssignmentItem As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If
        Using Connection As New VisionObservationSectionResponseProxy(Me.UseMaster)
            Dim serverReply As ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel) = Await Connection.VisionObservationSectionResponseLookupByVisionAssignmentItemAsync(VisionAssignmentItem)
            If (serverReply.Success) Then
                For Each ObjectItem In serverReply.ModelList
                    ' With ClearList True the list was just emptied, so OrElse skips the Any scan.
                    If ClearList OrElse Not Me.VmList.Any(Function(x) x.VisionObservationSectionResponse = ObjectItem.VisionObservationSectionResponse) Then
                        Await (New VisionObservationSectionResponseViewModel(Me, True, Nothing, New LKVisionObservationSectionResponseViewModel With {.LKVisionObservationSectionResponseModel = ObjectItem})).InitialiseDataloadAsync()
                    End If
                Next
            Else
                Return serverReply.ToServerReplyContext()
            End If

        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same merge-by-key rule as GetLookupByVisionAssignmentItemAsync, filtered by observation
    ''' section instead.
    ''' </summary>
    Public Async Function GetLookupByVisionObservationSectionAsync(VisionObservationSection As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If
        Using Connection As New VisionObservationSectionResponseProxy(Me.UseMaster)
            Dim serverReply As ServerLKModelListReplyContext(Of LKVisionObservationSectionResponseModel) = Await Connection.VisionObservationSectionResponseLookupByVisionObservationSectionAsync(VisionObservationSection)
            If (serverReply.Success) Then
                For Each ObjectItem In serverReply.ModelList
                    If ClearList OrElse Not Me.VmList.Any(Function(x) x.VisionObservationSectionResponse = ObjectItem.VisionObservationSectionResponse) Then
                        Await (New VisionObservationSectionResponseViewModel(Me, True, Nothing, New LKVisionObservationSectionResponseViewModel With {.LKVisionObservationSectionResponseModel = ObjectItem})).InitialiseDataloadAsync()
                    End If
                Next
            Else
                Return serverReply.ToServerReplyContext()
            End If

        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The list is replaced only when the reply succeeds and carries a model, so a failure or an
    ''' empty result leaves the current items untouched. Lookups are loaded only in standalone mode.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Using Proxy As New VisionObservationSectionResponseProxy(Me.UseMaster)
            Dim serverReply = Await Proxy.GetVisionObservationSectionResponseModelAsync(ID)
            If serverReply.Success AndAlso serverReply.Model IsNot Nothing Then
                Me.VmList.Clear()
                Await New VisionObservationSectionResponseViewModel(Me, True, serverReply.Model).InitialiseDataloadAsync
                If Not Me.IsDependancyViewModel Then
                    Me.LookupsLoaded = Await Me.LoadLookupsAsync
                End If
                Me.RaisePropertyChanged(NameOf(Me.VmList))
                Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
            End If
            Return serverReply
        End Using
    End Function

    ''' <summary>
    ''' Used to get a list of VisionObservationSectionResponse models using the Proxy layer.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        ' Paging: Offset 0 clears the list and later pages append. For example, Offset 0/Take 50
        ' replaces the contents and Offset 50/Take 50 adds the next page. The shared
        ' XperiosViewModel.IncludeArchive flag decides whether archived records come back.
        Using Proxy As New VisionObservationSectionResponseProxy(Me.UseMaster)
            Dim serverReply As ServerModelListReplyContext(Of VisionObservationSectionResponseModel) = Await Proxy.GetVisionObservationSectionResponseModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await Me.LoadListAsync(serverReply, Offset = 0)
            Return serverReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, unlike the lookup loaders, so repeated calls append
    ''' without any duplicate check.
    ''' </summary>
    Public Async Function GetItemsByVisionAssignmentItemAsync(VisionAssignmentItem As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionResponseModel))
        Dim serverReply As ServerModelListReplyContext(Of VisionObservationSectionResponseModel)
        Using Proxy As New VisionObservationSectionResponseProxy(Me.UseMaster)
            serverReply = Await Proxy.GetVisionObservationSectionResponseModelListByVisionAssignmentItemAsync(VisionAssignmentItem)
        End Using
        ' The proxy is already disposed here, since the reply is fully received. A failed reply
        ' leaves the list as it was, yet lookups still load and the reply is returned.
        Await Me.LoadListAsync(serverReply, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return serverReply
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByVisionAssignmentItemAsync, filtered by observation section.
    ''' </summary>
    Public Async Function GetItemsByVisionObservationSectionAsync(VisionObservationSection As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationSectionResponseModel))
        Dim serverReply As ServerModelListReplyContext(Of VisionObservationSectionResponseModel)
        Using Proxy As New VisionObservationSectionResponseProxy(Me.UseMaster)
            serverReply = Await Proxy.GetVisionObservationSectionResponseModelListByVisionObservationSectionAsync(VisionObservationSection)
        End Using
        Await Me.LoadListAsync(serverReply, ClearList)
        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If
        Return serverReply
    End Function

    ''' <summary>
    ''' Does nothing at all on a failed reply, not even the clear, so callers keep their previous
    ''' items. Both change notifications fire only after every item has been initialised.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of VisionObservationSectionResponseModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then
                Me.VmList.Clear()
            End If
            For Each ObjectItem In ServerReply.ModelList
                Await New VisionObservationSectionResponseViewModel(Me, True, ObjectItem).InitialiseDataloadAsync()
            Next
            Me.RaisePropertyChanged(NameOf(Me.VmList))
            Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
        End If
    End Function

    ''' <summary>
    ''' Merges by VisionObservationSectionResponse key: a matching item gets the new model assigned
    ''' in place, and otherwise a new item is created. Both kinds are then initialised and have
    ''' their linked tables loaded. Items absent from ItemList stay, and no change notification is
    ''' raised.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of VisionObservationSectionResponseModel)) As Task
        For Each Item In ItemList
            Dim currentVM = Me.VmList.Where(Function(x) x.VisionObservationSectionResponse = Item.VisionObservationSectionResponse).FirstOrDefault
            If currentVM Is Nothing Then
                currentVM = New VisionObservationSectionResponseViewModel(Me, True, Item)
            Else
                currentVM.ItemModel = Item
            End If
            Await currentVM.InitialiseDataloadAsync()
            Await currentVM.GetLinkedTablesAsync()
        Next
    End Function

#End Region

#Region "Collection Update"
    ''' <summary>
    ''' Order matters: the process hooks on all items, the pre-update hooks on pending items, one
    ''' bulk save, refreshed lookup data, sync saves then sync deletes, post-update hooks, the
    ''' post-process hooks, and finally accepting changes. Any failed reply returns at once, so
    ''' later steps, including AcceptAllChanges, do not run and items keep their pending state.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.UpdateToLocalAndServer) As Task(Of ServerReplyContext)
        Dim serverReply As New ServerReplyContext
        Using expConnection1 As New VisionObservationSectionResponseProxy(Me.UseMaster)
        Dim saveCollection As New List(Of VisionObservationSectionResponseModel)
        Dim deleteCollection As New List(Of Guid)

        ' Runs on every item whatever its state, so one failure aborts before anything reaches the
        ' server.
        For Each comp In Me.VmList
            serverReply = Await comp.BeforeUpdateProcessUserCodeAsync()
            If Not serverReply.Success Then
                Return serverReply
            End If
        Next

        ' Only items needing an update under the given ObjectStateAction get this hook.
        For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            serverReply = Await vm.BeforeUpdateUserCodeAsync()
            If Not serverReply.Success Then
                Return serverReply
            End If
        Next

        'process Insert/Update
        Dim saveCollection1 As List(Of VisionObservationSectionResponseModel) = (From VisionObservationSectionResponseViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                                                                                Select VisionObservationSectionResponseViewModel.ItemModel).ToList
        ' With nothing to save, every step through UpdateProgress is skipped, but the post-process
        ' hooks and change acceptance below still run.
        If saveCollection1.Count > 0 Then
            serverReply = Await expConnection1.UpdateVisionObservationSectionResponseModelListAsync(saveCollection1)
            If Not serverReply.Success Then
                Return serverReply
            End If
            If serverReply.Success Then
                ' Selected by WasAddedOrModified after the save. A failed or empty lookup reply is
                ' ignored and the item keeps its old lookup data.
                For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim serverReply2 = Await expConnection1.VisionObservationSectionResponseLookupItemAsync(vm.VisionObservationSectionResponse)
                    If serverReply2.Success AndAlso vm.LKVisionObservationSectionResponseViewModel IsNot Nothing AndAlso serverReply2.Model IsNot Nothing Then
                        vm.LKVisionObservationSectionResponseViewModel.LKVisionObservationSectionResponseModel = serverReply2.Model
                    End If
                Next
            Else
                Return serverReply
            End If

            ' Only items whose LK view model has ModifyProperties set are synced. Added or
            ' modified ones are copied into fresh models holding just the key, assignment item,
            ' section, Target and CPD; deleted ones contribute only their key.
            For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                If vm.LKVisionObservationSectionResponseViewModel IsNot Nothing AndAlso vm.LKVisionObservationSectionResponseViewModel.ModifyProperties Then
                    If vm.ItemModel.IsAddedOrModified Then
                        Dim LKVisionObservationSectionResponseModel As New VisionObservationSectionResponseModel
                        LKVisionObservationSectionResponseModel.VisionObservationSectionResponse = vm.VisionObservationSectionResponse
                        LKVisionObservationSectionResponseModel.VisionAssignmentItem = vm.VisionAssignmentItem
                        LKVisionObservationSectionResponseModel.VisionObservationSection = vm.VisionObservationSection
                        LKVisionObservationSectionResponseModel.Target = vm.Target
                        LKVisionObservationSectionResponseModel.CPD = vm.CPD
                        saveCollection.Add(LKVisionObservationSectionResponseModel)
                    ElseIf vm.ItemModelBase.IsDeleted Then
                        deleteCollection.Add(vm.VisionObservationSectionResponse)
                    End If
                End If
            Next
            If saveCollection.Count > 0 Then
                ' Sync saves go before sync deletes, and a failure here skips the deletes.
                serverReply = Await expConnection1.UpdateVisionObservationSectionResponseListToSyncAsync(True, saveCollection)
                If Not serverReply.Success Then
                    Return serverReply
                End If
            End If

            'remove all deleted records.
            If deleteCollection.Count > 0 Then
                serverReply = Await expConnection1.DeleteVisionObservationSectionResponseListToSyncAsync(True, deleteCollection)
                If Not serverReply.Success Then
                    Return serverReply
                End If
            End If

            ' Post-update hooks run only for items that were added, modified or deleted.
            For Each comp In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                serverReply = Await comp.AfterUpdateUserCodeAsync()
                If Not serverReply.Success Then
                    Return serverReply
                End If
            Next
            ' Progress advances once per call that saved something, not once per item.
            If Me.RootViewModel IsNot Nothing Then
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If

        ' Every item gets the post-process hook. On failure that item's Modified is cleared and
        ' the method returns, so later items skip the hook and no changes are accepted.
        For Each comp In Me.VmList
            serverReply = Await comp.AfterUpdateProcessUserCodeAsync()
            If Not serverReply.Success Then
                comp.Modified = False
                Return serverReply
            End If
        Next

        'already removed deleted records on a server save as part of the record update process. Just exception block needs database saving to be proceed.
        For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' The loop enumerates a ToList snapshot, which lets it remove from VmList inside.
            ' Changes are accepted first, and items whose state is then Deleted are dropped from
            ' the list.
            vm.ItemModel.AcceptAllChanges()
            If vm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                Me.VmList.Remove(vm)
            End If
        Next

        End Using

        ' Returns the last reply assigned, which is the final post-process hook's result. With an
        ' empty VmList it is the new ServerReplyContext made at the start.
        Return serverReply
    End Function

    ''' <summary>
    ''' Runs once per collection: the LookupsLoaded guard makes later calls return True immediately.
    ''' In dependency mode it only sets the flag, because the getters read the parent. A failed
    ''' lookup call yields an empty list rather than an error, and the method always returns True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Me.LookupsLoaded Then Return True
        If Not Me.IsDependancyViewModel Then     'DO NOT GET LOOKUPS IF DEPENDANT.
            ' The empty predicate is passed through unchanged to the lookup call.
            Dim serverReply1 = Await (New VisionAssignmentItemProxy(Me.UseMaster)).VisionAssignmentItemLookupAsync("")
            Dim adminServerList As New List(Of LKVisionAssignmentItemViewModel)
            If serverReply1.Success Then
                For Each ObjectItem In serverReply1.ModelList
                    adminServerList.Add(New LKVisionAssignmentItemViewModel With {.LKVisionAssignmentItemModel = ObjectItem})
                Next
                Me.VisionAssignmentItemLK = adminServerList
            Else
                Me.VisionAssignmentItemLK = New List(Of LKVisionAssignmentItemViewModel)
            End If
            ' The filtered list and display-name bindings are notified by name after each lookup
            ' list is replaced, so bound views re-read them.
            Me.RaisePropertyChanged("AvailableVisionAssignmentItemLK")
            Me.RaisePropertyChanged("VisionAssignmentItem_DisplayName")

            ' Follows the same success-or-empty-list pattern for observation sections.
            Dim serverReply2 = Await (New VisionObservationSectionProxy(Me.UseMaster)).VisionObservationSectionLookupAsync("")
            Dim roleServerList As New List(Of LKVisionObservationSectionViewModel)
            If serverReply2.Success Then
                For Each ObjectItem In serverReply2.ModelList
                    roleServerList.Add(New LKVisionObservationSectionViewModel With {.LKVisionObservationSectionModel = ObjectItem})
                Next
                Me.VisionObservationSectionLK = roleServerList
            Else
                Me.VisionObservationSectionLK = New List(Of LKVisionObservationSectionViewModel)
            End If
            Me.RaisePropertyChanged("AvailableVisionObservationSectionLK")
            Me.RaisePropertyChanged("VisionObservationSection_DisplayName")


        End If
        ' Also set in dependency mode, so a later switch to standalone would not fetch without
        ' resetting the flag.
        Me.LookupsLoaded = True
        Return True

    End Function

#End Region

End Class
