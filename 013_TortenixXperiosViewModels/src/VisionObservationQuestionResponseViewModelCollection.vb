' Loads, caches and saves a list of vision observation question response view models through
' VisionObservationQuestionResponseProxy, and supplies column labels and lookup lists for the
' category response and question keys. Lookup-style methods build each item from a lightweight LK
' model, while the GetItem/GetList family builds items from full models through LoadListAsync.
' UpdateListAsync runs user-code hooks around a bulk save, refreshes lookup models for saved
' items, then accepts changes and drops deleted items. In dependency mode the lookup lists come
' from ParentViewModel by property name, and LoadLookupsAsync skips fetching; otherwise this
' collection fetches and caches them once, guarded by LookupsLoaded.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class VisionObservationQuestionResponseViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionObservationQuestionResponseViewModel)

    ''' <summary>
    ''' Stores the root, parent and dependency flag on the base class, marks the collection as not
    ''' complex, and calls InitialiseViewModel last, so whatever it reads of these values is already
    ''' set. IsDependancyViewModel defaults to True, which makes the lookup properties read from
    ''' ParentViewModel.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.SetRootViewModel(RootViewModel)
        MyBase.ParentViewModel = ParentViewModel
        MyBase.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Each label property returns the text UserGetLabelDsc leaves in strColName when it reports
    ''' True. Otherwise it falls back to the language string for the same key, with the English
    ''' default given as the second argument.
    ''' </summary>
    Public ReadOnly Property Notes_ColLabel As String
        Get
            Dim strColName As String = ""
            If (UserGetLabelDsc("Notes", strColName) = False) Then
                strColName = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return strColName
        End Get
    End Property
    Public ReadOnly Property SelectedAnswer_ColLabel As String
        Get
            Dim strColName As String = ""
            If (UserGetLabelDsc("SelectedAnswer", strColName) = False) Then
                strColName = XperiosLanguage.GetLanguageString("SelectedAnswer", "Selected Answer")
            End If
            Return strColName
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_ColLabel As String
        Get
            Dim strColName As String = ""
            If (UserGetLabelDsc("VisionObservationCategoryResponse", strColName) = False) Then
                strColName = XperiosLanguage.GetLanguageString("VisionObservationCategoryResponse", "Vision Observation Category Response")
            End If
            Return strColName
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestion_ColLabel As String
        Get
            Dim strColName As String = ""
            If (UserGetLabelDsc("VisionObservationQuestion", strColName) = False) Then
                strColName = XperiosLanguage.GetLanguageString("VisionObservationQuestion", "Vision Observation Question")
            End If
            Return strColName
        End Get
    End Property
    Public ReadOnly Property VisionObservationQuestionResponse_ColLabel As String
        Get
            Dim strColName As String = ""
            If (UserGetLabelDsc("VisionObservationQuestionResponse", strColName) = False) Then
                strColName = XperiosLanguage.GetLanguageString("VisionObservationQuestionResponse", "Vision Observation Question Response")
            End If
            Return strColName
        End Get
    End Property

    ''' <summary>
    ''' Adds exactly one to the root's UpdateStages when any item has a model that is added,
    ''' modified or deleted, however many such items there are. For example, with three items of
    ''' which two are modified, the count is 2, which is not 0, so UpdateStages rises by 1. Nothing
    ''' happens without a root view model.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If (MyBase.RootViewModel IsNot Nothing) Then
            If (VmList.
                Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).
                Count <> 0) Then
                MyBase.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#Region "VisionObservationCategoryResponse"
    ''' <summary>
    ''' Holds the category response lookup that LoadLookupsAsync fetches when the collection is not
    ''' a dependency; in dependency mode the getter ignores this field.
    ''' </summary>
    Private m_VisionObservationCategoryResponseLK As List(Of LKVisionObservationCategoryResponseViewModel)

    ''' <summary>
    ''' In dependency mode the getter reads the parent's list through GetValue with this property's
    ''' name, so the setter's value is then never returned. Otherwise the locally cached list is
    ''' returned, and it is Nothing until LoadLookupsAsync or a caller assigns it.
    ''' </summary>
    Public Property VisionObservationCategoryResponseLK As List(Of LKVisionObservationCategoryResponseViewModel)
        Get
            If (MyBase.IsDependancyViewModel = True) Then
                Return MyBase.ParentViewModel.GetValue(Of List(Of LKVisionObservationCategoryResponseViewModel))("VisionObservationCategoryResponseLK")
            Else
                Return m_VisionObservationCategoryResponseLK
            End If
        End Get
        Set(value As List(Of LKVisionObservationCategoryResponseViewModel))
            m_VisionObservationCategoryResponseLK = value
        End Set
    End Property

    ''' <summary>
    ''' Either the parent's already filtered list or, standalone, the cached lookup passed through
    ''' FilterLookup under the "VisionObservationCategoryResponse" column key.
    ''' </summary>
    Public ReadOnly Property AvailableVisionObservationCategoryResponseLK As List(Of LKVisionObservationCategoryResponseViewModel)
        Get
            If (MyBase.IsDependancyViewModel = True) Then
                Return MyBase.ParentViewModel.GetValue(Of List(Of LKVisionObservationCategoryResponseViewModel))("AvailableVisionObservationCategoryResponseLK")
            Else
                Return FilterLookup(Of LKVisionObservationCategoryResponseViewModel)("VisionObservationCategoryResponse", VisionObservationCategoryResponseLK)
            End If
        End Get
    End Property
