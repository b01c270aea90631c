' Holds the list of receipt view models for a record card. It fills the list from server queries
' made through DLReceiptProxy and sends edits back to the server. Each Get method awaits a proxy
' call, then rebuilds the list, selects an item and raises change notices for vmList and
' vmFilteredList. Lookups load only when the collection is not a dependency of a parent.
' UpdateListAsync sends sync and delete lists, then the full changed models, then reloads each
' saved item's lookup model, and the parent record card's UpdateStages and UpdateProgress counters
' are bumped along the way.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

Public Class DLReceiptViewModelCollection
  Inherits ListBaseViewModelCollection(Of DLReceiptViewModel)

#Region " Constructors "
  Public Sub New()
    MyBase.New()

  End Sub

  ''' <summary>
  ''' ParentViewModel falls back to the record card when none is given. IsDependancyViewModel
  ''' defaults to True, which makes every Get method skip LoadLookups.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel,
                 ByVal ParentContainerViewModel As IContainerViewModel,
                 Optional ByVal ParentViewModel As ICommonViewModel = Nothing,
                 Optional ByVal IsDependancyViewModel As Boolean = True)

    MyBase.New()

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel

    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.IsDependancyViewModel = IsDependancyViewModel

    Me.ParentContainerViewModel = ParentContainerViewModel

  End Sub
#End Region

#Region " Methods "
  ''' <summary>
  ''' When the reply fails, the existing list is kept, but the selection step below still runs on
  ''' whatever the list holds.
  ''' </summary>
  Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of DLReceiptModel))

    If ServerReply.Success Then

      ' The list is cleared in place, so bindings to the same collection instance stay attached.
      vmList.Clear()

      For Each Model In ServerReply.ModelList
        ' The new view model is created with this collection as its owner and is not added to
        ' vmList here.
        Dim vm = New DLReceiptViewModel(Me, True, Model)
      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")

    End If

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub

  ''' <summary>
  ''' Unlike LoadList, this path makes no server call and replaces the collection instance itself.
  ''' That is why both list properties are announced afterwards.
  ''' </summary>
  Public Sub LoadDependantList(ItemList As List(Of DLReceiptModel))

    vmList = New ObjectModel.ObservableCollection(Of DLReceiptViewModel)

    For Each item In ItemList
      Dim vm = New DLReceiptViewModel(Me, True, item)
    Next

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")

  End Sub

  ''' <summary>
  ''' Takes the first item with a matching ID. An empty property name tells listeners that all of
  ''' the item's properties changed.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim itm = vmList.Where(Function(List) List.ID = ID).FirstOrDefault
    itm.RaisePropertyChanged("")
  End Sub

  ''' <summary>
  ''' Adds at most one stage per call, and only when a parent exists and at least one item has a
  ''' pending add, change or delete.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If
  End Sub

#End Region

#Region " Shared "
  ''' <summary>
  ''' Built with the parameterless constructor, so it has no parent and holds one sample item for
  ''' designers.
  ''' </summary>
  Public Shared ReadOnly Property DLReceiptViewModelCollection_DesignMode As DLReceiptViewModelCollection
    Get
      Dim DesignList As New DLReceiptViewModelCollection
      DesignList.vmList.Add(DLReceiptViewModel.DLReceiptViewModel_DesignMode)
      Return DesignList
    End Get
  End Property
#End Region

#Region " Get "
  ''' <summary>
  ''' Replaces the list with the single receipt fetched by ID. On failure, or when the model is
  ''' Nothing, the list is untouched and the reply is still returned to the caller.
  ''' </summary>
  Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
    Dim dlr = New DataProxy.DLReceiptProxy
    Dim reply = Await dlr.GetDLReceiptAsync(ID, False)
    If reply.Success Then
      If reply.Model IsNot Nothing Then
        vmList.Clear()
        Dim vm = New DLReceiptViewModel(Me, True, reply.Model)
        ' Lookups load only when the collection stands alone. The same check follows each
        ' GetItemsBy method.
        If Not Me.IsDependancyViewModel Then
          Dim x = Me
          x.LookupsLoaded = Await LoadLookups()
        End If
        SetSelected(-1, True)

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
      End If
    End If
    Return reply
  End Function

  ''' <summary>
  ''' Each GetItemsBy method follows the same pattern: query the proxy, hand the reply to LoadList,
  ''' then load lookups if the collection is independent.
  ''' </summary>
  Public Async Function GetItemsByCardTransaction(CardTransaction As Guid) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))
    Dim dp = New DataProxy.DLReceiptProxy
    Dim reply = Await dp.GetDLReceiptByCardTransactionAsync(CardTransaction, False)
    LoadList(reply)
    If Not Me.IsDependancyViewModel Then
      Dim x = Me
      x.LookupsLoaded = Await LoadLookups()
    End If
    Return reply
  End Function


  Public Async Function GetItemsByDebtor(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))
    Dim dlr = New DataProxy.DLReceiptProxy

    Dim reply = Await dlr.GetDLReceiptByDebtorAsync(Debtor, False)
    LoadList(reply)
    If Not Me.IsDependancyViewModel Then
      Dim x = Me
      x.LookupsLoaded = Await LoadLookups()
    End If
    Return reply

  End Function


  Public Async Function GetItemsByInvoiceTransID(InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))
    Dim dp = New DataProxy.DLReceiptProxy
    Dim reply = Await dp.GetDLReceiptByInvoiceTransIDAsync(InvoiceTransID, False)
    LoadList(reply)
    If Not Me.IsDependancyViewModel Then
      Dim x = Me
      x.LookupsLoaded = Await LoadLookups()
    End If
    Return reply
  End Function

  Public Async Function GetItemsByTransNo(TransNo As Integer) As Task(Of ServerModelListReplyContext(Of DLReceiptModel))
    Dim dlr = New DataProxy.DLReceiptProxy
    Dim reply = Await dlr.GetDLReceiptByTransNoAsync(TransNo, False)
    LoadList(reply)
    If Not Me.IsDependancyViewModel Then
      Dim x = Me
      x.LookupsLoaded = Await LoadLookups()
    End If
    Return reply
  End Function

#End Region

#Region " Save "
  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    Dim serverReply As New ServerReplyContext
    Dim dlrP As New DataProxy.DLReceiptProxy

    Dim SyncList As New List(Of syncDLReceiptModel)
    Dim SyncDeleteList As New List(Of Guid)

    ' Because of the ElseIf, a changed item whose lookup view model allows property changes goes
    ' to the sync list even if it is deleted. A deleted item without that lookup view model goes
    ' to the delete list.
    For Each DLReceiptVM In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
      If DLReceiptVM.LKDLReceiptViewModel IsNot Nothing AndAlso DLReceiptVM.LKDLReceiptViewModel.ModifyProperties Then

        Dim x As New syncDLReceiptModel
        With x
          .TransID = DLReceiptVM.TransID
          .TransNo = DLReceiptVM.TransNo
          .TransDate = DLReceiptVM.TransDate
          .TransValue = DLReceiptVM.TransValue
          .ReceiptType = DLReceiptVM.ReceiptType.Value
          .Narrative = DLReceiptVM.Narrative
          .ChequeNo = DLReceiptVM.ChequeNo
          .Debtor = DLReceiptVM.Debtor
          .InvoiceTransID = DLReceiptVM.InvoiceTransID
          .CardTransaction = DLReceiptVM.CardTransaction
          .PaySlipNo = DLReceiptVM.PaySlipNo
          .PaySlipDate = DLReceiptVM.PaySlipDate
        End With

        ' Is this item Level > 0 Mod? add it to the sync list
        SyncList.Add(x)
      ElseIf DLReceiptVM.ItemModelBase.IsDeleted Then
        ' Is this item Delted ? add the id to the sync Delete list
        SyncDeleteList.Add(DLReceiptVM.TransID)
      End If

    Next

    ' Updates are sent before deletes. A failed reply is returned at once, so the later phases
    ' never run.
    If SyncList.Count > 0 Then
      serverReply = Await dlrP.UpdateDLReceiptListToSyncAsync(True, SyncList, False)
      If Not serverReply.Success Then Return serverReply
    End If

    If SyncDeleteList.Count > 0 Then
      serverReply = Await dlrP.DeleteDLReceiptListToSyncAsync(True, SyncDeleteList, False)
      If Not serverReply.Success Then Return serverReply
    End If

    ' The filter matches the sync loop, so deleted items are included too. For example, with no
    ' changed items all three lists are empty, no server call is made, and a new
    ' ServerReplyContext is returned.
    Dim ModelList = (From DLReceiptViewModel In vmList.Where(Function(DLReceiptViewModel) DLReceiptViewModel.ItemModelBase IsNot Nothing AndAlso DLReceiptViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted) Select DLReceiptViewModel.ItemModel).ToList

    If ModelList.Count > 0 Then
      ' This reply overwrites the earlier ones, so the caller sees the result of the last call
      ' made.
      serverReply = Await dlrP.UpdateDLReceiptListAsync(ModelList, False)

      If serverReply.Success Then
        Dim ServerLKReply As ServerLKModelReplyContext(Of LKDLReceiptModel)
        'Load Lookups back to Model
        For Each DLReceiptVM In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
          ' Lookups are fetched one item at a time. A failed lookup reply is skipped without
          ' affecting the returned reply.
          ServerLKReply = Await dlrP.DLReceiptLookupItemAsync(DLReceiptVM.TransID, False)
          If ServerLKReply.Success Then
            If DLReceiptVM.LKDLReceiptViewModel IsNot Nothing Then
              DLReceiptVM.LKDLReceiptViewModel.LKDLReceiptModel = ServerLKReply.Model
            End If
          End If
        Next
      End If

      ' Increment the ParentRecordCards Progress
      If ParentRecordCardViewModel IsNot Nothing Then
        ' Progress rises whenever changed models were sent, whether or not the update succeeded.
        ParentRecordCardViewModel.UpdateProgress += 1
      End If
    End If

    Return serverReply
  End Function
#End Region

#Region " LoadLookups "
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)
    ' Loads nothing and always yields True, which the Get methods store in LookupsLoaded.
    Return Await Task.FromResult(True)
  End Function
#End Region

End Class
