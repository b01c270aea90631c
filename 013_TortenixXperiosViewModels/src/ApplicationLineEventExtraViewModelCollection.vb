Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Core.DataEnums
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

''' <summary>
''' Holds the extra items linked to application line events. It loads them from the data proxy and
''' saves changed items in one batch.
''' </summary>
Public Class ApplicationLineEventExtraViewModelCollection
    Inherits ListBaseViewModelCollection(Of ApplicationLineEventExtraViewModel)
#Region " ListBaseViewModelCollection Implementation "
    ''' <summary>
    ''' This constructor sets no parents and does not initialise the view model, so
    ''' IncrementUpdateStages does nothing and no progress is reported.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As IUpdateableViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
        ' Store the parent model and caller optional parent view model
        Me.ParentUpdateableViewModel = ParentUpdateableViewModel
        ' When no separate parent view model is given, the updateable parent is used for both
        ' roles.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentUpdateableViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If

        ' Is this a depondancy
        Me.IsDependancyViewModel = IsDependancyViewModel

        ' Store the parent container model
        Me.ParentContainerViewModel = ParentContainerViewModel

        ' Call for a refesh of the viewmodel
        InitialiseViewModel()
    End Sub

    Public Sub IncrementUpdateStages()
        If ParentUpdateableViewModel Is Nothing Then Exit Sub
        ' This adds one stage for the whole collection, however many items are pending, and none
        ' when nothing is added, modified or deleted.
        If VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing) AndAlso (x.ItemModelBase.IsAddedOrModifiedOrDeleted)).Count <> 0 OrElse False Then
            ParentUpdateableViewModel.UpdateStages += 1
        End If
    End Sub


    ''' <summary>
    ''' There are no lookup tables, so this always succeeds.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' Does this class have any lookup tables to populate
        Return Await Task.FromResult(True)
    End Function
#End Region
#Region " Model Overrides "
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of ApplicationLineEventExtraModel)
        Dim ApplicationLineEventExtraProxy As New DataProxy.ApplicationLineEventExtraProxy(UseMaster, False)

        ' Get the data
        ServerReply = Await ApplicationLineEventExtraProxy.GetApplicationLineEventExtraModelAsync(ID)
        ' On failure or with no model, the list is left as it was.
        If ServerReply.Success = False OrElse ServerReply.Model Is Nothing Then Return ServerReply

        ' Clear the list if required
        VmList.Clear()

        ' Create a new view model and initialise it
        Await New ApplicationLineEventExtraViewModel(Me, True, ServerReply.Model).InitialiseDataloadAsync()

        ' Load any modifiable properties that are dependancies and don't load lookups
        If IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        ' Update the filtered list
        RefreshCollectionList()

        ' Raise the changed events
        RaisePropertyChanged(NameOf(VmList))
        RaisePropertyChanged(NameOf(VmFilteredList))

        ' Return the success flag
        Return ServerReply.ToServerReplyContext
    End Function

    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineEventExtraModel)
        Using ApplicationLineEventExtraProxy As New DataProxy.ApplicationLineEventExtraProxy(UseMaster, False)

            ' Get the data
            ServerReply = Await ApplicationLineEventExtraProxy.GetApplicationLineEventExtraModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Load list
            Await LoadListAsync(ServerReply, Offset = 0)

            ' Return the success flag
            Return ServerReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Returns the full list reply, so callers get the loaded models as well as the success flag.
    ''' </summary>
    Public Async Function GetItemsByApplicationLineAsync(ApplicationLine As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationLineEventExtraModel))
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineEventExtraModel)
        Dim ApplicationLineEventExtraProxy As New DataProxy.ApplicationLineEventExtraProxy(UseMaster, False)

        ' Get the data
        ServerReply = Await ApplicationLineEventExtraProxy.GetApplicationLineEventExtraModelListByApplicationLineAsync(ApplicationLine)

        ' Load list
        Await LoadListAsync(ServerReply)

        ' Load any modifiable properties that are dependancies and don't load lookups
        If IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        ' Return the success flag
        Return ServerReply
    End Function
    ''' <summary>
    ''' Returns the full list reply, like GetItemsByApplicationLineAsync.
    ''' </summary>
    Public Async Function GetItemsByEventExtraAsync(EventExtra As Guid) As Task(Of ServerModelListReplyContext(Of ApplicationLineEventExtraModel))
        Dim ServerReply As ServerModelListReplyContext(Of ApplicationLineEventExtraModel)
        Dim ApplicationLineEventExtraProxy As New DataProxy.ApplicationLineEventExtraProxy(UseMaster, False)

        ' Get the data
        ServerReply = Await ApplicationLineEventExtraProxy.GetApplicationLineEventExtraModelListByEventExtraAsync(EventExtra)

        ' Load list
        Await LoadListAsync(ServerReply)

        ' Load any modifiable properties that are dependancies and don't load lookups
        If IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

        ' Return the success flag
        Return ServerReply
    End Function
    ''' <summary>
    ''' On failure the list is kept, but the filtered list is still refreshed.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ApplicationLineEventExtraModel), Optional ClearList As Boolean = True) As Task
        ' Set flags
        If ServerReply.Success = True Then
            If ClearList = True Then VmList.Clear()

            ' Load data
            For Each Model In ServerReply.ModelList
                Await New ApplicationLineEventExtraViewModel(Me, True, Model).InitialiseDataloadAsync()
            Next

            ' Raise the changed events
            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))
        End If

        ' Update the filtered list
        RefreshCollectionList()
    End Function
    Public Async Function LoadDependantListAsync(ItemList As List(Of ApplicationLineEventExtraModel)) As Task
        ' Set load flag
        Dim SubViewModel As ApplicationLineEventExtraViewModel
        For Each Model In ItemList
            ' Items are matched on ApplicationLineEventExtra, so an item already in the list gets
            ' the new model instead of a duplicate. Items not in ItemList are left in the list.
            SubViewModel = VmList.Where(Function(ApplicationLineEventExtraViewModel) ApplicationLineEventExtraViewModel.ApplicationLineEventExtra = Model.ApplicationLineEventExtra).FirstOrDefault
            If SubViewModel Is Nothing Then
                ' Create a new view model and initialise it
                SubViewModel = New ApplicationLineEventExtraViewModel(Me, True, Model)
            Else
                SubViewModel.ItemModel = Model
            End If
            ' Runs for both new and reused view models, so a reused one is set up again from its
            ' replaced model.
            Await SubViewModel.InitialiseDataloadAsync()

            ' Get any lose models
            Await SubViewModel.GetLinkedTablesAsync()
        Next

        ' Update the filtered list
        RefreshCollectionList()
    End Function
    ''' <summary>
    ''' Steps run in a fixed order: batch save, follow-up code for saved items, process code for
    ''' every item, then accept changes. A failed follow-up step returns before AcceptAllChanges, so
    ''' every item keeps its pending state.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim ApplicationLineEventExtraProxy As New DataProxy.ApplicationLineEventExtraProxy(UseMaster, False)

        ' Update the data
        Dim ModelList As List(Of ApplicationLineEventExtraModel) = VmList.Where(Function(ApplicationLineEventExtraViewModel) (ApplicationLineEventExtraViewModel.ItemModelBase IsNot Nothing) AndAlso (ApplicationLineEventExtraViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) = True)).Select(Function(ApplicationLineEventExtraViewModel) ApplicationLineEventExtraViewModel.ItemModel).ToList

        ' Check for models to save
        If ModelList.Count > 0 Then
            ' Models saved as a group
            ServerReply = Await ApplicationLineEventExtraProxy.UpdateApplicationLineEventExtraModelListAsync(ModelList)

            ' Update any models with any serverside changes
            For Each ViewModel In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing) AndAlso (x.ItemModelBase.WasAddedOrModifiedOrDeleted = True))
                ' All the child models have been updated so do a refresh if required
                ServerReply = Await ViewModel.AfterUpdateUserCodeAsync
                ' Check that the save worked
                If ServerReply.Success = False Then Return ServerReply
            Next

            ' Increment the progress stage
            If ParentUpdateableViewModel IsNot Nothing Then ParentUpdateableViewModel.UpdateProgress += 1.0
        End If

        ' Update any complete records
        For Each ApplicationLineEventExtraViewModel As ApplicationLineEventExtraViewModel In VmList
            ' Update any complete records
            ServerReply = Await ApplicationLineEventExtraViewModel.AfterUpdateProcessUserCodeAsync
            ' The first failure stops the loop, and later items do not run their process code.
            If ServerReply.Success = False Then
                ApplicationLineEventExtraViewModel.Modified = False
                Return ServerReply
            End If
        Next

        ' Clean up the viewmodels
        ' Accept changed as complete
        For Each ApplicationLineEventExtraViewModel As ApplicationLineEventExtraViewModel In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing) AndAlso (x.ItemModelBase.IsUpdateRequired(ObjectStateAction) = True)).ToList
            ' Update any complete records
            ApplicationLineEventExtraViewModel.ItemModel.AcceptAllChanges()

            ' Remove archived models (in this call)
            If ApplicationLineEventExtraViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                ' Remove any archived or deleted records
                VmList.Remove(ApplicationLineEventExtraViewModel)
            End If
        Next

        ' Return the success flag
        Return ServerReply
    End Function

#End Region

End Class