#End Region
#Region "VisionObservationQuestion"
    ''' <summary>
    ''' Cached question lookup, used the same way as the category response cache above.
    ''' </summary>
    Private m_VisionObservationQuestionLK As List(Of LKVisionObservationQuestionViewModel)

    Public Property VisionObservationQuestionLK As List(Of LKVisionObservationQuestionViewModel)
        Get
            If (MyBase.IsDependancyViewModel = True) Then
                Return MyBase.ParentViewModel.GetValue(Of List(Of LKVisionObservationQuestionViewModel))("VisionObservationQuestionLK")
            Else
                Return m_VisionObservationQuestionLK
            End If
        End Get
        Set(value As List(Of LKVisionObservationQuestionViewModel))
            m_VisionObservationQuestionLK = value
        End Set
    End Property

    ''' <summary>
    ''' Same dependency split as the category response lookup, filtering under the
    ''' "VisionObservationQuestion" column key.
    ''' </summary>
    Public ReadOnly Property AvailableVisionObservationQuestionLK As List(Of LKVisionObservationQuestionViewModel)
        Get
            If (MyBase.IsDependancyViewModel = True) Then
                Return MyBase.ParentViewModel.GetValue(Of List(Of LKVisionObservationQuestionViewModel))("AvailableVisionObservationQuestionLK")
            Else
                Return FilterLookup(Of LKVisionObservationQuestionViewModel)("VisionObservationQuestion", VisionObservationQuestionLK)
            End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Fetches a single LK model by ID, wraps it in a new item view model (with no full model),
    ''' loads it, and makes it the current list item. On a failed server reply the error context is
    ''' copied into the reply with an empty message and no item is created.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of VisionObservationQuestionResponseViewModel))
        Dim objReply As New ServerObjectReplyContext(Of VisionObservationQuestionResponseViewModel)

        Using objProxy As New VisionObservationQuestionResponseProxy(MyBase.UseMaster, False)
            Dim objServerReply As ServerLKModelReplyContext(Of LKVisionObservationQuestionResponseModel) = Await objProxy.VisionObservationQuestionResponseLookupItemAsync(ID)
            If (objServerReply.Success = False) Then
                objReply.SetError(objServerReply.ErrorContext, "")
                Return objReply
            End If
            ' Passing Nothing for the full model and an LK wrapper instead builds a lookup-only
            ' item.
            Dim objVm As New VisionObservationQuestionResponseViewModel(Me, True, Nothing,
                                                                        New LKVisionObservationQuestionResponseViewModel() With {.LKVisionObservationQuestionResponseModel = objServerReply.Model}, False)
            Await objVm.InitialiseDataloadAsync()
            objReply.ReplyObject = objVm
            Await SetCurrentListItemAsync(objVm)
        End Using

        Return objReply
    End Function
    ''' <summary>
    ''' Clears first when ClearList is True, so a failed request then leaves the list empty.
    ''' Predicate is passed straight to the proxy, with an empty string as default.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList = True) Then
            VmList.Clear()
        End If
        Using objProxy As New VisionObservationQuestionResponseProxy(MyBase.UseMaster, False)
            Dim objServerReply As ServerLKModelListReplyContext(Of LKVisionObservationQuestionResponseModel) = Await objProxy.VisionObservationQuestionResponseLookupAsync(Predicate)
            If (objServerReply.Success = False) Then
                Return objServerReply.ToServerReplyContext
            End If

            For Each lkModel In objServerReply.ModelList
                ' The constructed view model is not added to VmList here; it is given Me as its
                ' owner, and only its data load is awaited. Items load one at a time in server
                ' order.
                Await (New VisionObservationQuestionResponseViewModel(Me, True, Nothing,
                                                                     New LKVisionObservationQuestionResponseViewModel() With {.LKVisionObservationQuestionResponseModel = lkModel}, False)).InitialiseDataloadAsync()
            Next
        End Using
        ' Only this lookup method calls RefreshCollectionList afterwards, with the full-list
        ' refresh option.
        RefreshCollectionList(SetCurrentRecordEnum.RefreshFullList)
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Loads LK items for one category response key. When appending (ClearList False), rows whose
    ''' VisionObservationQuestionResponse key already matches an item in VmList are skipped, so
    ''' repeated calls for the same key do not duplicate items.
    ''' </summary>
    Public Async Function GetLookupByVisionObservationCategoryResponseAsync(ByVal VisionObservationCategoryResponse As Guid,
                                                                            Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList = True) Then
            VmList.Clear()
        End If
        Using objProxy As New VisionObservationQuestionResponseProxy(MyBase.UseMaster, False)
            Dim objServerReply As ServerLKModelListReplyContext(Of LKVisionObservationQuestionResponseModel) = Await objProxy.VisionObservationQuestionResponseLookupByVisionObservationCategoryResponseAsync(VisionObservationCategoryResponse)
            If (objServerReply.Success = False) Then
                Return objServerReply.ToServerReplyContext
            End If

            For Each lkModel In objServerReply.ModelList
                ' The duplicate check runs only when the list was not cleared, since a cleared
                ' list cannot already hold the key.
                If (ClearList = False AndAlso VmList.Any(Function(x) x.VisionObservationQuestionResponse = lkModel.VisionObservationQuestionResponse)) Then
                    Continue For
                End If
                Await (New VisionObservationQuestionResponseViewModel(Me, True, Nothing,
                                                                     New LKVisionObservationQuestionResponseViewModel() With {.LKVisionObservationQuestionResponseModel = lkModel}, False)).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Same flow as the category response lookup, filtered by question key instead, with the same
    ''' skip of already-present keys when appending.
    ''' </summary>
    Public Async Function GetLookupByVisionObservationQuestionAsync(ByVal VisionObservationQuestion As Guid,
                                                                    Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList = True) Then
            VmList.Clear()
        End If
        Using objProxy As New VisionObservationQuestionResponseProxy(MyBase.UseMaster, False)
            Dim objServerReply As ServerLKModelListReplyContext(Of LKVisionObservationQuestionResponseModel) = Await objProxy.VisionObservationQuestionResponseLookupByVisionObservationQuestionAsync(VisionObservationQuestion)
            If (objServerReply.Success = False) Then
                Return objServerReply.ToServerReplyContext
            End If

            For Each lkModel In objServerReply.ModelList
                If (ClearList = False AndAlso VmList.Any(Function(x) x.VisionObservationQuestionResponse = lkModel.VisionObservationQuestionResponse)) Then
                    Continue For
                End If
                Await (New VisionObservationQuestionResponseViewModel(Me, True, Nothing,
                                                                     New LKVisionObservationQuestionResponseViewModel() With {.LKVisionObservationQuestionResponseModel = lkModel}, False)).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Filters by both category response and question keys. Results are appended as returned, with
    ''' no check against items already in VmList.
    ''' </summary>
    Public Async Function GetLookupByVisionObservationCategoryResponseVisionObservationQuestionAsync(ByVal VisionObservationCategoryResponse As Guid,
                                                                                                     ByVal VisionObservationQuestion As Guid,
                                                                                                     Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If (ClearList = True) Then
            VmList.Clear()
        End If
        Using objProxy As New VisionObservationQuestionResponseProxy(MyBase.UseMaster, False)
            Dim objServerReply As ServerLKModelListReplyContext(Of LKVisionObservationQuestionResponseModel) = Await objProxy.VisionObservationQuestionResponseLookupByVisionObservationCategoryResponseVisionObservationQuestionAsync(VisionObservationCategoryResponse, VisionObservationQuestion)
            If (objServerReply.Success = False) Then
                Return objServerReply.ToServerReplyContext
            End If

            For Each lkModel In objServerReply.ModelList
                Await (New VisionObservationQuestionResponseViewModel(Me, True, Nothing,
                                                                     New LKVisionObservationQuestionResponseViewModel() With {.LKVisionObservationQuestionResponseModel = lkModel}, False)).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The proxy is disposed before the reply is examined. VmList is cleared and rebuilt only when
    ''' the reply succeeds and carries a model, so a failed or empty fetch leaves the current list
    ''' as it was. The server reply is returned either way.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim objServerReply As ServerModelReplyContext(Of VisionObservationQuestionResponseModel)
        Using objProxy As New VisionObservationQuestionResponseProxy(MyBase.UseMaster, False)
            objServerReply = Await objProxy.GetVisionObservationQuestionResponseModelAsync(ID)
        End Using
        If (objServerReply.Success = True AndAlso objServerReply.Model IsNot Nothing) Then
            VmList.Clear()
            Await (New VisionObservationQuestionResponseViewModel(Me, True, objServerReply.Model, Nothing, False)).InitialiseDataloadAsync()

            If (MyBase.IsDependancyViewModel = False) Then
                ' Standalone collections also load their lookups here, and the result is stored in
                ' LookupsLoaded.
                MyBase.LookupsLoaded = Await LoadLookupsAsync()
            End If
            ' Raises change notices for both lists, since replacing items affects the filtered
            ' view too.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        Return objServerReply
    End Function
    ''' <summary>
    ''' Pages through full models, honouring the global IncludeArchive setting. Only the first page
    ''' (Offset 0) clears the list: Offset 0 with Take 50 replaces the contents, and a later call
    ''' with Offset 50 appends the next 50.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Using objProxy As New VisionObservationQuestionResponseProxy(MyBase.UseMaster, False)
            Dim objServerReply As ServerModelListReplyContext(Of VisionObservationQuestionResponseModel) = Await objProxy.GetVisionObservationQuestionResponseModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await LoadListAsync(objServerReply, (Offset = 0))
            Return objServerReply.ToServerReplyContext
        End Using
    End Function
    ''' <summary>
    ''' ClearList defaults to False here, unlike the lookup methods, so results are appended unless
    ''' asked otherwise. LoadListAsync ignores a failed reply, but standalone lookups are still
    ''' loaded; the raw server reply is returned for the caller to inspect.
    ''' </summary>
    Public Async Function GetItemsByVisionObservationCategoryResponseAsync(ByVal VisionObservationCategoryResponse As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Dim objServerReply As ServerModelListReplyContext(Of VisionObservationQuestionResponseModel)
        Using objProxy As New VisionObservationQuestionResponseProxy(MyBase.UseMaster, False)
            objServerReply = Await objProxy.GetVisionObservationQuestionResponseModelListByVisionObservationCategoryResponseAsync(VisionObservationCategoryResponse)
        End Using
        Await LoadListAsync(objServerReply, ClearList)
        If (MyBase.IsDependancyViewModel = False) Then
            MyBase.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return objServerReply
    End Function
    ''' <summary>
    ''' Question-keyed variant of the category response fetch, with the same append default and
    ''' lookup loading.
    ''' </summary>
    Public Async Function GetItemsByVisionObservationQuestionAsync(ByVal VisionObservationQuestion As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Dim objServerReply As ServerModelListReplyContext(Of VisionObservationQuestionResponseModel)
        Using objProxy As New VisionObservationQuestionResponseProxy(MyBase.UseMaster, False)
            objServerReply = Await objProxy.GetVisionObservationQuestionResponseModelListByVisionObservationQuestionAsync(VisionObservationQuestion)
        End Using
        Await LoadListAsync(objServerReply, ClearList)
        If (MyBase.IsDependancyViewModel = False) Then
            MyBase.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return objServerReply
    End Function
    ''' <summary>
    ''' Fetches full models matching both keys, with the same append default and lookup loading as
    ''' the single-key variants.
    ''' </summary>
    Public Async Function GetItemsByVisionObservationCategoryResponseVisionObservationQuestionAsync(ByVal VisionObservationCategoryResponse As Guid,
                                                                                                    ByVal VisionObservationQuestion As Guid,
                                                                                                    Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of VisionObservationQuestionResponseModel))
        Dim objServerReply As ServerModelListReplyContext(Of VisionObservationQuestionResponseModel)
        Using objProxy As New VisionObservationQuestionResponseProxy(MyBase.UseMaster, False)
            objServerReply = Await objProxy.GetVisionObservationQuestionResponseModelListByVisionObservationCategoryResponseVisionObservationQuestionAsync(VisionObservationCategoryResponse, VisionObservationQuestion)
        End Using
        Await LoadListAsync(objServerReply, ClearList)
        If (MyBase.IsDependancyViewModel = False) Then
            MyBase.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return objServerReply
    End Function
    ''' <summary>
    ''' Shared loader for full-model replies. On failure it does nothing, leaving VmList and its
    ''' notifications untouched; on success it optionally clears, loads each model into a new view
    ''' model in order, then raises both list change notices.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of VisionObservationQuestionResponseModel),
                                         Optional ByVal ClearList As Boolean = True) As Task
        If (ServerReply.Success = True) Then
            If (ClearList = True) Then
                VmList.Clear()
            End If
            For Each objModel In ServerReply.ModelList
                Await (New VisionObservationQuestionResponseViewModel(Me, True, objModel, Nothing, False)).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

