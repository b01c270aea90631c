' Holds a list of post media view models, filled from the proxy by single id, by page or by parent
' post, or merged from models already loaded, and saves changed items back through the same proxy.
' Loaders build a view model per model with this collection passed in, then call
' RefreshCollectionList to select the first record. Lookups load only when IsDependancyViewModel
' is False. UpdateListAsync works in a fixed order: send models needing an update, run
' after-update hooks on saved items, run post-process hooks on every item, then accept changes.
Imports Tortenix.Core.DataEnums
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels

Public Class ZendevioPostMediaViewModelCollection
  Inherits ListBaseViewModelCollection(Of ZendevioPostMediaViewModel)

  ''' <summary>
  ''' Skips all initialisation and leaves the parents unset; the design-mode property uses it.
  ''' </summary>
  Sub New()
  End Sub

  ''' <summary>
  ''' ParentViewModel falls back to ParentUpdateableViewModel when omitted, and
  ''' IsDependancyViewModel defaults to True, which stops lookups loading after a fetch.
  ''' </summary>
  Sub New(ParentUpdateableViewModel As IUpdateableViewModel,
          ParentContainerViewModel As IContainerViewModel,
          Optional ParentViewModel As IUpdateableViewModel = Nothing,
          Optional ByVal IsDependancyViewModel As Boolean = True)

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel

    ' The parents and dependency flag are assigned first so they are already set when these two
    ' calls run.
    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Adds exactly one stage when at least one item has a pending add, change or delete, so three
  ''' changed items still add 1; with no parent it does nothing.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If ParentUpdateableViewModel Is Nothing = False Then
      If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentUpdateableViewModel.UpdateStages += 1
      End If
    End If
  End Sub

  ''' <summary>
  ''' Each read builds a new collection through the parameterless constructor, holding a single
  ''' design-mode item.
  ''' </summary>
  Public Shared ReadOnly Property ZendevioPostMediaViewModelCollection_DesignMode As ZendevioPostMediaViewModelCollection
    Get
      Dim ZendevioPostMediaViewModelList As New ZendevioPostMediaViewModelCollection()

      ZendevioPostMediaViewModelList.VmList.Add(ZendevioPostMediaViewModel.ZendevioPostMediaViewModel_DesignMode)

      Return ZendevioPostMediaViewModelList
    End Get
  End Property

  ''' <summary>
  ''' The list is only cleared and reloaded when the reply succeeds with a model; on failure or a
  ''' null model the list is untouched and the reply is still returned.
  ''' </summary>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
    Dim ModelServerReply As ServerModelReplyContext(Of ZendevioPostMediaModel)
    Using ZendevioPostMediaProxy As New ZendevioPostMediaProxy(UseMaster)
      ModelServerReply = Await ZendevioPostMediaProxy.GetZendevioPostMediaAsync(ID)
    End Using

    'Success returned
    If ModelServerReply.Success AndAlso ModelServerReply.Model IsNot Nothing Then
      VmList.Clear()

      Await New ZendevioPostMediaViewModel(Me, True, ModelServerReply.Model).InitialiseDataloadAsync

      If IsDependancyViewModel = False Then
        LookupsLoaded = Await LoadLookupsAsync()
      End If

      RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)

      'Raise Mandatory PropertyChanged events
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    Return ModelServerReply
  End Function

  ''' <summary>
  ''' Offset 0 replaces the list and any other offset appends, so Offset 0 Take 20 then Offset 20
  ''' Take 20 leaves the result of both calls in the list.
  ''' </summary>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
    Dim ListServerReply As ServerModelListReplyContext(Of ZendevioPostMediaModel)

    'Get Dal collection
    Using ZendevioPostMediaProxy As New ZendevioPostMediaProxy(UseMaster)
      ListServerReply = Await ZendevioPostMediaProxy.GetZendevioPostMediaListAsync(False, Offset, Take)
    End Using

    'Load Business objects into list
    Await LoadListAsync(ListServerReply, Offset = 0)

    'Return a non generic context
    Return ListServerReply.ToServerReplyContext
  End Function

  ''' <summary>
  ''' Returns the typed reply, not a plain context, so the caller also receives the models.
  ''' </summary>
  Public Async Function GetItemsByZendevioPostAsync(ZendevioPost As Guid) As Task(Of ServerModelListReplyContext(Of ZendevioPostMediaModel))
    Dim ListServerReply As ServerModelListReplyContext(Of ZendevioPostMediaModel)

    Using ZendevioPostMediaProxy As New ZendevioPostMediaProxy(UseMaster)
      ListServerReply = Await ZendevioPostMediaProxy.GetZendevioPostMediaByZendevioPostAsync(ZendevioPost)
    End Using

    Await LoadListAsync(ListServerReply)

    'Load Lookups
    If IsDependancyViewModel = False Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If

    Return ListServerReply
  End Function

  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ZendevioPostMediaModel), Optional ClearList As Boolean = True) As Task

    ' On a failed reply the existing items are kept.
    If ServerReply.Success Then
      If ClearList Then
        Me.VmList.Clear()
      End If

      'Load Business objects into list
      For Each Item As ZendevioPostMediaModel In ServerReply.ModelList
        Await New ZendevioPostMediaViewModel(Me, True, Item).InitialiseDataloadAsync
      Next

      'Raise Mandatory PropertyChanged events
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    ' Runs even when the reply failed, so the current record is reset either way.
    RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)
  End Function

  'Load a pre loaded list of Models
  Public Async Function LoadDependantListAsync(ItemList As List(Of ZendevioPostMediaModel)) As Task
    ' Never clears the list, raises no vmList change events, and loads linked tables for each
    ' item, unlike the other loaders.
    Dim ZendevioPostMediaVM As ZendevioPostMediaViewModel

    'Load Business objects into list or update existing on
    For Each Model In ItemList
      ' Matches on ZendevioPostMedia, so a reloaded model replaces the existing item's model
      ' instead of adding a duplicate. Items missing from ItemList stay in the list.
      ZendevioPostMediaVM = Me.VmList.Where(Function(x) x.ZendevioPostMedia = Model.ZendevioPostMedia).FirstOrDefault

      If ZendevioPostMediaVM Is Nothing Then
        ZendevioPostMediaVM = New ZendevioPostMediaViewModel(Me, True, Model)
      Else
        ZendevioPostMediaVM.ItemModel = Model
      End If

      'Load the List item and its linked Viewmodel Lookups
      Await ZendevioPostMediaVM.InitialiseDataloadAsync
      Await ZendevioPostMediaVM.GetLinkedTablesAsync

    Next

    RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)
  End Function

  Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.ActiveObjects) As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext

    Dim OriginalModels = (From ViewModel As ZendevioPostMediaViewModel In VmList
                          Where ViewModel.ItemModelBase IsNot Nothing AndAlso ViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ZendevioPostMediaViewModel) ZendevioPostMediaViewModel.ItemModel).ToList

    ' With nothing to send there is no server call and ServerReply stays a new context, yet the
    ' post-process hooks below still run.
    If OriginalModels.Count > 0 Then
      Using ZendevioPostMediaProxy As New ZendevioPostMediaProxy(UseMaster)
        ServerReply = Await ZendevioPostMediaProxy.UpdateZendevioPostMediaListAsync(OriginalModels)
      End Using

      ' A failed save returns before any hook runs and before changes are accepted.
      If ServerReply.Success = False Then
        Return ServerReply
      End If

      'Process Save Items
      For Each ViewModel In (From ViewModel1 As ZendevioPostMediaViewModel In VmList
                             Where ViewModel1.ItemModelBase IsNot Nothing AndAlso ViewModel1.ItemModelBase.WasAddedOrModifiedOrDeleted)

        ' Only items reporting WasAddedOrModifiedOrDeleted get this hook, and the first failing
        ' one ends the update.
        ServerReply = Await ViewModel.AfterUpdateUserCodeAsync

        If ServerReply.Success = False Then
          Return ServerReply
        End If

      Next
      ' Progress rises once per successful batch save, not once per item.
      If ParentUpdateableViewModel Is Nothing = False Then
        ParentUpdateableViewModel.UpdateProgress += 1
      End If
    End If

    'Process ProcessPostSave Items
    For Each ViewModel In Me.VmList

      ' Runs for every item in the list, changed or not.
      ServerReply = Await ViewModel.AfterUpdateProcessUserCodeAsync

      If ServerReply.Success = False Then
        ' Only the failing item has Modified cleared; later items are skipped and no changes are
        ' accepted.
        ViewModel.Modified = False
        Return ServerReply
      End If

    Next

    'Set all Modified to False
    For Each ViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      ' The loop iterates a ToList copy, so removing an item below does not disturb the
      ' enumeration.
      ViewModel.ItemModel.AcceptAllChanges()

      ' An item left in the DeleteNew state after accepting changes is dropped from the list.
      If ViewModel.ItemModel.ObjectState = ObjectStateEnum.DeleteNew Then
        VmList.Remove(ViewModel)
      End If

    Next

    ' Holds the reply of the last post-process hook, or the save reply or new context if the list
    ' was empty.
    Return ServerReply
  End Function

  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    ' Has no lookups to fetch, so it always reports True.
    Return Await Task.FromResult(True)
  End Function

End Class
