Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy

''' <summary>
''' Holds the ZendevioLikeViewModel items for likes and saves all pending changes in one bulk
''' proxy call.
''' </summary>
Public Class ZendevioLikeViewModelCollection
    Inherits ListBaseViewModelCollection(Of ZendevioLikeViewModel)

#Region " Constructor "
    ''' <summary>
    ''' Leaves every parent as Nothing and skips initialisation; IncrementUpdateStages and
    ''' UpdateListAsync check the parent for Nothing before using it.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' ParentViewModel falls back to ParentUpdateableViewModel when not given, and
    ''' IsDependancyViewModel defaults to True, which makes the load functions skip
    ''' LoadLookupsAsync.
    ''' </summary>
    Public Sub New(ByVal ParentUpdateableViewModel As IUpdateableViewModel,
                   ByVal ParentContainerViewModel As IContainerViewModel,
                   Optional ByVal ParentViewModel As IUpdateableViewModel = Nothing,
                   Optional ByVal IsDependancyViewModel As Boolean = True)

        ' The base properties are all set before InitialiseViewModel and DefineMenuToolBar
        ' run, so both already see the parents and the dependancy flag.
        MyBase.ParentUpdateableViewModel = ParentUpdateableViewModel
        If ParentViewModel Is Nothing Then
            MyBase.ParentViewModel = ParentUpdateableViewModel
        Else
            MyBase.ParentViewModel = ParentViewModel
        End If
        MyBase.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ParentContainerViewModel = ParentContainerViewModel

        InitialiseViewModel()

        DefineMenuToolBar()

    End Sub

#End Region

    ''' <summary>
    ''' Adds one stage for the whole list rather than one per record, and only when at least one
    ''' item is added, modified or deleted; an empty or unchanged list adds nothing.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        'Check that we have a parent ViewModel
        If ParentUpdateableViewModel IsNot Nothing Then

            'Check if the list contaisn any records to save
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count() Then

                'If so then increment the update stages variable by 1
                ParentUpdateableViewModel.UpdateStages += 1

            End If

        End If

    End Sub


    ''' <summary>
    ''' Builds a new collection on every read, holding one design-mode item, so callers never
    ''' share an instance.
    ''' </summary>
    Public Shared ReadOnly Property ZendevioLikeViewModelCollection_DesignMode As ZendevioLikeViewModelCollection
        Get
            Dim DesignCollection As New ZendevioLikeViewModelCollection
            DesignCollection.VmList.Add(ZendevioLikeViewModel.ZendevioLikeViewModel_DesignMode)
            Return DesignCollection
        End Get
    End Property


    ''' <summary>
    ''' There are no lookups for this list, so this always completes at once and sets
    ''' LookupsLoaded to True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        'Return True when completed
        Return Await Task.FromResult(True)

    End Function

