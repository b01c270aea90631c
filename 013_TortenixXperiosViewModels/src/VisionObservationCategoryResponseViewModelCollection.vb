Imports Tortenix.Xperios.Core
Public Class VisionObservationCategoryResponseViewModelCollection
    Inherits ListBaseViewModelCollection(Of VisionObservationCategoryResponseViewModel)


    'This region contains code to support Required Properties and Lookups

#Region "Required Property and Lookup Code"


    ''' <summary>
    ''' The root view model is set before InitialiseViewModel runs. IsDependancyViewModel defaults
    ''' to True, so by default lookups are read from the parent.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()
        MyBase.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False

        Me.InitialiseViewModel()
    End Sub

#Region "Label Properties"
    Public ReadOnly Property NoOfQuestionsAnswered_ColLabel As String
        Get
            Dim RetValue As String = ""
            ' A label defined by the user takes precedence. Otherwise the language string under
            ' the same key is used, with the English text as its default.
            If UserGetLabelDsc("NoOfQuestionsAnswered", RetValue) = False Then
                RetValue = XperiosLanguage.GetLanguageString("NoOfQuestionsAnswered", "No Of Questions Answered")
            End If
            Return RetValue
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategory_ColLabel As String
        Get
            Dim RetValue As String = ""
            If UserGetLabelDsc("VisionObservationCategory", RetValue) = False Then
                RetValue = XperiosLanguage.GetLanguageString("VisionObservationCategory", "Vision Observation Category")
            End If
            Return RetValue
        End Get
    End Property
    Public ReadOnly Property VisionObservationCategoryResponse_ColLabel As String
        Get
            Dim RetValue As String = ""
            If UserGetLabelDsc("VisionObservationCategoryResponse", RetValue) = False Then
                RetValue = XperiosLanguage.GetLanguageString("VisionObservationCategoryResponse", "Vision Observation Category Response")
            End If
            Return RetValue
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionResponse_ColLabel As String
        Get
            Dim RetValue As String = ""
            If UserGetLabelDsc("VisionObservationSectionResponse", RetValue) = False Then
                RetValue = XperiosLanguage.GetLanguageString("VisionObservationSectionResponse", "Vision Observation Section Response")
            End If
            Return RetValue
        End Get
    End Property
#End Region

#Region "Progress Update Methods"
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            ' At most one stage is added for the whole collection, whatever the number of changed
            ' items. Items with no ItemModelBase are not counted.
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub
#End Region

#End Region

#Region "Dependency View Model LookupList Properties"
    Private m_VisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)
    Public Property VisionObservationCategoryLK As List(Of LKVisionObservationCategoryViewModel)
        Get
            ' A dependent collection reads the parent's property by name through GetValue, so the
            ' parent must expose a property of exactly this name and type. Values set here are
            ' only seen when the collection is not dependent.
            If Me.IsDependancyViewModel Then
                Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKVisionObservationCategoryViewModel))("VisionObservationCategoryLK")
            Else
                Return m_VisionObservationCategoryLK
            End If
        End Get
        Set
            m_VisionObservationCategoryLK = Value
        End Set
    End Property
    Public ReadOnly Property AvailableVisionObservationCategoryLK() As List(Of LKVisionObservationCategoryViewModel)
        Get
            ' A dependent collection uses the parent's filtered list. Otherwise the local lookup
            ' is filtered by FilterLookup against the VisionObservationCategory column.
            If Me.IsDependancyViewModel = True Then
                Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKVisionObservationCategoryViewModel))("AvailableVisionObservationCategoryLK")
            End If
            Return Me.FilterLookup(Of LKVisionObservationCategoryViewModel)("VisionObservationCategory", Me.VisionObservationCategoryLK)
        End Get
    End Property
    Private m_VisionObservationSectionResponseLK As List(Of LKVisionObservationSectionResponseViewModel)
    Public Property VisionObservationSectionResponseLK As List(Of LKVisionObservationSectionResponseViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKVisionObservationSectionResponseViewModel))("VisionObservationSectionResponseLK")
            Else
                Return m_VisionObservationSectionResponseLK
            End If
        End Get
        Set
            m_VisionObservationSectionResponseLK = Value
        End Set
    End Property
    Public ReadOnly Property AvailableVisionObservationSectionResponseLK() As List(Of LKVisionObservationSectionResponseViewModel)
        Get
            ' A dependent collection uses the parent's filtered list. Otherwise the local lookup
            ' is filtered by FilterLookup against the VisionObservationSectionResponse column.
            If Me.IsDependancyViewModel = True Then
                Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKVisionObservationSectionResponseViewModel))("AvailableVisionObservationSectionResponseLK")
            End If
            Return Me.FilterLookup(Of LKVisionObservationSectionResponseViewModel)("VisionObservationSectionResponse", Me.VisionObservationSectionResponseLK)
        End Get
    End Property

#End Region

#Region " Collection View Model Methods - this part of the code contains methods from the collection View Model."

#Region " Collection - Access to Server Methods "


    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the fetch, so a failed fetch with ClearList set leaves the
        ' collection empty.
        If ClearList Then Me.VmList.Clear()
        Using DataProxy = New DataProxy.VisionObservationCategoryResponseProxy(Me.UseMaster, False)
            Dim ServerReply = Await DataProxy.VisionObservationCategoryResponseLookupAsync(Predicate)

            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext()

            'Add the retrieved items to the VmList...
            For Each ModelItem In ServerReply.ModelList
                Await New VisionObservationCategoryResponseViewModel(Me, True, Nothing, New LKVisionObservationCategoryResponseViewModel With {.LKVisionObservationCategoryResponseModel = ModelItem}, False).InitialiseDataloadAsync()
            Next
        End Using
        ' Only this lookup load resets the current record to the start of the list.
        Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.SetToStart)

        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupByVisionObservationCategoryAsync(ByVal VisionObservationCategory As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using DataProxy = New DataProxy.VisionObservationCategoryResponseProxy(Me.UseMaster, False)
            Dim ServerReply = Await DataProxy.VisionObservationCategoryResponseLookupByVisionObservationCategoryAsync(VisionObservationCategory)

            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext()

            'Add the retrieved items to the VmList...
            For Each ModelItem In ServerReply.ModelList
                If ClearList = False Then
                    ' When appending, an item whose key is already in VmList is skipped, so
                    ' repeated calls don't add the same record twice.
                    If Me.VmList.Any(Function(x) x.VisionObservationCategoryResponse = ModelItem.VisionObservationCategoryResponse) = True Then Continue For
                End If
                Await New VisionObservationCategoryResponseViewModel(Me, True, Nothing, New LKVisionObservationCategoryResponseViewModel With {.LKVisionObservationCategoryResponseModel = ModelItem}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupByVisionObservationSectionResponseAsync(ByVal VisionObservationSectionResponse As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using DataProxy = New DataProxy.VisionObservationCategoryResponseProxy(Me.UseMaster, False)
            Dim ServerReply = Await DataProxy.VisionObservationCategoryResponseLookupByVisionObservationSectionResponseAsync(VisionObservationSectionResponse)

            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext()

            'Add the retrieved items to the VmList...
            For Each ModelItem In ServerReply.ModelList
                If ClearList = False Then
                    ' When appending, an item whose key is already in VmList is skipped, so
                    ' repeated calls don't add the same record twice.
                    If Me.VmList.Any(Function(x) x.VisionObservationCategoryResponse = ModelItem.VisionObservationCategoryResponse) = True Then Continue For
                End If
                Await New VisionObservationCategoryResponseViewModel(Me, True, Nothing, New LKVisionObservationCategoryResponseViewModel With {.LKVisionObservationCategoryResponseModel = ModelItem}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupByVisionObservationSectionResponseVisionObservationCategoryAsync(ByVal VisionObservationSectionResponse As Guid, ByVal VisionObservationCategory As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then Me.VmList.Clear()
        Using DataProxy = New DataProxy.VisionObservationCategoryResponseProxy(Me.UseMaster, False)
            Dim ServerReply = Await DataProxy.VisionObservationCategoryResponseLookupByVisionObservationSectionResponseVisionObservationCategoryAsync(VisionObservationSectionResponse, VisionObservationCategory)

            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext()

            'Add the retrieved items to the VmList...
            For Each ModelItem In ServerReply.ModelList
                Await New VisionObservationCategoryResponseViewModel(Me, True, Nothing, New LKVisionObservationCategoryResponseViewModel With {.LKVisionObservationCategoryResponseModel = ModelItem}, False).InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext()
    End Function

#End Region

#Region " Collection - Get the Item View Model for the specified ID "
    '''<summary>
    ''' This function retrieves the Item Model for the specified ID from the
    ''' server, creates the Item View Model and adds it to the colllection.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim DataProxy = New DataProxy.VisionObservationCategoryResponseProxy(Me.UseMaster, False)
        Dim ServerReply = Await DataProxy.GetVisionObservationCategoryResponseModelAsync(ID)

        ' The list is only replaced when the item was found. On a failure or a Nothing model the
        ' existing list is kept and the reply is returned as it is.
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            Me.VmList.Clear()
            Await New VisionObservationCategoryResponseViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()
            If Me.IsDependancyViewModel = False Then
                'If this is not a dependent viewmodel then we need to get it to load
                'it's own lookup data.  Otherwise we let the root collection viewmodel
                'populate the lookup data for us.
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            'Raise the property changed event to update any UI using the
            'collection View Model.
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerReply
    End Function
