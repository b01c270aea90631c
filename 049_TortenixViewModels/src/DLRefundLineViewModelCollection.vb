' Holds the refund line view models for a parent record card and moves their data between the view
' and the server through DLRefundLineProxy. GetItem, the two GetItemsBy methods and
' LoadDependantList rebuild vmList from server or caller models, set a selection and raise change
' notices for vmList and vmFilteredList. UpdateListAsync sends pending changes in ordered steps
' and then refreshes lookup data. IncrementUpdateStages and UpdateListAsync step the parent record
' card's UpdateStages and UpdateProgress counters.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public Class DLRefundLineViewModelCollection
  Inherits ListBaseViewModelCollection(Of DLRefundLineViewModel)

#Region " Constructors "
  Public Sub New()
  End Sub

  ''' <summary>
  ''' When no ParentViewModel is given, the record card also serves as the direct parent; by default
  ''' the collection counts as a dependency view model and skips lookup loading.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, _
                 ByVal ParentContainerViewModel As IContainerViewModel, _
                 Optional ByVal ParentViewModel As ICommonViewModel = Nothing, _
                 Optional ByVal IsDependancyViewModel As Boolean = True)

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel

    If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel

  End Sub
#End Region

#Region " Methods "
  ''' <summary>
  ''' A failed reply leaves vmList untouched, but the selection is still reset if the old list has
  ''' items.
  ''' </summary>
  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of Models.DLRefundLineModel))
    If ServerReply.Success Then
      vmList.Clear()

      For Each newModel In ServerReply.ModelList
        ' The new view model is handed this collection as its first argument and is not added to
        ' vmList here; the later Count check relies on vmList being filled through that
        ' constructor.
        Dim newDLRefundLineViewModel As New DLRefundLineViewModel(Me, True, newModel, Nothing)
      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    If vmList.Count > 0 Then SetSelected(-1, True)
  End Sub

  Public Sub LoadDependantList(ByVal ItemList As List(Of Models.DLRefundLineModel))
    ' A new collection instance replaces the old one rather than clearing it, so the change
    ' notices below are what make bindings pick up the new list.
    vmList = New ObservableCollection(Of DLRefundLineViewModel)

    For Each newModel In ItemList
      Dim newDLRefundLineViewModel As New DLRefundLineViewModel(Me, True, newModel, Nothing)
    Next

    If vmList.Count > 0 Then SetSelected(-1, True)

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")
  End Sub

  Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
    Dim DLRefundLine As DLRefundLineViewModel = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
    DLRefundLine.RaisePropertyChanged("")
  End Sub


  ''' <summary>
  ''' Adds exactly 1 per call whenever any item is pending, whatever the number: three pending lines
  ''' still add 1.0 to UpdateStages.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If Not ParentRecordCardViewModel Is Nothing Then
      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1.0R
      End If
    End If
  End Sub
#End Region

#Region " XAML Support "
  ''' <summary>
  ''' Supplies a one-item sample collection for the XAML designer, built without a parent record
  ''' card.
  ''' </summary>
  Public Shared ReadOnly Property DLRefundLineViewModelCollection_DesignMode As DLRefundLineViewModelCollection
    Get
      Dim NewDLRefundLineViewModelCollection As New DLRefundLineViewModelCollection
      NewDLRefundLineViewModelCollection.vmList.Add(DLRefundLineViewModel.DLRefundLineViewModel_DesignMode)

      Return NewDLRefundLineViewModelCollection
    End Get
  End Property
#End Region