#Region "UserCode"
    ''' <summary>
    ''' Merges a supplied model list into the collection by VisionObservationQuestionResponse key. A
    ''' matching item keeps its view model instance and only has its ItemModel replaced, while an
    ''' unmatched key gets a new view model. Items already in VmList but absent from ItemList are
    ''' left alone. Every merged item is reloaded and then has its linked tables fetched, one item
    ''' at a time.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of VisionObservationQuestionResponseModel)) As Task
        Dim vm As VisionObservationQuestionResponseViewModel

        For Each objModel In ItemList
            vm = VmList.Where(Function(x) x.VisionObservationQuestionResponse = objModel.VisionObservationQuestionResponse).FirstOrDefault
            If (vm Is Nothing) Then
                vm = New VisionObservationQuestionResponseViewModel(Me, True, objModel, Nothing, False)
            Else
                vm.ItemModel = objModel
            End If
            Await vm.InitialiseDataloadAsync()

            'BEGIN_USER_CODE user defined code for additional loads on child objects (Collection..)

            'END_USER_CODE
            Await vm.GetLinkedTablesAsync
        Next
    End Function
#End Region


    ''' <summary>
    ''' Saves every item whose model needs an update under ObjectStateAction. The first failing
    ''' reply from any step stops the process and is returned, and the Using block disposes the
    ''' proxy on each early return. The order is: pre-process hooks on all items, pre-update hooks
    ''' on items to update, bulk save, lookup refresh, sync calls, post-update hooks, progress
    ''' increment, post-process hooks on all items, then acceptance of changes.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.IncludeAllEdited) As Task(Of ServerReplyContext)
        Dim objReply As New ServerReplyContext
        Using objProxy As New VisionObservationQuestionResponseProxy(MyBase.UseMaster, False)
        Dim lstAddedOrModified As New List(Of VisionObservationQuestionResponseModel)
        Dim lstDeleted As New List(Of Guid)

        ' The process-level hook runs for every item, edited or not, before anything is selected
        ' for saving.
        For Each objVm In VmList
            objReply = Await objVm.BeforeUpdateProcessUserCodeAsync
            If (objReply.Success = False) Then
                Return objReply
            End If
        Next

        For Each objVm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            objReply = Await objVm.BeforeUpdateUserCodeAsync
            If (objReply.Success = False) Then
                Return objReply
            End If
        Next

        ' Selects the same items as the loop above, but collects their ItemModel for the bulk
        ' save. When nothing needs saving, the whole save block is skipped and only the
        ' post-process hooks and change acceptance run.
        Dim lstModel = VmList.Where(Function(VisionObservationQuestionResponseViewModel) VisionObservationQuestionResponseViewModel.ItemModelBase IsNot Nothing AndAlso VisionObservationQuestionResponseViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(VisionObservationQuestionResponseViewModel) VisionObservationQuestionResponseViewModel.ItemModel).ToList
        If (lstModel.Count > 0) Then
            objReply = Await objProxy.UpdateVisionObservationQuestionResponseModelListAsync(lstModel)
            If (objReply.Success = False) Then
                Return objReply
            End If
            If (objReply.Success = True) Then
                ' After a successful save, each added or modified item re-reads its LK model from
                ' the server so its lookup display matches the stored row. The LK model is
                ' replaced only when the item already has an LK wrapper and the reply carries a
                ' model; a failed re-read is ignored.
                For Each objVm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim objLKReply As ServerLKModelReplyContext(Of LKVisionObservationQuestionResponseModel) = Await objProxy.VisionObservationQuestionResponseLookupItemAsync(objVm.VisionObservationQuestionResponse)
                    If (objLKReply.Success = True AndAlso objVm.LKVisionObservationQuestionResponseViewModel IsNot Nothing AndAlso objLKReply.Model IsNot Nothing) Then
                        objVm.LKVisionObservationQuestionResponseViewModel.LKVisionObservationQuestionResponseModel = objLKReply.Model
                    End If
                Next
            Else
                Return objReply
            End If

            'User Code:
            For Each objVm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                'Loop through all selected items and if the linked tables' items have been deleted, then add them to the list of deleted items to send to the API.
                If (objVm.LKVisionObservationQuestionResponseViewModel IsNot Nothing AndAlso objVm.LKVisionObservationQuestionResponseViewModel.ModifyProperties) Then
                    ' Builds a fresh model carrying only the key, the two foreign keys,
                    ' SelectedAnswer and Notes, read from the view model's properties, for the
                    ' sync call. Deleted items contribute only their key.
                    If (objVm.ItemModel.IsAddedOrModified = True) Then
                        Dim tmpModel As New VisionObservationQuestionResponseModel
                        tmpModel.VisionObservationQuestionResponse = objVm.VisionObservationQuestionResponse
                        tmpModel.VisionObservationCategoryResponse = objVm.VisionObservationCategoryResponse
                        tmpModel.VisionObservationQuestion = objVm.VisionObservationQuestion
                        tmpModel.SelectedAnswer = objVm.SelectedAnswer
                        tmpModel.Notes = objVm.Notes
                        lstAddedOrModified.Add(tmpModel)
                    ElseIf (objVm.ItemModelBase.IsDeleted = True) Then
                        lstDeleted.Add(objVm.VisionObservationQuestionResponse)
                    End If
                End If
            Next

            ' Each sync call is made only when its list is non-empty, and the added/modified list
            ' is sent before the deletions.
            If (lstAddedOrModified.Count > 0) Then
                objReply = Await objProxy.UpdateVisionObservationQuestionResponseListToSyncAsync(True, lstAddedOrModified)
                If (objReply.Success = False) Then
                    Return objReply
                End If
            End If

            If (lstDeleted.Count > 0) Then
                objReply = Await objProxy.DeleteVisionObservationQuestionResponseListToSyncAsync(True, lstDeleted)
                If (objReply.Success = False) Then
                    Return objReply
                End If
            End If

            ' The post-update hook uses the Was... state, so it reaches items that the save just
            ' handled, including deletions.
            For Each objVm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                objReply = Await objVm.AfterUpdateUserCodeAsync
                If (objReply.Success = False) Then
                    Return objReply
                End If
            Next

            ' UpdateProgress rises by one per successful save call, not per item saved.
            If (MyBase.RootViewModel IsNot Nothing) Then
                MyBase.RootViewModel.UpdateProgress += 1
            End If
        End If

        ' On a failing post-process hook, that item's Modified flag is cleared before the reply is
        ' returned, and later items skip their hooks.
        For Each objVm In VmList
            objReply = Await objVm.AfterUpdateProcessUserCodeAsync
            If (objReply.Success = False) Then
                objVm.Modified = False
                Return objReply
            End If
        Next

        ' ToList snapshots the selection so that removing deleted items from VmList inside the
        ' loop does not alter the sequence being enumerated. The Deleted check follows
        ' AcceptAllChanges, so removal relies on ObjectState still reading Deleted afterwards.
        For Each objVm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            objVm.ItemModel.AcceptAllChanges()
            If (objVm.ItemModel.ObjectState = ObjectStateEnum.Deleted) Then
                VmList.Remove(objVm)
            End If
        Next
        End Using

        Return objReply
    End Function

