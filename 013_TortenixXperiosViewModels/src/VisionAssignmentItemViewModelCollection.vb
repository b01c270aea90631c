' Loads, holds and saves the list of vision assignment item view models for one parent view model,
' using a new VisionAssignmentItemProxy for each server operation. The lookup loaders build view
' models from lookup models, while GetItemAsync, GetListAsync and the GetItemsBy loaders build
' them from full item models. None of the loaders add view models to VmList directly; each view
' model is handed this collection in its constructor. UpdateListAsync runs a fixed pipeline of
' per-item hooks, a batch save, a lookup refresh and sync calls, then accepts changes.
' IsDependancyViewModel decides whether lookup lists come from the parent view model or are
' fetched and held here by LoadLookupsAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Items are matched by their VisionAssignmentItem Guid whenever lists are merged or refreshed.
''' </summary>
Public Class VisionAssignmentItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionAssignmentItemViewModel)

    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        ' Root, parent and both flags are set before InitialiseViewModel runs, so that call sees
        ' the final configuration. IsDependancyViewModel defaults to True, which makes the lookup
        ' properties read from ParentViewModel rather than from this instance.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region " Column Labels "

    ''' <summary>
    ''' Every column label uses the same two-step lookup. UserGetLabelDsc may fill lDesc with user
    ''' text and return True; otherwise the language string for the same key is used, with the
    ''' English text as fallback. Labels are rebuilt on every read and nothing is cached.
    ''' </summary>
    Public ReadOnly Property AssignmentDate_ColLabel() As String
        Get
            Dim lDesc As String = ""
            If UserGetLabelDsc("AssignmentDate", lDesc) = False Then
                lDesc = XperiosLanguage.GetLanguageString("AssignmentDate", "Assignment Date")
            End If
            Return lDesc
        End Get
    End Property

    Public ReadOnly Property Complete_ColLabel() As String
        Get
            Dim lDesc As String = ""
            If UserGetLabelDsc("Complete", lDesc) = False Then
                lDesc = XperiosLanguage.GetLanguageString("Complete", "Complete")
            End If
            Return lDesc
        End Get
    End Property

    Public ReadOnly Property TortenixFormXML_ColLabel() As String
        Get
            Dim lDesc As String = ""
            If UserGetLabelDsc("TortenixFormXML", lDesc) = False Then
                lDesc = XperiosLanguage.GetLanguageString("TortenixFormXML", "Tortenix Form XML")
            End If
            Return lDesc
        End Get
    End Property

    Public ReadOnly Property Venue_ColLabel() As String
        Get
            Dim lDesc As String = ""
            If UserGetLabelDsc("Venue", lDesc) = False Then
                lDesc = XperiosLanguage.GetLanguageString("Venue", "Venue")
            End If
            Return lDesc
        End Get
    End Property

    Public ReadOnly Property VisionAssignment_ColLabel() As String
        Get
            Dim lDesc As String = ""
            If UserGetLabelDsc("VisionAssignment", lDesc) = False Then
                lDesc = XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment")
            End If
            Return lDesc
        End Get
    End Property

    Public ReadOnly Property VisionAssignmentItem_ColLabel() As String
        Get
            Dim lDesc As String = ""
            If UserGetLabelDsc("VisionAssignmentItem", lDesc) = False Then
                lDesc = XperiosLanguage.GetLanguageString("VisionAssignmentItem", "Vision Assignment Item")
            End If
            Return lDesc
        End Get
    End Property

    Public ReadOnly Property VisionWorkflowItem_ColLabel() As String
        Get
            Dim lDesc As String = ""
            If UserGetLabelDsc("VisionWorkflowItem", lDesc) = False Then
                lDesc = XperiosLanguage.GetLanguageString("VisionWorkflowItem", "Vision Workflow Item")
            End If
            Return lDesc
        End Get
    End Property

#End Region