#Region " Commands "

  ''' <summary>
  ''' The list is cleared and rebuilt only when the server succeeds and returns a model; otherwise
  ''' the current list stays and the reply is returned unchanged.
  ''' </summary>
  Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim DLRefundLineProxy As New DataProxy.DLRefundLineProxy
    Dim ServerReply As ServerModelReplyContext(Of Models.DLRefundLineModel) = Await DLRefundLineProxy.GetDLRefundLineAsync(ID, False)

    If ServerReply.Success Then
      If Not ServerReply.Model Is Nothing Then
        vmList.Clear()

        Dim newDLRefundLineViewModel As New DLRefundLineViewModel(Me, True, ServerReply.Model, Nothing)
        If Not IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookups

        SetSelected(-1, True)

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

      End If
    End If

    Return ServerReply
  End Function

  Public Async Function GetItemsByTransID(TransID As Guid) As Task(Of ServerModelListReplyContext(Of Models.DLRefundLineModel))

    Dim DLRefundLineProxy As New DataProxy.DLRefundLineProxy
    Dim ServerModelListReply As ServerModelListReplyContext(Of Models.DLRefundLineModel) = Await DLRefundLineProxy.GetDLRefundLineByTransIDAsync(TransID, False)
    LoadList(ServerModelListReply)

    ' Runs whether or not the reply succeeded.
    If Not IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookups

    Return ServerModelListReply

  End Function

  Public Async Function GetItemsByCardTransaction(CardTransaction As Guid) As Task(Of ServerModelListReplyContext(Of Models.DLRefundLineModel))

    Dim DLRefundLineProxy As New DataProxy.DLRefundLineProxy
    Dim ServerModelListReply As ServerModelListReplyContext(Of Models.DLRefundLineModel) = Await DLRefundLineProxy.GetDLRefundLineByCardTransactionAsync(CardTransaction, False)
    LoadList(ServerModelListReply)

    If Not IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookups

    Return ServerModelListReply

  End Function

  ''' <summary>
  ''' If no item is pending, none of the proxy calls run and the freshly created reply is returned.
  ''' </summary>
  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext
    Dim DLRefundLineProxy As New DataProxy.DLRefundLineProxy
    Dim syncCollection As New List(Of Models.syncDLRefundLineModel)
    Dim syncCollectionDelete As New List(Of Guid)

    For Each DLRefundLine In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
      ' Items whose lookup view model reports ModifyProperties go to the sync update even when
      ' they are deleted; only the remaining deleted items are queued for sync deletion.
      If DLRefundLine.LKDLRefundLineViewModel IsNot Nothing AndAlso DLRefundLine.LKDLRefundLineViewModel.ModifyProperties Then
        Dim syncModel As New Models.syncDLRefundLineModel
        With syncModel
          .TransLineID = DLRefundLine.TransLineID
          .TransID = DLRefundLine.TransID
          .RefundType = DLRefundLine.RefundType.Value
          .CardTransaction = DLRefundLine.CardTransaction
          .ManualRef = DLRefundLine.ManualRef
          .TransValue = DLRefundLine.TransValue
        End With
        syncCollection.Add(syncModel)
      ElseIf DLRefundLine.ItemModelBase.IsDeleted Then
        syncCollectionDelete.Add(DLRefundLine.TransLineID)
      End If
    Next

    If syncCollection.Count > 0 Then
      ServerReply = Await DLRefundLineProxy.UpdateDLRefundLineListToSyncAsync(True, syncCollection, False)
      ' A failed sync update returns at once, so the sync deletion and main update are not
      ' attempted.
      If Not ServerReply.Success Then Return ServerReply
    End If

    If syncCollectionDelete.Count > 0 Then
      ServerReply = Await DLRefundLineProxy.DeleteDLRefundLineListToSyncAsync(True, syncCollectionDelete, False)
      If Not ServerReply.Success Then Return ServerReply
    End If

    ' Every pending item is sent here, deleted ones included, after both sync steps have
    ' succeeded.
    Dim DLRefundLineModels As List(Of Models.DLRefundLineModel) = vmList.Where(Function(x) x.ItemModelBase IsNot Nothing _
                                       AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Select(Function(DLRefundLineViewModel) DLRefundLineViewModel.ItemModel).ToList

    If DLRefundLineModels.Count > 0 Then

      ServerReply = Await DLRefundLineProxy.UpdateDLRefundLineListAsync(DLRefundLineModels, False)

      If ServerReply.Success Then
        ' Each added or modified line is looked up one at a time so its lookup view model shows
        ' the server's saved state; a failed lookup leaves that line's old lookup model in place.
        For Each DLRefundLine In vmList.Where(Function(x) (x.ItemModelBase IsNot Nothing) AndAlso (x.ItemModelBase.WasAddedOrModified))
          Dim lookUpReply = Await DLRefundLineProxy.DLRefundLineLookupItemAsync(DLRefundLine.TransLineID, False)
          If lookUpReply.Success Then
            If Not DLRefundLine.LKDLRefundLineViewModel Is Nothing Then
              DLRefundLine.LKDLRefundLineViewModel.LKDLRefundLineModel = lookUpReply.Model
            End If
          End If
        Next
      End If

      ' Progress is counted whenever the main update was sent, even if the server reported
      ' failure.
      If Not Me.ParentRecordCardViewModel Is Nothing Then Me.ParentRecordCardViewModel.UpdateProgress += 1.0R

    End If

    Return ServerReply
  End Function

#End Region

#Region " IsDependantViewModel "

  ''' <summary>
  ''' Nothing needs loading, so this completes immediately with True.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    Return Await Task.FromResult(True)
  End Function

#End Region

End Class