#Region " Data Retrieval Functions "

    ''' <summary>
    ''' Base function to retrieve a single record and populate into a ZendevioLikeViewModel Class
    ''' </summary>
    ''' <param name="ID">The ID of the ZendevioLike to be retrieved</param>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        'Get the related ZendevioLikeModel Item
        Dim ServerReply As ServerModelReplyContext(Of ZendevioLikeModel) =
            Await New ZendevioLikeProxy(UseMaster).GetZendevioLikeAsync(ID)

        'Check if the reply was successful
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then

            'Clear the ViewModel List
            VmList.Clear()

            'Create a relevant ViewModel for the recieved model
            Await New ZendevioLikeViewModel(Me, True, ServerReply.Model, Nothing, True).InitialiseDataloadAsync()

            'Check if this is a dependancy ViewModel (See coding notes about loops in ViewModels)
            If Not IsDependancyViewModel Then

                'Load any lookups (if required)
                LookupsLoaded = Await LoadLookupsAsync()

            End If

            'Refresh the collection ViewModel
            RefreshCollectionList()

            'Raise Property Changes Notifications
            RaisePropertyChanged(NameOf(vmList))
            ' These run only when a model arrived; on a failed or empty reply the list is not
            ' cleared and stays as it was.
            RaisePropertyChanged(NameOf(vmFilteredList))

        End If

        'Return the reply context
        Return ServerReply

    End Function

    ''' <summary>
    ''' Public function to clear the list to a chosen state, then retrieve 
    ''' a 'page' of records (ordered) via a ZendevioLikeProxy 
    ''' and populate into a ZendevioLikeViewModel Class
    ''' </summary>
    ''' <param name="Offset">Use to calculate the start of the 'page' to be retrieved</param>
    ''' <param name="Take">Use to set the number of records to be retrieved</param>
    ''' <returns>ServerReply</returns>
    Public Async Function GetListAsync(ByVal Offset As Integer,
                                       ByVal Take As Integer) As Task(Of ServerReplyContext)

        'Create reply to return to ViewModel
        Dim ServerReply As ServerModelListReplyContext(Of ZendevioLikeModel)

        'Wrap the propbase call in a Using statement to avoid memory leaks
        Using BaseProxy = New ZendevioLikeProxy(UseMaster)

            'Get the related ZendevioLikeModel Collection
            ServerReply = Await BaseProxy.GetZendevioLikeListAsync(False, Offset, Take)

            'Create a relevant ViewModel(s) for the recieved model
            Await LoadListAsync(ServerReply:=ServerReply, ClearList:=(Offset = 0))

            'Return the ServerReply context
            Return ServerReply.ToServerReplyContext()

        End Using

    End Function

    ''' <summary>
    ''' Public function to clear the list to a chosen state, then retrieve 
    ''' all records linked to a chosen ZendevioLike via a ZendevioLikeProxy 
    ''' and populate into a collection of ZendevioLikeViewModel Classes
    ''' </summary>
    ''' <returns>ServerReply</returns>
    Public Async Function GetItemsByZendevioPostAsync(ByVal ZendevioPost As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioLikeModel))

        'Create reply to return to ViewModel
        Dim ServerReply As ServerModelListReplyContext(Of ZendevioLikeModel)

        'Wrap the propbase call in a Using statement to avoid memory leaks
        Using BaseProxy = New ZendevioLikeProxy(UseMaster)

            'Get the related ZendevioLikeModel Collection
            ServerReply = Await BaseProxy.GetZendevioLikeByZendevioPostAsync(ZendevioPost:=ZendevioPost)

        End Using

        'Create a relevant ViewModel(s) for the recieved model
        Await LoadListAsync(ServerReply:=ServerReply)

        'Check if this is a dependancy ViewModel (See coding notes about loops in ViewModels)
        If Not IsDependancyViewModel Then

            'Load any lookups (if required)
            LookupsLoaded = Await LoadLookupsAsync()

        End If

        'Return the ServerReply context
        Return ServerReply

    End Function

    ''' <summary>
    ''' Public function to clear the list to a chosen state, then retrieve 
    ''' all records linked to a chosen ZendevioLike via a ZendevioLikeProxy 
    ''' and populate into a collection of ZendevioLikeViewModel Classes
    ''' </summary>
    ''' <returns>ServerReply</returns>
    Public Async Function GetItemsByZendevioIDAsync(ByVal ZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioLikeModel))

        'Create reply to return to ViewModel
        Dim ServerReply As ServerModelListReplyContext(Of ZendevioLikeModel)

        'Wrap the propbase call in a Using statement to avoid memory leaks
        Using BaseProxy = New ZendevioLikeProxy(UseMaster)

            'Get the related ZendevioLikeModel Collection
            ServerReply = Await BaseProxy.GetZendevioLikeByZendevioIDAsync(ZendevioID:=ZendevioID)

        End Using

        'Create a relevant ViewModel(s) for the recieved model
        Await LoadListAsync(ServerReply:=ServerReply)

        'Check if this is a dependancy ViewModel (See coding notes about loops in ViewModels)
        If Not IsDependancyViewModel Then

            'Load any lookups (if required)
            LookupsLoaded = Await LoadLookupsAsync()

        End If

        'Return the ServerReply context
        Return ServerReply

    End Function


#End Region

