Imports System.Collections.Concurrent
Imports System.ComponentModel

Imports System.Diagnostics.CodeAnalysis

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
''' <summary>
''' A view Model representing a collection of DashboardPartViewModels  
''' </summary>
''' <remarks>
''' The Generated ViewModel Manages a Collection of DashboardPartViewModel Objects. 
''' It implements a Contructor,  ChildViewModels, LoadLookups property and methods,
''' Load List and Update List methods. 
''' </remarks>
Public Class DashboardPartViewModelCollection
    Inherits ListBaseViewModelCollection(Of DashboardPartViewModel)

    Private m_UserLK As List(Of LKUserViewModel)


    Private _LKDashboardItemViewModelCollection As LKDashboardItemViewModelCollection

    ''' <summary>
    ''' At the start, edit, refresh and run query are shown, while view and add item are hidden.
    ''' </summary>
    Private m_EditButtonVisible As Boolean = True
    Private m_ViewButtonVisible As Boolean = False
    Private m_RefreshButtonVisible As Boolean = True
    Private m_AddItemButtonVisible As Boolean = False
    Private m_RunQueryButtonVisible As Boolean = True

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so lookups come from the parent unless False is
    ''' passed. Root and parent are set before InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, ByVal Optional IsDependancyViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    Public ReadOnly Property ChartType_ColLabel As String
        Get
            Dim LangString = ""

            ' A user-defined label takes precedence. Otherwise the language string for the key is
            ' used, with the given text as default. The other column labels follow the same order.
            If Not Me.UserGetLabelDsc("ChartType", LangString) Then
                LangString = XperiosLanguage.GetLanguageString("ChartType", "Chart Type")
            End If

            Return LangString

        End Get
    End Property
    Public ReadOnly Property DashboardItem_ColLabel As String
        Get
            Dim LangString = ""

            If Not Me.UserGetLabelDsc("DashboardItem", LangString) Then
                LangString = XperiosLanguage.GetLanguageString("DashboardItem", "Dashboard Item")
            End If

            Return LangString

        End Get
    End Property
    Public ReadOnly Property DashboardPart_ColLabel As String
        Get
            Dim LangString = ""

            If Not Me.UserGetLabelDsc("DashboardPart", LangString) Then
                LangString = XperiosLanguage.GetLanguageString("DashboardPart", "Dashboard Part")
            End If

            Return LangString

        End Get
    End Property

    Public ReadOnly Property DashboardPartDsc_ColLabel As String
        Get
            Dim LangString = ""

            If Not Me.UserGetLabelDsc("DashboardPartDsc", LangString) Then
                ' This falls back to the same default text as DashboardPart_ColLabel, under its
                ' own key.
                LangString = XperiosLanguage.GetLanguageString("DashboardPartDsc", "Dashboard Part")
            End If

            Return LangString

        End Get
    End Property

    Public ReadOnly Property UserID_ColLabel As String
        Get
            Dim LangString = ""

            If Not Me.UserGetLabelDsc("UserID", LangString) Then
                LangString = XperiosLanguage.GetLanguageString("UserID", "User ID")
            End If

            Return LangString

        End Get
    End Property

    ''' <summary>
    ''' This adds at most one stage per call, however many items are dirty. It adds nothing when
    ''' there is no root view model.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not Me.RootViewModel Is Nothing Then

            If Me.VmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)).Count > 0 Then

                Me.RootViewModel.UpdateStages += 1

            End If
        End If
    End Sub



    Public Property UserLK As List(Of LKUserViewModel)
        Get
            'Get a Reference to the Lookup Table from the ParentViewModel

            If IsDependancyViewModel Then
                ' In dependency mode the parent must expose a value named "UserLK". The local
                ' field is ignored here, though the setter still writes it.
                Return Me.ParentViewModel.GetValue(Of List(Of LKUserViewModel))("UserLK")
            Else
                Return m_UserLK
            End If

        End Get
        Set(value As List(Of LKUserViewModel))
            m_UserLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableUserLK() As List(Of LKUserViewModel)
        Get
            If IsDependancyViewModel Then
                Return Me.ParentViewModel.GetValue(Of List(Of LKUserViewModel))("AvailableUserLK")
            Else
                ' Standalone mode filters the local list under the key "User".
                Return Me.FilterLookup(Of LKUserViewModel)("User", UserLK)
            End If


        End Get
    End Property


    Public Property LKDashboardItemViewModelCollection As LKDashboardItemViewModelCollection
        Get
            Return _LKDashboardItemViewModelCollection
        End Get
        Set(value As LKDashboardItemViewModelCollection)
            _LKDashboardItemViewModelCollection = value
        End Set
    End Property


    Public ReadOnly Property RefreshDashboard_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RefreshDashboard_ToolTip", "RefreshAsync Dashboard Parts")
        End Get
    End Property


    Public ReadOnly Property AddDashboard_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AddDashboard_ToolTip", "Add Dashboard Item")
        End Get
    End Property

    Public ReadOnly Property RunQuery_ToolTip As String
        Get
            ' The key is "RunQuery", without the _ToolTip suffix used by the other tooltips.
            Return XperiosLanguage.GetLanguageString("RunQuery", "Run Query")
        End Get
    End Property
    Public ReadOnly Property EditDashboard_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("EditDashboard_ToolTip", "Edit or change your Dashboard Content")
        End Get
    End Property

    Public ReadOnly Property ViewDashboard_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ViewDashboard_ToolTip", "Change back to Dashboard View")
        End Get
    End Property
    Public ReadOnly Property Dashboard_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Dashboard", "Dashboard")
        End Get
    End Property

    Private Sub AddDashboardItem()
        Dim newItem = New DashboardPartModel
        ' New parts start with chart type 1.
        newItem.ChartType = 1
        ' A current dashboard item lookup is required. Its ID and display name become the new
        ' part's item and description.
        newItem.DashboardItem = Me.LKDashboardItemViewModelCollection.CurrentLKModel.ID
        newItem.DashboardPartDsc = Me.LKDashboardItemViewModelCollection.CurrentLKModel.DisplayName
        newItem.UserID = XperiosViewModel.CurrentUserModel.UserID

        ' The view model receives Me as its collection; nothing else here stores it.
        Dim dv As New DashboardPartViewModel(Me, True, newItem)
        dv.InitChart()

    End Sub

    Public Property EditButtonVisible As Boolean
        Get
            Return m_EditButtonVisible
        End Get
        Set(value As Boolean)
            ' PropertyChanged is raised only when ChangePropertyValue reports a change.
            If Me.ChangePropertyValue(m_EditButtonVisible, value) Then
                Me.RaisePropertyChanged("EditButtonVisible")
            End If
        End Set
    End Property

    Public Property ViewButtonVisible As Boolean
        Get
            Return m_ViewButtonVisible
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_ViewButtonVisible, value) Then
                Me.RaisePropertyChanged("ViewButtonVisible")
            End If
        End Set
    End Property

    Public Property RefreshButtonVisible As Boolean
        Get
            Return m_RefreshButtonVisible
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_RefreshButtonVisible, value) Then
                Me.RaisePropertyChanged("RefreshButtonVisible")
            End If
        End Set
    End Property

    Public Property AddItemButtonVisible As Boolean
        Get
            Return m_AddItemButtonVisible
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_AddItemButtonVisible, value) Then
                Me.RaisePropertyChanged("AddItemButtonVisible")
            End If
        End Set
    End Property

    Public Property RunQueryButtonVisible As Boolean
        Get
            Return m_RunQueryButtonVisible
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_RunQueryButtonVisible, value) Then
                Me.RaisePropertyChanged("RunQueryButtonVisible")
            End If
        End Set
    End Property

#Region " Find, Load and Return Single Items asynchronously "



    ''' <summary>
    ''' Loads a matching lookup Item from the data source to the view Model 
    ''' </summary>
    ''' <param name="ID">The Dashboard Part ID</param>
    ''' <returns>ServerObjectReplyContext of type DashboardPartViewModel </returns>
    ''' <remarks>Returns a ServerObjectReplyContext containing the loaded view Model 
    ''' If a view model corresponding to the ID does not exist in the source it will be automatically Created  
    ''' </remarks>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of DashboardPartViewModel))
        Dim reply = New ServerObjectReplyContext(Of DashboardPartViewModel)()
        Using dataProxy As New DataProxy.DashboardPartProxy(UseMaster)
            Dim LKDashboardPartReply = Await dataProxy.DashboardPartLookupItemAsync(ID)

            ' On failure the error is passed back and the current item is left as it was.
            If Not LKDashboardPartReply.Success Then
                reply.SetError(LKDashboardPartReply.ErrorContext)
                Return reply
            End If

            ' The item model is Nothing, so the view model is built from the lookup model alone.
            Dim newVm = New DashboardPartViewModel(Me, True, Nothing, New LKDashboardPartViewModel() With {.LKDashboardPartModel = LKDashboardPartReply.Model})

            Await newVm.InitialiseDataloadAsync()

            reply.ReplyObject = newVm

            ' The loaded item becomes the current list item before the reply is returned.
            Await Me.SetCurrentListItemAsync(newVm)


        End Using
        Return reply
    End Function


    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        Using dataProxy As New DataProxy.DashboardPartProxy(UseMaster)

            ' The list is cleared before the server call, so a failed lookup returns with an empty
            ' list. Unlike the by-item and by-user loaders, nothing is skipped when the list is
            ' kept, so existing parts can appear twice.
            If ClearList Then Me.VmList.Clear()

            Dim ServerLkmodelListReplyContext As ServerLKModelListReplyContext(Of LKDashboardPartModel)


            ServerLkmodelListReplyContext = Await dataProxy.DashboardPartLookupAsync(Predicate)

            If Not ServerLkmodelListReplyContext.Success Then
                Return ServerLkmodelListReplyContext.ToServerReplyContext
            End If

            For Each LKModel In ServerLkmodelListReplyContext.ModelList

                ' The new view model is not held here; it receives Me as its collection.
                Await New DashboardPartViewModel(Me, True, Nothing, New LKDashboardPartViewModel With {.LKDashboardPartModel = LKModel}).InitialiseDataloadAsync()

            Next

            ' This sets the current record to the first entry. The by-item and by-user loaders do
            ' not set one.
            Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetCurrentToFirst)

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Gets a list of DasbhoardPartItems Filtered by the DashboardItemID
    ''' </summary>
    ''' <param name="DashboardItem">The DashboaardItem Used to filter the list of DashboardItemS </param>
    ''' <returns>ServerReplyContext </returns>
    ''' <remarks>
    ''' Instances of DashboardPartViewModel will be created for each member of 
    ''' the Model list. Even if they exist in the VmList. This will have the effect of 
    ''' Refreshing the data of existing members.
    ''' </remarks>
    Public Async Function GetLookupByDashboardItemAsync(ByVal DashboardItem As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        Using dataProxy As New DataProxy.DashboardPartProxy(UseMaster)

            ' The list is cleared before the server call, so a failed lookup leaves it empty.
            If ClearList Then Me.VmList.Clear()

            Dim ServerLkmodelListReplyContext As ServerLKModelListReplyContext(Of LKDashboardPartModel)


            ServerLkmodelListReplyContext = Await dataProxy.DashboardPartLookupByDashboardItemAsync(DashboardItem)

            If Not ServerLkmodelListReplyContext.Success Then
                Return ServerLkmodelListReplyContext.ToServerReplyContext
            End If

            For Each LKModel In ServerLkmodelListReplyContext.ModelList

                ' With ClearList False, parts already present are matched on DashboardPart and
                ' skipped, so their loaded data is not refreshed. With ClearList True no check is
                ' made, so a part repeated in the reply gets a view model each time.
                If Not ClearList AndAlso Me.VmList.Any(Function(x) x.DashboardPart = LKModel.DashboardPart) Then
                    Continue For
                End If

                Await New DashboardPartViewModel(Me, True, Nothing, New LKDashboardPartViewModel With {.LKDashboardPartModel = LKModel}).InitialiseDataloadAsync()

            Next


        End Using

        ' On success a new reply is returned, not the proxy's reply.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Gets a list of DasbhoardPartItems Filtered by the UserID
    ''' </summary>
    ''' <param name="UserID">The UserID Used to filter the list of DashboardParts </param>
    ''' <returns>ServerReplyContext </returns>
    ''' <remarks>
    ''' Instances of DashboardPartViewModel will be created for each member of 
    ''' the Model list. Even if they exist in the VmList. This will have the effect of 
    ''' Refreshing the data of existing members.
    ''' </remarks>
    Public Async Function GetLookupByUserIDAsync(ByVal UserID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        Using dataProxy As New DataProxy.DashboardPartProxy(UseMaster)

            If ClearList Then Me.VmList.Clear()

            Dim ServerLkmodelListReplyContext As ServerLKModelListReplyContext(Of LKDashboardPartModel)


            ServerLkmodelListReplyContext = Await dataProxy.DashboardPartLookupByUserIDAsync(UserID)

            If Not ServerLkmodelListReplyContext.Success Then
                Return ServerLkmodelListReplyContext.ToServerReplyContext
            End If

            For Each LKModel In ServerLkmodelListReplyContext.ModelList

                If Not ClearList AndAlso Me.VmList.Any(Function(x) x.DashboardPart = LKModel.DashboardPart) Then
                    Continue For
                End If

                Await New DashboardPartViewModel(Me, True, Nothing, New LKDashboardPartViewModel With {.LKDashboardPartModel = LKModel}).InitialiseDataloadAsync()

            Next


        End Using

        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' Gets a DshboardPartItem View Model For a specific DashboardItemItem ID
    ''' </summary>
    ''' <param name="ID">The DashboardPartItem ID</param>
    ''' <returns>ServerReplyContext </returns>
    ''' <remarks>
    ''' Gets the Model from the data proxy if it not already in the VmList. 
    ''' If it has been loaded then it retrieves that model. If it is not in 
    ''' the data store it will create a new Instance.
    ''' </remarks>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Using dataProxy As New DataProxy.DashboardPartProxy(UseMaster)

            Dim ModelReply = Await dataProxy.GetDashboardPartModelAsync(ID)

            ' The list is cleared only when a model came back. A successful reply with no model
            ' leaves VmList untouched and is returned as it is.
            If ModelReply.Success AndAlso Not ModelReply.Model Is Nothing Then

                Me.VmList.Clear()

                'Create a New view Model 
                Await New DashboardPartViewModel(Me, True, ModelReply.Model).InitialiseDataloadAsync()

                If Not Me.IsDependancyViewModel Then
                    ' Standalone collections load their own lookups. LoadLookupsAsync returns at
                    ' once when they are already loaded.
                    Me.LookupsLoaded = Await Me.LoadLookupsAsync()
                End If

                Me.RaisePropertyChanged("VmList")
                Me.RaisePropertyChanged("VmFilteredList")

            End If

            Return ModelReply

        End Using


    End Function


#End Region

#Region " Load the List from the Data Proxy Asynchronously "


    ''' <summary>
    ''' Retrieves a List of DashboardPartModels from the DAll and Loads it to the View Model
    ''' </summary>
    ''' <returns>ServerModelListReplyContext of type DashboardPartModel</returns>
    ''' <remarks>
    ''' WARNING. Loading the list removes all existing dirty Data.
    ''' </remarks>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Using dataProxy As New DataProxy.DashboardPartProxy(UseMaster)

            Dim ServerModelListReplyContext As ServerModelListReplyContext(Of DashboardPartModel)

            ServerModelListReplyContext = Await dataProxy.GetDashboardPartModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Only the first page replaces the list. For example, Offset 0 with Take 50 clears the
            ' list and loads up to 50 parts, while Offset 50 with Take 50 appends the next ones.
            Await LoadListAsync(ServerModelListReplyContext, Offset = 0)

            Return ServerModelListReplyContext.ToServerReplyContext

        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, so repeated calls append unless told otherwise. Items in
    ''' the reply are not checked against VmList.
    ''' </summary>
    Public Async Function GetItemsByDashboardItemAsync(ByVal DashboardItem As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))

        Dim ServerModelListReplyContext As ServerModelListReplyContext(Of DashboardPartModel)

        Using dataProxy As New DataProxy.DashboardPartProxy(UseMaster)
            ServerModelListReplyContext = Await dataProxy.GetDashboardPartModelListByDashboardItemAsync(DashboardItem)

            'Load the retreved list to the the viewModel
            Await Me.LoadListAsync(ServerModelListReplyContext, ClearList)

            'Load any dependantLookups for the View Model Items 
            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

        End Using

        Return ServerModelListReplyContext
    End Function

    Public Async Function GetItemsByUserIDAsync(ByVal UserID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DashboardPartModel))

        Dim ServerModelListReplyContext As ServerModelListReplyContext(Of DashboardPartModel)

        Using dataProxy As New DataProxy.DashboardPartProxy(UseMaster)
            ServerModelListReplyContext = Await dataProxy.GetDashboardPartModelListByUserIDAsync(UserID)

            'Load the retreved list to the the viewModel
            Await Me.LoadListAsync(ServerModelListReplyContext, ClearList)

            'Load any dependantLookups for the View Model Items 
            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

        End Using

        Return ServerModelListReplyContext
    End Function

    ''' <summary>
    ''' Iterates through the a List of DashboardPartModels and for Each Model Creates a new
    ''' View Model and adds it to the view Model collection
    ''' </summary>
    ''' <param name="ServerReply">A List of DashboardPartModel</param>
    ''' <remarks>
    ''' Raises the ListLoaded Event
    ''' </remarks>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of DashboardPartModel), ByVal Optional ClearList As Boolean = True) As Task

        ' A failed reply leaves VmList as it was and raises no change notification.
        If ServerReply.Success Then

            If ClearList Then
                Me.VmList.Clear()
            End If

            For Each Model As DashboardPartModel In ServerReply.ModelList

                Await New DashboardPartViewModel(Me, True, Model).InitialiseDataloadAsync()

            Next

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

    End Function


    ''' <summary>
    ''' Loads a List of DashboardPartModels to the ViewModelList 
    ''' </summary>
    ''' <param name="ItemList">The List of Model used load the ViewModelList</param>
    ''' <remarks>
    ''' This method is Normally called externally by the ParentViewModel 
    ''' to Populate the ViewModel Lists that are dependant on a parent item. 
    ''' </remarks>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of DashboardPartModel)) As Task

        'Iterarte through the ListObjectModel and Create New Entries for ViewModels that do not Exist
        ' Update the Data of those that Exist from the Data retrieved by the data Proxy 
        For Each model As DashboardPartModel In ItemList

            ' Items are matched on DashboardPart. A match gets the new model and is reloaded in
            ' place. Items in VmList that are missing from ItemList stay in the list.
            Dim vm As DashboardPartViewModel = Me.VmList.Where(Function(x) x.DashboardPart = model.DashboardPart).FirstOrDefault

            If vm Is Nothing Then
                vm = New DashboardPartViewModel(Me, True, model)
            Else
                vm.ItemModel = model
            End If

            ' The data load runs before the linked tables are fetched for each item.
            Await vm.InitialiseDataloadAsync
            Await vm.GetLinkedTablesAsync()

        Next


    End Function


