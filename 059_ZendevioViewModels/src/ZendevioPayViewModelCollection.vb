''' <summary>
''' Holds a list of ZendevioPayViewModel items backed by ZendevioPayProxy. It loads items from the
''' server by ID, by page or by Zendevio ID, and writes changed items back. The list loads pass
''' through LoadListAsync, which initialises a view model per model and then refreshes the
''' collection with the first item current. UpdateListAsync sends only the items that need updating
''' and runs the per-item after-update hooks before it accepts changes and drops deleted items. When
''' a parent updateable view model is set, the collection raises UpdateStages and UpdateProgress on
''' it.
''' </summary>
Public Class ZendevioPayViewModelCollection
  Inherits Tortenix.Core.ViewModels.ListBaseViewModelCollection(Of ZendevioPayViewModel)


  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' When ParentViewModel is omitted it falls back to ParentUpdateableViewModel. The parents and
  ''' the dependency flag are assigned before InitialiseViewModel and DefineMenuToolBar run.
  ''' </summary>
  Public Sub New(ByVal ParentUpdateableViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel,
                       ByVal ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel,
                       Optional ByVal ParentViewModel As Tortenix.Core.ViewModels.IUpdateableViewModel = Nothing,
                       Optional ByVal IsDependancyViewModel As Boolean = True)
    MyBase.New()

    Me.ParentUpdateableViewModel = ParentUpdateableViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentUpdateableViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel

    InitialiseViewModel()
    DefineMenuToolBar()
  End Sub

  ''' <summary>
  ''' Adds at most one stage however many items are pending, so three modified items still give +1.
  ''' Nothing is added when there is no parent or no pending item.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If ParentUpdateableViewModel IsNot Nothing Then
      ' Items without a model are ignored when counting pending changes.
      If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentUpdateableViewModel.UpdateStages += 1
      End If
    End If
  End Sub
#Region " Designtime Data "

  ''' <summary>
  ''' Uses the parameterless constructor, so no parents are set and InitialiseViewModel is not
  ''' called. The instance holds one sample item.
  ''' </summary>
  Public Shared ReadOnly Property ZendevioPayViewModelCollection_DesignMode As ZendevioPayViewModelCollection
    Get
      Dim ViewModel As New ZendevioPayViewModelCollection()
      ViewModel.VmList.Add(ZendevioPayViewModel.ZendevioPayViewModel_DesignMode)

      Return ViewModel
    End Get
  End Property

#End Region

#Region " Data Methods "

  Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Dim ServerReply As Tortenix.Xperios.Core.ServerModelReplyContext(Of Zendevio.Models.ZendevioPayModel) = Await (New Zendevio.DataProxy.ZendevioPayProxy(UseMaster)).GetZendevioPayAsync(ID)

    ' The list is cleared only for a successful reply with a model. Otherwise the current items
    ' stay and the failing reply is still returned.
    If ServerReply.Success AndAlso (ServerReply.Model IsNot Nothing) Then
      Me.VmList.Clear()
      Dim ViewModel As New ZendevioPayViewModel(Me, True, ServerReply.Model)
      Await ViewModel.InitialiseDataloadAsync
      If Not Me.IsDependancyViewModel Then
        ' Lookups load only for a collection that is not a dependency. Here LoadLookupsAsync
        ' always yields True.
        LookupsLoaded = Await LoadLookupsAsync()
      End If

      Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.FirstItem)
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    Return ServerReply

  End Function

#End Region