#Region " Individual Item Loading "

    ''' <summary>
    ''' Private function to load a collection of ViewModels from a collection of models
    ''' </summary>
    ''' <param name="ServerReply">The reply from the server containing a list of models to be 
    ''' converted to corresponding ViewModels</param>
    ''' <param name="ClearList">Option to clear the ViewModel list before adding the new ViewModels</param>
    ''' 
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ZendevioLikeModel),
                                         Optional ByVal ClearList As Boolean = True) As Task

        'Check if the Server Reply was successful
        If ServerReply.Success Then

            'check if the ViewModel list should be cleared
            If ClearList Then

                ' GetListAsync passes Offset = 0 here, so the first page replaces the list and
                ' later pages append; for example Offset 0, Take 20 clears and loads 20, then
                ' Offset 20, Take 20 adds the next 20.
                VmList.Clear()

            End If

            'Step through the returned models
            For Each Model In ServerReply.ModelList

                'Create a new ViewModel for the model
                Await New ZendevioLikeViewModel(Me, True, Model, Nothing, True).InitialiseDataloadAsync()

            Next

            'Raise Property Changes Notifications
            RaisePropertyChanged(NameOf(vmList))
            ' Notifications are raised only on a successful reply, but RefreshCollectionList
            ' below runs even when the reply failed.
            RaisePropertyChanged(NameOf(vmFilteredList))

        End If

        'Refresh the collection ViewModel
        RefreshCollectionList()

    End Function

    ''' <summary>
    ''' Create a multiple ViewModels based on a collection of Models and determine 
    ''' if the ViewModel already exists in the List, if not then create 
    ''' a new ViewModel and add to the list
    ''' </summary>
    ''' <param name="ItemList">The list of ZendevioLikeModels to be converted to ViewModels</param>
    ''' 
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ZendevioLikeModel)) As Task

        'Step through the supplied List of Models and create any new ViewModels required
        For Each Model In ItemList

            'Check if the ViewModel already exists in the list
            Dim ItemViewModel = VmList.Where(Function(x) x.ZendevioLike = Model.ZendevioLike).FirstOrDefault()

            'If not then create a new ViewModel, otherwise update its model
            If ItemViewModel Is Nothing Then
                ' Items are matched on ZendevioLike, so a duplicate in ItemList updates the
                ' same view model twice and the last model assigned wins.
                ItemViewModel = New ZendevioLikeViewModel(Me, True, Model, Nothing, True)
            Else
                ' An existing view model keeps its place and is given the new model, then
                ' reloaded below like a new one.
                ItemViewModel.ItemModel = Model
            End If

            'Load the ViewModel data
            Await ItemViewModel.InitialiseDataloadAsync()

            'Load any linked tables
            Await ItemViewModel.GetLinkedTablesAsync()

        Next

        'Refresh the collection ViewModel
        RefreshCollectionList()

    End Function

#End Region

#Region " Data Delete and Update Functions "

    ''' <summary>
    ''' Saves the updated properties of each of the listed ViewModels to the database based on ObjectState
    ''' </summary>
    ''' <param name="ObjectStateAction">The selected Object State Action for the update. Default is <see cref="ObjectStateActionEnum.Updated"/></param>
    '''<returns>A <see cref="ServerReplyContext"/> object representing the result of the parent update action.
    ''' </returns>
    ''' 
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum =
                                              ObjectStateActionEnum.Updated) As Task(Of ServerReplyContext)

        'Create the reply to return
        Dim ServerReply As New ServerReplyContext()

        'Get the models of the ViewModels whose ObjectState requires an update
        Dim ZendevioLikeProxy As New ZendevioLikeProxy(UseMaster)
        ' The same IsUpdateRequired filter is applied again after saving to accept changes and
        ' drop deleted items, so both steps always cover the same set of view models for a
        ' given ObjectStateAction.
        Dim ModelList = VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
              x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ZendevioLikeViewModel)
                                                                              ' Only the models are sent to the proxy; the view
                                                                              ' models stay in VmList for the follow-up steps.
                                                                              Return ZendevioLikeViewModel.ItemModel
                                                                          End Function).ToList()

        'Check if we have any records to be updated
        If ModelList.Count > 0 Then

            '...if so then call the update function
            ServerReply = Await ZendevioLikeProxy.UpdateZendevioLikeListAsync(ModelList)

            'Loop through the ViewModels and call any relevant code after the update
            For Each Vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())

                'Call the code after the update has been saved to the data table 
                ServerReply = Await Vm.AfterUpdateUserCodeAsync

                'If the reply was not successful then return it
                If Not ServerReply.Success Then

                    ' Returning here skips AfterUpdateProcessUserCodeAsync, the UpdateProgress
                    ' step and AcceptAllChanges for every item, so all models keep their
                    ' pending object state after a failed follow-up step.
                    Return ServerReply

                End If

            Next

            'Update the parent collection Update Progress value
            If ParentUpdateableViewModel IsNot Nothing Then ParentUpdateableViewModel.UpdateProgress += 1

        End If

        'Loop through the ViewModels and call any relevant code after the update
        For Each VM In VmList

            'Call the code after the update has been saved to the data table 
            ServerReply = Await VM.AfterUpdateProcessUserCodeAsync()

            'Check if the reply was not successful
            If Not ServerReply.Success Then

                'Clear the ViewModel modified flag
                VM.Modified = False

                'Return the reply
                Return ServerReply

            End If

        Next

        'Loop through the ViewModels whose ObjectState required an update
        For Each vm In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList()

            'Accept all model changes
            vm.ItemModel.AcceptAllChanges()

            'Check if we are to delete the ViewModel form the list
            If vm.ItemModel.ObjectState = ObjectStateEnum.Deleted Then

                'Remove from list
                VmList.Remove(vm)

            End If

        Next

        'Return the Server Reply context
        Return ServerReply

    End Function

#End Region

End Class