#Region " Public Methods "

    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            Dim lCount As Integer = VmList.Where(Function(x) x.ItemModelBase IsNot Nothing _
                                                            AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count
            ' lCount is converted to Boolean, so any nonzero count adds exactly one stage. Three
            ' changed items and one changed item both raise UpdateStages by 1, while zero changes
            ' leave it as it is.
            If lCount Then RootViewModel.UpdateStages += 1
        End If
    End Sub

#End Region

#Region " Navigation Properties "

    Private m_VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
    Public Property VisionWorkflowItemLK As List(Of LKVisionWorkflowItemViewModel)
        Get
            ' In dependency mode the list is read from the parent by property name on every
            ' access. The setter still writes the local field, and the getter ignores that field
            ' while IsDependancyViewModel is True.
            If IsDependancyViewModel Then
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
                ' Filtering is keyed by the column name VisionWorkflowItem and applies to the
                ' local list, because this branch runs only outside dependency mode.
                Return FilterLookup("VisionWorkflowItem", VisionWorkflowItemLK)
            End If
        End Get
    End Property

#End Region

#Region " Load Data "

    ''' <summary>
    ''' Fetches one lookup row by ID and makes its view model the current list item. On failure the
    ''' server's error context is copied into the reply, ReplyObject stays empty and the list is not
    ''' changed.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of VisionAssignmentItemViewModel))

        Dim lReply As New ServerObjectReplyContext(Of VisionAssignmentItemViewModel)

        Using lProxy As New VisionAssignmentItemProxy(UseMaster, False)

            Dim lServerReply = Await lProxy.VisionAssignmentItemLookupItemAsync(ID)
            If lServerReply.Success = False Then
                lReply.SetError(lServerReply.ErrorContext, "")
                Return lReply
            End If

            ' The item model argument is Nothing and only the lookup wrapper is filled, so this
            ' view model is built from the lookup model alone.
            Dim lVisionAssignmentItemViewModel As New VisionAssignmentItemViewModel(Me, True, Nothing, New LKVisionAssignmentItemViewModel With {
                .LKVisionAssignmentItemModel = lServerReply.Model
            }, False)

            Await lVisionAssignmentItemViewModel.InitialiseDataloadAsync

            lReply.ReplyObject = lVisionAssignmentItemViewModel

            ' The item is made current only after its data load has finished.
            Await SetCurrentListItemAsync(lVisionAssignmentItemViewModel)

        End Using

        Return lReply

    End Function

    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "",
                                             Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The list is cleared before the server call, so a failed fetch with ClearList True leaves
        ' the list empty instead of keeping the old items.
        If ClearList Then VmList.Clear()

        Using lProxy As New VisionAssignmentItemProxy(UseMaster, False)

            Dim lServerReply = Await lProxy.VisionAssignmentItemLookupAsync(Predicate)

            ' A failure returns the server reply converted to the common context. On success the
            ' method returns a fresh ServerReplyContext instead of the server reply.
            If lServerReply.Success = False Then Return lServerReply.ToServerReplyContext()

            For Each lModel In lServerReply.ModelList

                Dim lVisionAssignmentItemViewModel As New VisionAssignmentItemViewModel(Me, True, Nothing, New LKVisionAssignmentItemViewModel With {
                    .LKVisionAssignmentItemModel = lModel
                }, False)
                Await lVisionAssignmentItemViewModel.InitialiseDataloadAsync

            Next

        End Using

        ' Of the lookup loaders, only this one refreshes the collection afterwards, and it asks to
        ' keep the current record.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.KeepCurrent)

        Return New ServerReplyContext()

    End Function

    Public Async Function GetLookupByVisionAssignmentAsync(ByVal VisionAssignment As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using lProxy As New VisionAssignmentItemProxy(UseMaster, False)

            Dim lServerReply = Await lProxy.VisionAssignmentItemLookupByVisionAssignmentAsync(VisionAssignment)

            If lServerReply.Success = False Then Return lServerReply.ToServerReplyContext()

            For Each lModel In lServerReply.ModelList

                ' When appending, rows whose VisionAssignmentItem key is already in VmList are
                ' skipped, so repeated calls for the same assignment do not add the same item
                ' twice. Each check scans the whole list, so merging n rows into m items takes
                ' about n times m comparisons.
                If ClearList = False AndAlso VmList.Any(Function(x) x.VisionAssignmentItem = lModel.VisionAssignmentItem) Then
                    Continue For
                End If

                Dim lVisionAssignmentItemViewModel As New VisionAssignmentItemViewModel(Me, True, Nothing, New LKVisionAssignmentItemViewModel With {
                    .LKVisionAssignmentItemModel = lModel
                }, False)
                Await lVisionAssignmentItemViewModel.InitialiseDataloadAsync

            Next

        End Using

        Return New ServerReplyContext()

    End Function

    Public Async Function GetLookupByVisionWorkflowItemAsync(ByVal VisionWorkflowItem As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using lProxy As New VisionAssignmentItemProxy(UseMaster, False)

            Dim lServerReply = Await lProxy.VisionAssignmentItemLookupByVisionWorkflowItemAsync(VisionWorkflowItem)

            If lServerReply.Success = False Then Return lServerReply.ToServerReplyContext()

            For Each lModel In lServerReply.ModelList

                ' Uses the same duplicate skip as the assignment loader, keyed on
                ' VisionAssignmentItem.
                If ClearList = False AndAlso VmList.Any(Function(x) x.VisionAssignmentItem = lModel.VisionAssignmentItem) Then
                    Continue For
                End If

                Dim lVisionAssignmentItemViewModel As New VisionAssignmentItemViewModel(Me, True, Nothing, New LKVisionAssignmentItemViewModel With {
                    .LKVisionAssignmentItemModel = lModel
                }, False)
                Await lVisionAssignmentItemViewModel.InitialiseDataloadAsync

            Next

        End Using

        Return New ServerReplyContext()

    End Function

    Public Async Function GetLookupByVisionAssignmentVisionWorkflowItemAsync(ByVal VisionAssignment As Guid,
                                                                             ByVal VisionWorkflowItem As Guid,
                                                                             Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Using lProxy As New VisionAssignmentItemProxy(UseMaster, False)

            Dim lServerReply = Await lProxy.VisionAssignmentItemLookupByVisionAssignmentVisionWorkflowItemAsync(VisionAssignment, VisionWorkflowItem)

            If lServerReply.Success = False Then Return lServerReply.ToServerReplyContext()

            ' This loop has no key check, so with ClearList False every returned row is added,
            ' including rows whose key is already in the list.
            For Each lModel In lServerReply.ModelList

                Dim lVisionAssignmentItemViewModel As New VisionAssignmentItemViewModel(Me, True, Nothing, New LKVisionAssignmentItemViewModel With {
                    .LKVisionAssignmentItemModel = lModel
                }, False)
                Await lVisionAssignmentItemViewModel.InitialiseDataloadAsync

            Next

        End Using

        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Replaces the whole list with the single requested item, but only when the server succeeds
    ''' and returns a model. A failed or empty reply leaves the current list untouched and is
    ''' returned unchanged.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim lReply As ServerModelReplyContext(Of VisionAssignmentItemModel)

        Using lProxy As New VisionAssignmentItemProxy(UseMaster, False)
            lReply = Await lProxy.GetVisionAssignmentItemModelAsync(ID)
        End Using

        If lReply.Success AndAlso (lReply.Model IsNot Nothing) Then

            VmList.Clear()

            Await (New VisionAssignmentItemViewModel(Me, True, lReply.Model, Nothing, False)).InitialiseDataloadAsync()

            If IsDependancyViewModel = False Then
                ' Outside dependency mode this collection owns its lookups, so they are loaded
                ' here. The result overwrites LookupsLoaded, which therefore stays False after a
                ' failed lookup fetch.
                Me.LookupsLoaded = Await LoadLookupsAsync()
            End If

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

        Return lReply

    End Function

    Public Async Function GetListAsync(ByVal Offset As Integer,
                                       ByVal Take As Integer) As Task(Of ServerReplyContext)

        Using lProxy As New VisionAssignmentItemProxy(UseMaster, False)

            Dim lReply = Await lProxy.GetVisionAssignmentItemModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Offset = 0 is passed as ClearList. The first page (Offset 0, Take 50) replaces the
            ' list, and the next page (Offset 50, Take 50) is appended to it.
            Await LoadListAsync(lReply, Offset = 0)

            Return lReply.ToServerReplyContext()

        End Using

    End Function

    ''' <summary>
    ''' ClearList defaults to False here, unlike the lookup loaders, so by default fetched rows are
    ''' appended to the existing items without any key check.
    ''' </summary>
    Public Async Function GetItemsByVisionAssignmentAsync(ByVal VisionAssignment As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))

        Dim lReply As ServerModelListReplyContext(Of VisionAssignmentItemModel)

        Using lProxy As New VisionAssignmentItemProxy(UseMaster, False)
            lReply = Await lProxy.GetVisionAssignmentItemModelListByVisionAssignmentAsync(VisionAssignment)
        End Using

        Await LoadListAsync(lReply, ClearList)

        ' Lookups load even when the item fetch failed, because LoadListAsync ignores a failed
        ' reply and only the returned reply reports the failure.
        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return lReply

    End Function

    Public Async Function GetItemsByVisionWorkflowItemAsync(ByVal VisionWorkflowItem As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))

        Dim lReply As ServerModelListReplyContext(Of VisionAssignmentItemModel)

        Using lProxy As New VisionAssignmentItemProxy(UseMaster, False)
            lReply = Await lProxy.GetVisionAssignmentItemModelListByVisionWorkflowItemAsync(VisionWorkflowItem)
        End Using

        Await LoadListAsync(lReply, ClearList)

        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return lReply

    End Function

    Public Async Function GetItemsByVisionAssignmentVisionWorkflowItemAsync(ByVal VisionAssignment As Guid,
                                                                            ByVal VisionWorkflowItem As Guid,
                                                                            Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionAssignmentItemModel))

        Dim lReply As ServerModelListReplyContext(Of VisionAssignmentItemModel)

        lReply = Await (New VisionAssignmentItemProxy(UseMaster, False)).GetVisionAssignmentItemModelListByVisionAssignmentVisionWorkflowItemAsync(VisionAssignment, VisionWorkflowItem)

        Await LoadListAsync(lReply, ClearList)

        If IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return lReply

    End Function

    ''' <summary>
    ''' Shared by GetListAsync and the GetItemsBy loaders. A failed reply changes nothing and raises
    ''' no notifications. On success each model becomes a full view model, loaded one after another,
    ''' and both list properties are announced once at the end.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of VisionAssignmentItemModel),
                                         Optional ByVal ClearList As Boolean = True) As Task

        If ServerReply.Success Then

            If ClearList Then
                VmList.Clear()
            End If

            For Each lModel In ServerReply.ModelList

                Await (New VisionAssignmentItemViewModel(Me, True, lModel, Nothing, False)).InitialiseDataloadAsync

            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Merges the given models into VmList by VisionAssignmentItem key: a matching view model
    ''' receives the new ItemModel, and otherwise a new view model is built. Existing items with no
    ''' counterpart in ItemList are left as they are. Each item's linked tables are fetched only
    ''' after its data load has finished.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of VisionAssignmentItemModel)) As Task

        For Each lVisionAssignmentItemModel In ItemList

            Dim lVisionAssignmentItemViewModel = VmList.Where(Function(x) x.VisionAssignmentItem = lVisionAssignmentItemModel.VisionAssignmentItem).FirstOrDefault

            If lVisionAssignmentItemViewModel Is Nothing Then
                lVisionAssignmentItemViewModel = New VisionAssignmentItemViewModel(Me, True, lVisionAssignmentItemModel, Nothing, False)
            Else
                lVisionAssignmentItemViewModel.ItemModel = lVisionAssignmentItemModel
            End If

            Await lVisionAssignmentItemViewModel.InitialiseDataloadAsync

            Await lVisionAssignmentItemViewModel.GetLinkedTablesAsync

        Next

    End Function

#End Region

#Region " Save "

    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        ' ObjectStateAction decides, through IsUpdateRequired, which items count as needing an
        ' update. Any failed step returns its reply at once, so the change acceptance at the end
        ' is not reached and no model has its changes accepted on that call.
        Dim lReply As New ServerReplyContext
        Using lProxy As New VisionAssignmentItemProxy(UseMaster, False)

        '-----------------------------------------------------------------------------------
        'Loop through items and allow further code hooks before the save happens
        '-----------------------------------------------------------------------------------
        For Each lVisionAssignmentItemViewModel In VmList
            ' Runs for every item, changed or not, and the first failure stops the whole save
            ' before anything is sent to the server.
            lReply = Await lVisionAssignmentItemViewModel.BeforeUpdateProcessUserCodeAsync()
            If lReply.Success = False Then Return lReply
        Next

        '-----------------------------------------------------------------------------------
        'Loop through items and allow further code hooks before the save happens
        'This step is to check each record and prevent the save if necessary
        '-----------------------------------------------------------------------------------
        For Each lVisionAssignmentItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ' Only items that would be saved under ObjectStateAction get this check, so any one
            ' item's hook can stop the save of the whole list.
            lReply = Await lVisionAssignmentItemViewModel.BeforeUpdateUserCodeAsync()
            If lReply.Success = False Then Return lReply
        Next

        '-----------------------------------------------------------------------------------
        'Save the main list
        '-----------------------------------------------------------------------------------
        Dim lModelList = (From lVisionAssignmentItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                          Select lVisionAssignmentItemViewModel.ItemModel).ToList()

        ' When nothing needs saving, the server calls, after-update hooks and progress step are
        ' skipped, but the final process hooks and the change acceptance below still run.
        If lModelList.Count > 0 Then

            ' All changed models go to the server in a single call rather than one call per item.
            lReply = Await lProxy.UpdateVisionAssignmentItemModelListAsync(lModelList)
            If lReply.Success = False Then Return lReply

            '-----------------------------------------------------------------------------------
            'Refresh the linked lookup items
            '-----------------------------------------------------------------------------------
            If lReply.Success Then
                Dim lLink As ServerLKModelReplyContext(Of LKVisionAssignmentItemModel)
                For Each lItem In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    ' Each added or modified item is re-read separately after the save, so its
                    ' lookup model matches the server. A failed or empty lookup reply is ignored
                    ' and the old lookup model stays in place.
                    lLink = Await lProxy.VisionAssignmentItemLookupItemAsync(lItem.VisionAssignmentItem)
                    If lLink.Success AndAlso lItem.LKVisionAssignmentItemViewModel IsNot Nothing AndAlso (lLink.Model IsNot Nothing) Then
                        lItem.LKVisionAssignmentItemViewModel.LKVisionAssignmentItemModel = lLink.Model
                    End If
                Next
            Else
                Return lReply
            End If

            '-----------------------------------------------------------------------------------
            'Save the Dependant List
            '-----------------------------------------------------------------------------------
            Dim lAddedList As New List(Of VisionAssignmentItemModel)
            Dim lDeletedList As New List(Of Guid)
            For Each lItem In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Only items whose lookup view model has ModifyProperties set take part in the
                ' sync calls. Added or modified items are copied field by field into new models,
                ' and deleted items contribute only their key.
                If lItem.LKVisionAssignmentItemViewModel IsNot Nothing AndAlso lItem.LKVisionAssignmentItemViewModel.ModifyProperties Then
                    If lItem.ItemModel.IsAddedOrModified Then
                        lAddedList.Add(New VisionAssignmentItemModel() With {
                            .VisionAssignmentItem = lItem.VisionAssignmentItem,
                            .VisionAssignment = lItem.VisionAssignment,
                            .VisionWorkflowItem = lItem.VisionWorkflowItem,
                            .TortenixFormXML = lItem.TortenixFormXML,
                            .Venue = lItem.Venue,
                            .Complete = lItem.Complete,
                            .AssignmentDate = lItem.AssignmentDate
                        })
                    ElseIf lItem.ItemModelBase.IsDeleted Then
                        lDeletedList.Add(lItem.VisionAssignmentItem)
                    End If
                End If
            Next

            If lAddedList.Count > 0 Then
                ' Added or modified rows and deleted keys are sent in at most two more calls, each
                ' made only when its list is not empty.
                lReply = Await lProxy.UpdateVisionAssignmentItemListToSyncAsync(True, lAddedList)
                If lReply.Success = False Then Return lReply
            End If

            If lDeletedList.Count > 0 Then
                lReply = Await lProxy.DeleteVisionAssignmentItemListToSyncAsync(True, lDeletedList)
                If lReply.Success = False Then Return lReply
            End If

            '-----------------------------------------------------------------------------------
            'Allow further code hooks once the SQL update has been done on each record
            '-----------------------------------------------------------------------------------
            For Each lVisionAssignmentItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ' After-update hooks run only for items whose model reports that it was added,
                ' modified or deleted.
                lReply = Await lVisionAssignmentItemViewModel.AfterUpdateUserCodeAsync()
                If lReply.Success = False Then Return lReply
            Next

            '-----------------------------------------------------------------------------------
            'Increment the progress bar when saving if necessary
            '-----------------------------------------------------------------------------------
            If RootViewModel IsNot Nothing Then
                ' The progress counter moves by one for each list save, not for each item.
                RootViewModel.UpdateProgress += 1
            End If

        End If

        '-----------------------------------------------------------------------------------
        'Call this last code hook for all records
        '-----------------------------------------------------------------------------------
        For Each lVisionAssignmentItemViewModel In VmList
            ' This hook runs for every item, even when nothing was saved. On failure the item is
            ' marked unmodified before the reply is returned, and the change acceptance below is
            ' skipped.
            lReply = Await lVisionAssignmentItemViewModel.AfterUpdateProcessUserCodeAsync()
            If lReply.Success = False Then
                lVisionAssignmentItemViewModel.Modified = False
                Return lReply
            End If
        Next

        '-----------------------------------------------------------------------------------
        'Accept the changes on the updated records and remove the deleted ones
        '-----------------------------------------------------------------------------------
        For Each lVisionAssignmentItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()
            ' The ToList snapshot allows view models to be removed from VmList inside the loop. An
            ' item whose state is still Deleted after accepting its changes is removed, and all
            ' other items stay in the list.
            lVisionAssignmentItemViewModel.ItemModel.AcceptAllChanges()
            If lVisionAssignmentItemViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(lVisionAssignmentItemViewModel)
            End If
        Next

        ' With an empty list this is the context created at the start; otherwise it is the reply
        ' from the last hook that ran.
        Return lReply

        End Using

    End Function

#End Region

    ''' <summary>
    ''' Returns at once if lookups are already loaded. In dependency mode no fetch is made and the
    ''' flag is simply set, because the lookup properties then read from the parent.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If LookupsLoaded Then
            Return True
        End If

        If IsDependancyViewModel = False Then

            Dim lReply = Await (New VisionWorkflowItemProxy(UseMaster, False)).VisionWorkflowItemLookupAsync("")
            Dim lResult As New List(Of LKVisionWorkflowItemViewModel)
            If lReply.Success Then
                For Each lModel In lReply.ModelList
                    lResult.Add(New LKVisionWorkflowItemViewModel With {
                      .LKVisionWorkflowItemModel = lModel
                    })
                Next
                VisionWorkflowItemLK = lResult
            Else
                ' A failed fetch leaves an empty list and returns False below without setting the
                ' flag, so a later call fetches again.
                VisionWorkflowItemLK = New List(Of LKVisionWorkflowItemViewModel)
            End If
            ' These notifications are raised after both success and failure, including the one for
            ' VisionWorkflowItem_DisplayName, so bindings re-read the new list.
            RaisePropertyChanged("AvailableVisionWorkflowItemLK")
            RaisePropertyChanged("VisionWorkflowItemLK")
            RaisePropertyChanged("VisionWorkflowItem_DisplayName")
            If Not lReply.Success Then Return False

        End If

        LookupsLoaded = True

        Return True

    End Function

End Class