#End Region

#Region " Update all Changes in the Collection Asynchronously  "

    ''' <summary>
    ''' Commits All Changes in the collection of DashboardPartViewModels to the Data Store
    ''' </summary>
    ''' <returns>ServerReplyContext </returns>
    ''' <remarks>
    ''' If the Class is not a ///Dependancy ViewModel Or SLK 
    ''' The Method updates the Model List to the Data store using 
    ''' the Data Proxy and Batch enabled insert, update and delete.
    ''' If the view model is a Dependancy View Model the Changes to the ViewModels
    ''' are handled by the ParentViewModel
    ''' </remarks>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.AllObjects) As Task(Of ServerReplyContext)
        Dim reply = New ServerReplyContext
        Using dataProxy As New DataProxy.DashboardPartProxy(UseMaster)


            'Step 1 -  Iteration BeforeUpdateProcessUserCodeAsync
            For Each vm In Me.VmList

                reply = Await vm.BeforeUpdateProcessUserCodeAsync
                If Not reply.Success Then

                    ' Each early return leaves the Using block, which disposes the proxy, and
                    ' skips housekeeping, so object states are left as they were.
                    Return reply

                End If


            Next

            'Run the Base update Code
            'Run Standard Object = True State
            Dim Items = Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

            ' Step 1 ran for every item, but only items whose state needs an update under
            ' ObjectStateAction get BeforeUpdateUserCodeAsync.
            For Each ViewModel As DashboardPartViewModel In Items

                reply = Await ViewModel.BeforeUpdateUserCodeAsync
                If Not reply.Success Then

                    Return reply

                End If

            Next

            'Step 3.  Update any Multiple link Tables in the Collection 

            Dim VmUpdateList = From DashboardPartViewModel In Me.VmList
                               Where Not DashboardPartViewModel.ItemModelBase Is Nothing AndAlso DashboardPartViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)
                               Select DashboardPartViewModel.ItemModel

            ' The query is evaluated here, after the before-update hooks have run, so state
            ' changes made by those hooks decide which models are sent.
            Dim ModelUpdateList As List(Of DashboardPartModel) = VmUpdateList.ToList

            If ModelUpdateList.Count > 0 Then
                reply = Await dataProxy.UpdateDashboardPartModelListAsync(ModelUpdateList)

                If Not reply.Success Then
                    Return reply
                End If


                'Step 4.   Update any LookupTable Values in the List.

                ' --- Set the Model for any loaded Lookup Items The SLK or LK   ItemChangedEvent )

                For Each partViewModel As DashboardPartViewModel In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

                    ' One lookup call is made per added or modified item, after the batch update
                    ' has succeeded. The result is kept only when the item already has a lookup
                    ' view model.
                    Dim LookupItemReply = Await dataProxy.DashboardPartLookupItemAsync(partViewModel.DashboardPart)

                    If LookupItemReply.Success AndAlso Not partViewModel.LKDashboardPartViewModel Is Nothing AndAlso
                                          Not LookupItemReply.Model Is Nothing Then
                        'Assign the lkModelto the lookup View Model  
                        partViewModel.LKDashboardPartViewModel.LKDashboardPartModel = LookupItemReply.Model
                    End If

                Next


                'Update any Dependancy Tables, Groups or LK and SLK lookups
                'Interate for Each view dashboardPartViewModel in the VmList
                'Where the viewModel ItemModel is AddedOrModified 
                'Extract a ModelUpdate List of update Item Models 

                Dim ModelSyncList As New List(Of DashboardPartModel)
                Dim ModelDeleteList As New List(Of Guid)

                For Each partViewModel In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

                    ' Only items with a lookup view model whose ModifyProperties is set reach the
                    ' sync calls. Other items are saved by the batch update alone.
                    If Not partViewModel.LKDashboardPartViewModel Is Nothing AndAlso partViewModel.LKDashboardPartViewModel.ModifyProperties Then

                        If partViewModel.ItemModelBase.IsAddedOrModified Then

                            ' A fresh model carrying only these five fields goes to the sync list,
                            ' not the item's own model.
                            Dim itemModel = New DashboardPartModel
                            itemModel.DashboardPart = partViewModel.DashboardPart
                            itemModel.DashboardPartDsc = partViewModel.DashboardPartDsc
                            itemModel.DashboardItem = partViewModel.DashboardItem
                            itemModel.UserID = partViewModel.UserID
                            itemModel.ChartType = partViewModel.ChartType.Value
                            ModelSyncList.Add(itemModel)


                        ElseIf partViewModel.ItemModelBase.IsDeleted Then

                            ModelDeleteList.Add(partViewModel.DashboardPart)

                        End If

                    End If

                Next

                ' Call the Data Proxy to Update the Lookup items
                If ModelSyncList.Count > 0 Then
                    ' Sync updates run before sync deletes. A failure in either returns at once,
                    ' after the batch update has already succeeded.
                    reply = Await dataProxy.UpdateDashboardPartListToSyncAsync(True, ModelSyncList)

                    If Not reply.Success Then

                        Return reply

                    End If

                End If
                ' Call the Data Proxy to Delete the Lookup items
                If ModelDeleteList.Count > 0 Then
                    reply = Await dataProxy.DeleteDashboardPartListToSyncAsync(True, ModelDeleteList)

                    If Not reply.Success Then

                        Return reply

                    End If

                End If

                'Step 5.     After Update User Code for the updated Items
                For Each vm In Me.VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)

                    ' This filter uses WasAddedOrModifiedOrDeleted and ignores ObjectStateAction,
                    ' unlike the update filters above.
                    reply = Await vm.AfterUpdateUserCodeAsync
                    If Not reply.Success Then

                        Return reply

                    End If

                Next

                ' Progress rises by one per collection, and only when a batch was sent. An empty
                ' batch skips Steps 4 and 5 entirely.
                If Me.RootViewModel IsNot Nothing Then
                    Me.RootViewModel.UpdateProgress += 1
                End If

            End If

        End Using

        ' This runs for every item after the proxy is disposed, even when nothing was sent. The
        ' first failure clears that item's Modified flag and jumps past housekeeping, so
        ' AcceptAllChanges is not called, deleted items stay in VmList and the failed reply is
        ' returned.
        For Each vm In Me.VmList
            reply = Await vm.AfterUpdateProcessUserCodeAsync
            If Not reply.Success Then

                vm.Modified = False
                GoTo ExitProcessExit

            End If
        Next

        'Step 6.     Housekeeping after Update   
        For Each partViewModel As DashboardPartViewModel In Me.VmList.Where(Function(x) (Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))).ToList

            partViewModel.ItemModelBase.AcceptAllChanges()

            'Remove all Deleted Items from the existing VmList 
            If partViewModel.ItemModelBase.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                Me.VmList.Remove(partViewModel)
            End If

        Next

ExitProcessExit:

        Return reply

    End Function


#End Region

#Region " Lookup Load Methods "


    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)


        ' Once loaded, later calls return without reloading until LookupsLoaded is reset.
        If Me.LookupsLoaded Then Return True

        ' This returns True without setting LookupsLoaded, since the parent supplies the lists.
        If IsDependancyViewModel Then
            'Dependancy objects and Templates Loadlookups are performed by the parents 
            Return True
        End If

        Using dataProxy As New DataProxy.UserProxy(UseMaster)

            Dim LKReply = Await dataProxy.UserLookupAsync

            Dim lkvmlist As New List(Of LKUserViewModel)

            If LKReply.Success Then

                For Each LKModel As Tortenix.Xperios.Models.LKUserModel In LKReply.ModelList

                    lkvmlist.Add(New LKUserViewModel With {.LKUserModel = LKModel})


                Next

                Me.UserLK = lkvmlist

            Else

                ' A failed lookup gives an empty list but still marks lookups as loaded, so it is
                ' not retried on the next call.
                Me.UserLK = New List(Of LKUserViewModel)

            End If

            ' These are raised after UserLK is replaced, so bound views re-read the filtered list
            ' and the display names.
            Me.RaisePropertyChanged("AvailableUserLK")
            Me.RaisePropertyChanged("UserID_DisplayName")


        End Using


        Me.LookupsLoaded = True

        Return True

    End Function


#End Region

End Class