#Region " Dataload Methods "

  ''' <summary>
  ''' Retrieves a list of items from the database
	''' </summary>
  Public Async Function GetListAsync(ByVal Offset As Integer, Take As Integer) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

		' Offset = 0 clears the list, so a first page replaces the items while later pages append.
		' For example, Offset 50, Take 50 adds the second page after the existing 50. The proxy is
		' disposed once loading finishes.
		Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioPayModel)
		Using Proxy As New Zendevio.DataProxy.ZendevioPayProxy(Me.UseMaster)
			ServerReply = Await Proxy.GetZendevioPayListAsync(False, Offset, Take)

      Await LoadListAsync(ServerReply, Offset = 0)
    End Using
    Return ServerReply.ToServerReplyContext

  End Function

#End Region

  ''' <summary>
  ''' Retrieves the items for the Zendevio id passed in ZendevioID
  ''' </summary>
  ''' <param name="ZendevioID">The Zendevio id key used to fetch items from the server</param>
  ''' <remarks></remarks>
  Public Async Function GetItemsByZendevioIDAsync(ByVal ZendevioID As Guid) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioPayModel))

    ' Unlike GetListAsync this always clears and reloads. Lookups load after the items.
    Dim ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioPayModel) = Await (New Zendevio.DataProxy.ZendevioPayProxy(UseMaster)).GetZendevioPayByZendevioIDAsync(ZendevioID)
    Await LoadListAsync(ServerReply)
    If Not Me.IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookupsAsync()
    End If
    Return ServerReply

  End Function

  Private Async Function LoadListAsync(ByVal ServerReply As Tortenix.Xperios.Core.ServerModelListReplyContext(Of Zendevio.Models.ZendevioPayModel), Optional ByVal ClearList As Boolean = True) As Task

    ' On a failed reply the list is left as it was and no change events are raised, but
    ' RefreshCollectionList below still runs.
    If ServerReply.Success Then
      If ClearList Then
        Me.VmList.Clear()
      End If

      For Each Model As Zendevio.Models.ZendevioPayModel In ServerReply.ModelList
        Await (New ZendevioPayViewModel(Me, True, Model)).InitialiseDataloadAsync
      Next
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If
    Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.FirstItem)

  End Function

  ' Used to load child models to parent viewmodels
  Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of Zendevio.Models.ZendevioPayModel)) As Task

    For Each ItemModel As Zendevio.Models.ZendevioPayModel In ItemList
      ' Matching is on the ZendevioPay value, so an existing view model gets the new model instead
      ' of a duplicate being added.
      Dim ZendevioPayViewModel = Me.VmList.Where(Function(x) x.ZendevioPay = ItemModel.ZendevioPay).FirstOrDefault
      If ZendevioPayViewModel Is Nothing Then
        ZendevioPayViewModel = New ZendevioPayViewModel(Me, True, ItemModel)
      Else
        ZendevioPayViewModel.ItemModel = ItemModel
      End If
      ' Reused and new view models are both reinitialised and fetch their linked tables. The list
      ' is never cleared, so items absent from ItemList remain.
      Await ZendevioPayViewModel.InitialiseDataloadAsync()
      Await (ZendevioPayViewModel.GetLinkedTablesAsync)
    Next

    Me.RefreshCollectionList(Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.FirstItem)

  End Function

  Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum = Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum.AllItems) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

    Dim ServerReply As New Tortenix.Xperios.Core.ServerReplyContext
    Dim Proxy As New Zendevio.DataProxy.ZendevioPayProxy(UseMaster)

    Dim ItemModelList = (From ZendevioPayViewModel In Me.VmList Where ZendevioPayViewModel.ItemModelBase IsNot Nothing AndAlso ZendevioPayViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select ZendevioPayViewModel.ItemModel).ToList
    ' With nothing pending there is no server call and no progress increment, but the process
    ' hooks below still run for every item.
    If ItemModelList.Count > 0 Then
      ServerReply = Await Proxy.UpdateZendevioPayListAsync(ItemModelList)

      For Each ZendevioPayViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
        ' The first failing hook returns at once, so AcceptAllChanges is never reached and the
        ' items keep their pending state.
        ServerReply = Await ZendevioPayViewModel.AfterUpdateUserCodeAsync
        If Not ServerReply.Success Then
          Return ServerReply
        End If
      Next

      If ParentUpdateableViewModel IsNot Nothing Then

        ParentUpdateableViewModel.UpdateProgress += 1
      End If
    End If

    For Each ZendevioPayViewModel In Me.VmList
      ServerReply = Await ZendevioPayViewModel.AfterUpdateProcessUserCodeAsync
      If Not ServerReply.Success Then
        ' The failing item has Modified cleared before returning, and no changes are accepted.
        ZendevioPayViewModel.Modified = False
        Return ServerReply
      End If
    Next

    ' ToList takes a snapshot, because removing from VmList while enumerating a live Where query
    ' would throw.
    For Each ZendevioPayViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      ZendevioPayViewModel.ItemModel.AcceptAllChanges()
      ' After AcceptAllChanges, items still marked Deleted are removed from the collection.
      If ZendevioPayViewModel.ItemModel.ObjectState = Tortenix.Xperios.Core.DataEnums.ObjectStateEnum.Deleted Then
        Me.VmList.Remove(ZendevioPayViewModel)
      End If
    Next

    ' Returns the last reply assigned, which is the last AfterUpdateProcessUserCodeAsync result.
    ' It is an empty ServerReplyContext when VmList is empty.
    Return ServerReply

  End Function

  ''' <summary>
  ''' There are no lookups to load, so this always reports success.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    Return Await Task.FromResult(True)
  End Function

End Class