#End Region

#Region " Collection - Get a List "
    '''<summary>
    ''' This method reads a block of data starting from the Offset position and
    ''' returning a number of records as determined by the nuber in the Take
    ''' parameter.  Where the Offset is 0 this is the start of the list, when
    ''' the Offset is 10 this indicates that data should be returned starting
    ''' from element number 10.
    ''' 
    ''' Note that whilst the Offset will normally be increased by the Take value
    ''' this will depend on what data has already been read.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Using DataProxy = New DataProxy.VisionObservationCategoryResponseProxy(Me.UseMaster, False)
            Dim ServerReply = Await DataProxy.GetVisionObservationCategoryResponseModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' An Offset of 0 starts a fresh list. Any later offset appends the page to the rows
            ' already loaded.
            Await Me.LoadListAsync(ServerReply, Offset = 0)
            Return ServerReply.ToServerReplyContext()
        End Using
    End Function
#End Region

#Region " Collection - Get a List of Items by Argument List "
    ''' <summary>
    ''' ClearList defaults to False here, so results are appended unless the caller asks for a fresh
    ''' list. A failed reply leaves the list untouched and is returned to the caller.
    ''' </summary>
    Public Async Function GetItemsByVisionObservationCategoryAsync(ByVal VisionObservationCategory As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.VisionObservationCategoryResponseModel))
        Dim DataProxy = New DataProxy.VisionObservationCategoryResponseProxy(Me.UseMaster, False)
        Dim ServerReply = Await DataProxy.GetVisionObservationCategoryResponseModelListByVisionObservationCategoryAsync(VisionObservationCategory)
        'Call the Load List method and this will take care of building the ViewModel
        'list.  Note here that the ClearList parameter is used to determine if the
        'select returned all the records or just those "extra" records selected.
        Await Me.LoadListAsync(ServerReply, ClearList)
        'If the View Model is not a dependent viewmodel then we need to get it to load
        'it's own lookup data.  Otherwise we let the root collection viewmodel
        'populate the lookup data for us.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByVisionObservationSectionResponseAsync(ByVal VisionObservationSectionResponse As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.VisionObservationCategoryResponseModel))
        Dim DataProxy = New DataProxy.VisionObservationCategoryResponseProxy(Me.UseMaster, False)
        Dim ServerReply = Await DataProxy.GetVisionObservationCategoryResponseModelListByVisionObservationSectionResponseAsync(VisionObservationSectionResponse)
        'Call the Load List method and this will take care of building the ViewModel
        'list.  Note here that the ClearList parameter is used to determine if the
        'select returned all the records or just those "extra" records selected.
        Await Me.LoadListAsync(ServerReply, ClearList)
        'If the View Model is not a dependent viewmodel then we need to get it to load
        'it's own lookup data.  Otherwise we let the root collection viewmodel
        'populate the lookup data for us.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' The section response key is nullable here, unlike the single-key section response query.
    ''' </summary>
    Public Async Function GetItemsByVisionObservationSectionResponseVisionObservationCategoryAsync(ByVal VisionObservationSectionResponse As System.Guid?, ByVal VisionObservationCategory As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.VisionObservationCategoryResponseModel))
        Dim DataProxy = New DataProxy.VisionObservationCategoryResponseProxy(Me.UseMaster, False)
        Dim ServerReply = Await DataProxy.GetVisionObservationCategoryResponseModelListByVisionObservationSectionResponseVisionObservationCategoryAsync(VisionObservationSectionResponse, VisionObservationCategory)
        'Call the Load List method and this will take care of building the ViewModel
        'list.  Note here that the ClearList parameter is used to determine if the
        'select returned all the records or just those "extra" records selected.
        Await Me.LoadListAsync(ServerReply, ClearList)
        'If the View Model is not a dependent viewmodel then we need to get it to load
        'it's own lookup data.  Otherwise we let the root collection viewmodel
        'populate the lookup data for us.
        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