#Region "Lookups"
    ''' <summary>
    ''' Runs at most once per collection because of the LookupsLoaded guard. In dependency mode it
    ''' fetches nothing, since the lookup properties read from the parent, yet still marks lookups
    ''' as loaded. It always returns True, and callers store that in LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If (MyBase.LookupsLoaded = False) Then
            If (MyBase.IsDependancyViewModel = False) Then
                'Perform construction of LookupsAssociatedList here:

                Dim objCategoryResponseReply As ServerLKModelListReplyContext(Of LKVisionObservationCategoryResponseModel) = Await (New VisionObservationCategoryResponseProxy(MyBase.UseMaster, False)).VisionObservationCategoryResponseLookupAsync("")
                Dim lstCategoryResponseModels As New List(Of LKVisionObservationCategoryResponseViewModel)
                If (objCategoryResponseReply.Success = True) Then

                    For Each objModel In objCategoryResponseReply.ModelList
                        lstCategoryResponseModels.Add(New LKVisionObservationCategoryResponseViewModel() With {.LKVisionObservationCategoryResponseModel = objModel})
                    Next
                    Me.VisionObservationCategoryResponseLK = lstCategoryResponseModels
                Else
                    Me.VisionObservationCategoryResponseLK = New List(Of LKVisionObservationCategoryResponseViewModel)
                End If
                ' Notifies bindings that the filtered list and the display name built on it may
                ' have changed now that the cache is filled.
                RaisePropertyChanged("AvailableVisionObservationCategoryResponseLK")
                RaisePropertyChanged("VisionObservationCategoryResponse_DisplayName")

                ' Same pattern for questions: fetch all, wrap each LK model, fall back to an empty
                ' list on failure, then raise the matching notices.
                Dim objQuestionReply As ServerLKModelListReplyContext(Of LKVisionObservationQuestionModel) = Await (New VisionObservationQuestionProxy(MyBase.UseMaster, False)).VisionObservationQuestionLookupAsync("")
                Dim lstQuestionModels As New List(Of LKVisionObservationQuestionViewModel)
                If (objQuestionReply.Success = True) Then

                    For Each objModel In objQuestionReply.ModelList
                        lstQuestionModels.Add(New LKVisionObservationQuestionViewModel() With {.LKVisionObservationQuestionModel = objModel})
                    Next
                    Me.VisionObservationQuestionLK = lstQuestionModels
                Else
                    Me.VisionObservationQuestionLK = New List(Of LKVisionObservationQuestionViewModel)
                End If
                RaisePropertyChanged("AvailableVisionObservationQuestionLK")
                RaisePropertyChanged("VisionObservationQuestion_DisplayName")
            End If
            ' Set whether or not either fetch succeeded, so a failed lookup is not retried by
            ' later calls.
            MyBase.LookupsLoaded = True
        End If

        Return True
    End Function
#End Region

End Class