#End Region

#Region " Collection - Load List from ModelList (Items List) "
    '''<summary>
    ''' This is the LoadListAsync method.  This method is called to ensure that
    ''' the list of Item Models is used to initialise the collection View Model.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of Models.VisionObservationCategoryResponseModel), Optional ByVal ClearList As Boolean = True) As Task
        ' On a failed reply the list is left as it was and no change notifications are raised.
        If ServerReply.Success Then
            If ClearList = True Then Me.VmList.Clear()
            For Each ModelItem In ServerReply.ModelList
                Await New VisionObservationCategoryResponseViewModel(Me, True, ModelItem, Nothing, False).InitialiseDataloadAsync()
            Next
            'Raise the property changed event to update any UI using the
            'collection View Model.
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
        Return
    End Function

    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of Models.VisionObservationCategoryResponseModel)) As Task
        'This procedure is used to load the viewmodel list during the master record load
        'where we have a child collection view Model and we need to replace any existing
        'rows.

        For Each ModelItem In ItemList
            ' Rows are matched by key, and a match gets the new model in place so that references
            ' to that view model stay valid. Rows not in ItemList are left in the collection.
            Dim ViewModel = Me.VmList.Where(Function(x) x.VisionObservationCategoryResponse = ModelItem.VisionObservationCategoryResponse).FirstOrDefault
            If ViewModel Is Nothing Then
                ViewModel = New VisionObservationCategoryResponseViewModel(Me, True, ModelItem, Nothing, False)
            Else
                ViewModel.ItemModel = ModelItem
            End If
            ' The data load runs before the linked tables are fetched. Items are processed one at
            ' a time.
            Await ViewModel.InitialiseDataloadAsync()
            Await ViewModel.GetLinkedTablesAsync()
        Next

        Return
    End Function

#End Region

#Region " Collection - Update Data Server Methods "


    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As Core.DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.UpdateIfRequired) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext()
        Dim DataProxy = New DataProxy.VisionObservationCategoryResponseProxy(Me.UseMaster, False)
        Dim ModelList As New List(Of Models.VisionObservationCategoryResponseModel)
        Dim DeleteKeyList As New List(Of System.Guid)

        'Perform any code that is required before the transactional phase...
        For Each ViewModel In Me.VmList
            ServerReply = Await ViewModel.BeforeUpdateProcessUserCodeAsync()
            ' The first failing hook returns at once, so nothing is sent to the server and no
            ' later item's hook runs.
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next

        'Perform the transaction phase...
        For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await ViewModel.BeforeUpdateUserCodeAsync()
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next

        'Perform the code that needs to be executed to update the root collection
        'in the cache and database.  To do this we execute the UpdateCollection code
        'so that we can call the correct Proxy methods.
        Dim UpdateModelList = (From VisionObservationCategoryResponseViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)) Select VisionObservationCategoryResponseViewModel.ItemModel).ToList
        If UpdateModelList.Count > 0 Then
            ServerReply = Await DataProxy.UpdateVisionObservationCategoryResponseModelListAsync(UpdateModelList)
            If ServerReply.Success = False Then Return ServerReply
        Else
            ' When no item needs updating, this skips the lookup refresh, the sync calls, the
            ' after-update hooks and the progress step. AfterUpdateProcessUserCodeAsync still runs
            ' for every item.
            GoTo ExitPoint
        End If

        'This is the first line in Sequence One records.  This is used
        'to save records which are direct children of the Parent Collection
        'record.
        If ServerReply.Success Then
            ' After the save, each added or modified item reloads its lookup model from the server
            ' so its displayed lookup data matches the stored record. The old lookup model stays
            ' if the reply fails, the lookup view model is missing or the returned model is
            ' Nothing.
            For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                Dim LKServerReply = Await DataProxy.VisionObservationCategoryResponseLookupItemAsync(ViewModel.VisionObservationCategoryResponse)
                If LKServerReply.Success AndAlso ViewModel.LKVisionObservationCategoryResponseViewModel IsNot Nothing AndAlso LKServerReply.Model IsNot Nothing Then
                    ViewModel.LKVisionObservationCategoryResponseViewModel.LKVisionObservationCategoryResponseModel = LKServerReply.Model
                End If
            Next
        Else
            Return ServerReply
        End If

        'This is the first update sequence.  This is where we process all added or modified items
        'in the collection. 
        'Collect all Models where the object was added or modified.
        'Then send them using UpdateIfRequired
        For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ' The sync lists only take items whose lookup view model allows ModifyProperties. A
            ' fresh model is built with just these four fields, so no other state from the item
            ' model is sent.
            If ViewModel.LKVisionObservationCategoryResponseViewModel IsNot Nothing AndAlso ViewModel.LKVisionObservationCategoryResponseViewModel.ModifyProperties Then
                If ViewModel.ItemModel.IsAddedOrModified Then
                    Dim NewModelItem As New Models.VisionObservationCategoryResponseModel
                    NewModelItem.VisionObservationCategoryResponse = ViewModel.VisionObservationCategoryResponse
                    NewModelItem.VisionObservationCategory = ViewModel.VisionObservationCategory
                    NewModelItem.VisionObservationSectionResponse = ViewModel.VisionObservationSectionResponse
                    NewModelItem.NoOfQuestionsAnswered = ViewModel.NoOfQuestionsAnswered
                    ModelList.Add(NewModelItem)
                ElseIf ViewModel.ItemModelBase.IsDeleted Then
                    DeleteKeyList.Add(ViewModel.VisionObservationCategoryResponse)
                End If
            End If
        Next
        'There are items that need to be updated.
        If ModelList.Count > 0 Then
            ' Added and modified items are synced before deleted keys are sent.
            ServerReply = Await DataProxy.UpdateVisionObservationCategoryResponseListToSyncAsync(True, ModelList)
            If ServerReply.Success = False Then Return ServerReply
        End If

        'This is the first delete sequence.  This is where we process all deleted items
        'in the collection.
        If DeleteKeyList.Count > 0 Then
            ServerReply = Await DataProxy.DeleteVisionObservationCategoryResponseListToSyncAsync(True, DeleteKeyList)
            If ServerReply.Success = False Then Return ServerReply
        End If

        'Perform any code that is required after the transactional phase...
        For Each ViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
            ServerReply = Await ViewModel.AfterUpdateUserCodeAsync()
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next
        'Update the Progress Steps
        If Me.RootViewModel IsNot Nothing Then
            ' This adds one progress step per collection save, to match the single stage that
            ' IncrementUpdateStages counts when any item has changed.
            Me.RootViewModel.UpdateProgress += 1
        End If

ExitPoint:
        For Each ViewModel In Me.VmList
            ServerReply = Await ViewModel.AfterUpdateProcessUserCodeAsync()
            ' A failure here returns before the AcceptAllChanges loop, so no item has its changes
            ' accepted. Only the failing item has Modified cleared.
            If ServerReply.Success = False Then
                ViewModel.Modified = False
                Return ServerReply
            End If
        Next

        ' ToList takes a snapshot so items can be removed from VmList inside this loop.
        For Each ChildVM In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ChildVM.ItemModel.AcceptAllChanges()
            ' The state is read after AcceptAllChanges, and items still marked DeleteRequired are
            ' dropped from the collection rather than kept as accepted rows.
            If ChildVM.ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.DeleteRequired Then
                Me.VmList.Remove(ChildVM)
            End If
        Next

        Return ServerReply

    End Function
#End Region

#Region " Collection - Load Lookups "
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Lookups load only once per collection. A failed fetch leaves an empty list and still
        ' sets LookupsLoaded, so later calls don't retry it, and the function returns True in
        ' every case.
        If Me.LookupsLoaded = False Then
            'Collection - Load VisionObservationCategoryLK

            If Me.IsDependancyViewModel = False Then
                Dim DataProxy = New DataProxy.VisionObservationCategoryProxy(Me.UseMaster, False)
                Dim ServerReply = Await DataProxy.VisionObservationCategoryLookupAsync("")
                Dim NewLK As New List(Of LKVisionObservationCategoryViewModel)
                If ServerReply.Success = True Then
                    For Each Item In ServerReply.ModelList
                        NewLK.Add(New LKVisionObservationCategoryViewModel With {.LKVisionObservationCategoryModel = Item})
                    Next
                    Me.VisionObservationCategoryLK = NewLK
                Else
                    Me.VisionObservationCategoryLK = New List(Of LKVisionObservationCategoryViewModel)
                End If
                Me.RaisePropertyChanged("AvailableVisionObservationCategoryLK")
                ' The display name property is raised so that bound item names refresh once the
                ' lookup list is in place.
                Me.RaisePropertyChanged("VisionObservationCategory_DisplayName")
            End If

            'Collection - Load VisionObservationSectionResponseLK

            If Me.IsDependancyViewModel = False Then
                Dim DataProxy = New DataProxy.VisionObservationSectionResponseProxy(Me.UseMaster, False)
                Dim ServerReply = Await DataProxy.VisionObservationSectionResponseLookupAsync("")
                Dim NewLK As New List(Of LKVisionObservationSectionResponseViewModel)
                If ServerReply.Success = True Then
                    For Each Item In ServerReply.ModelList
                        NewLK.Add(New LKVisionObservationSectionResponseViewModel With {.LKVisionObservationSectionResponseModel = Item})
                    Next
                    Me.VisionObservationSectionResponseLK = NewLK
                Else
                    Me.VisionObservationSectionResponseLK = New List(Of LKVisionObservationSectionResponseViewModel)
                End If
                Me.RaisePropertyChanged("AvailableVisionObservationSectionResponseLK")
                Me.RaisePropertyChanged("VisionObservationSectionResponse_DisplayName")
            End If

            Me.LookupsLoaded = True
        End If
        Return True
    End Function
#End Region

#End Region

#Region " Get Lookup List Item View Model "


    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of VisionObservationCategoryResponseViewModel))
        Dim ServerReply As New ServerObjectReplyContext(Of VisionObservationCategoryResponseViewModel)
        Using DataProxy = New DataProxy.VisionObservationCategoryResponseProxy(Me.UseMaster, False)
            Dim ServerLKReply = Await DataProxy.VisionObservationCategoryResponseLookupItemAsync(ID)

            ' On failure the error is copied to the reply, ReplyObject stays unset and the current
            ' item does not change.
            If ServerLKReply.Success Then
                Dim NewItemVM As New VisionObservationCategoryResponseViewModel(Me, True, Nothing, New LKVisionObservationCategoryResponseViewModel With {.LKVisionObservationCategoryResponseModel = ServerLKReply.Model}, False)
                Await NewItemVM.InitialiseDataloadAsync()
                ServerReply.ReplyObject = NewItemVM
                ' The loaded item becomes the current list item.
                Await Me.SetCurrentListItemAsync(NewItemVM)
            Else
                ServerReply.SetError(ServerLKReply.ErrorContext, "")
            End If
        End Using

        Return ServerReply
    End Function

#End Region

End Class
