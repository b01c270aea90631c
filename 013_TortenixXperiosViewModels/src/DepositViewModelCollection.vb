' Manages a list of deposit view models, built from lookup (LK) models or full deposit models
' fetched through DepositProxy. It also supplies localised grid column labels and sends changes
' back to the server. The loading methods either clear VmList first or append to it, and the
' filtered lookups skip TransIDs already present when appending. Selecting an item resolves its
' deposit and refund card transactions through the parent's CardTransactionViewModelCollection, so
' the parent must implement IContactLedgerViewModelCollection. UpdateListAsync runs the per-item
' user-code hooks around the proxy calls in a fixed order and stops at the first failed reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class DepositViewModelCollection
  Inherits ListBaseViewModelCollection(Of DepositViewModel)

  ''' <summary>
  ''' Starts False and is set True after the first call to CurrentListViewModelChangedAsync, even if
  ''' a lookup failed; nothing shown resets it, so later selections skip the card transaction
  ''' lookups.
  ''' </summary>
  Private CardTransactionsLoaded As Boolean = False

#Region "Constructors"

  ''' <summary>
  ''' Root, parent and dependency flag are stored, and ComplexViewModel is cleared, before
  ''' InitialiseViewModel is called, so those values are already in place when it runs.
  ''' </summary>
  Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
    SetRootViewModel(RootViewModel)
    Me.ParentViewModel = ParentViewModel
    Me.IsDependancyViewModel = IsDependancyViewModel

    MyBase.ComplexViewModel = False

    InitialiseViewModel()

  End Sub

#End Region

#Region "Column Labels"

  ''' <summary>
  ''' Every label property follows the same pattern: a user-defined description found by
  ''' UserGetLabelDsc wins; otherwise the language string for the same key is used, with the English
  ''' text as its default.
  ''' </summary>
  Public ReadOnly Property CardTransaction_ColLabel As String
    Get
      Dim Label = ""
      If UserGetLabelDsc("CardTransaction", Label) = False Then
        Label = XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property Debtor_ColLabel As String
    Get
      Dim Label = ""
      If UserGetLabelDsc("Debtor", Label) = False Then
        Label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property Narrative_ColLabel As String
    Get
      Dim Label = ""
      If UserGetLabelDsc("Narrative", Label) = False Then
        Label = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property ReceiptType_ColLabel As String
    Get
      Dim Label = ""
      If UserGetLabelDsc("ReceiptType", Label) = False Then
        Label = XperiosLanguage.GetLanguageString("ReceiptType", "Receipt Type")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property RefundCardTransaction_ColLabel As String
    Get
      Dim Label = ""
      If UserGetLabelDsc("RefundCardTransaction", Label) = False Then
        Label = XperiosLanguage.GetLanguageString("RefundCardTransaction", "Refund Card Transaction")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property RefundDate_ColLabel As String
    Get
      Dim Label = ""
      If UserGetLabelDsc("RefundDate", Label) = False Then
        Label = XperiosLanguage.GetLanguageString("RefundDate", "Refund Date")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property SourceID_ColLabel As String
    Get
      Dim Label = ""
      If UserGetLabelDsc("SourceID", Label) = False Then
        Label = XperiosLanguage.GetLanguageString("SourceID", "Source ID")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property SourceType_ColLabel As String
    Get
      Dim Label = ""
      If UserGetLabelDsc("SourceType", Label) = False Then
        Label = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property TransDate_ColLabel As String
    Get
      Dim Label = ""
      If UserGetLabelDsc("TransDate", Label) = False Then
        Label = XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property TransID_ColLabel As String
    Get
      Dim Label = ""
      If UserGetLabelDsc("TransID", Label) = False Then
        Label = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
      End If
      Return Label
    End Get
  End Property

  Public ReadOnly Property TransValue_ColLabel As String
    Get
      Dim Label = ""
      If UserGetLabelDsc("TransValue", Label) = False Then
        Label = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
      End If
      Return Label
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Adds at most one to the root's UpdateStages, however many items are pending; for example,
  ''' three modified deposits still count as a single stage. Items whose ItemModelBase is Nothing
  ''' are ignored, and nothing happens without a root.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If Me.RootViewModel Is Nothing = False Then
      If Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
        Me.RootViewModel.UpdateStages += 1
      End If
    End If

  End Sub

#Region "Other Properties"

  Public ReadOnly Property CardTransactionViewModelCollection() As CardTransactionViewModelCollection
    Get
      ' DirectCast raises an InvalidCastException if the parent does not implement
      ' IContactLedgerViewModelCollection, so this property needs a parent of that kind.
      Return DirectCast(ParentViewModel, IContactLedgerViewModelCollection).CardTransactionViewModelCollection
    End Get
  End Property


#End Region

#Region "Lookup Object Actions"

  ''' <summary>
  ''' The deposit and refund card transactions are fetched separately. Each is skipped when its key
  ''' is Nothing, and a failed fetch is reported without stopping the other fetch or the base call.
  ''' </summary>
  Public Overrides Async Function CurrentListViewModelChangedAsync(value As DepositViewModel) As Task(Of Boolean)
    If Me.CardTransactionsLoaded = False Then
      If value.CardTransaction IsNot Nothing Then
        Dim NewCardTransactionReply As ServerObjectReplyContext(Of CardTransactionViewModel) = Await Me.CardTransactionViewModelCollection.GetLookupItemAsync(value.CardTransaction)
        If NewCardTransactionReply.Success = False Then
          DisplayErrorMessage("Load Deposit Card Transactions", NewCardTransactionReply.ErrorContext)
        Else
          value.DepositCardTransactionViewModel = NewCardTransactionReply.ReplyObject
        End If
      End If
      If value.RefundCardTransaction IsNot Nothing Then
        Dim NewCardTransactionReply As ServerObjectReplyContext(Of CardTransactionViewModel) = Await Me.CardTransactionViewModelCollection.GetLookupItemAsync(value.RefundCardTransaction)
        If NewCardTransactionReply.Success = False Then
          DisplayErrorMessage("Load Deposit Card Transactions", NewCardTransactionReply.ErrorContext)
        Else
          value.RefundCardTransactionViewModel = NewCardTransactionReply.ReplyObject
        End If
      End If

      ' Set even when one or both fetches failed, so a failed fetch is not retried on a later
      ' selection.
      Me.CardTransactionsLoaded = True
    End If
    ' The base handler always runs, whatever the card transaction fetches returned, and its result
    ' becomes this method's result.
    Return Await MyBase.CurrentListViewModelChangedAsync(value)
  End Function

  ''' <summary>
  ''' Gets a Deposit viewmodel from the database.
  ''' </summary>
  ''' <param name="ID">ID</param>
  ''' <returns>Deposit ViewModel object.</returns>
  Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of DepositViewModel))
    ' On failure this reply carries only the error, and ReplyObject stays unset.
    Dim ServerReply As New ServerObjectReplyContext(Of DepositViewModel)

    Using DepositProxy As New DepositProxy(Me.UseMaster)
      Dim DepositLookupReply As ServerLKModelReplyContext(Of LKDepositModel) = Await DepositProxy.DepositLookupItemAsync(ID)
      If DepositLookupReply.Success = False Then
        ServerReply.SetError(DepositLookupReply.ErrorContext, "")
        Return ServerReply
      End If

      ' The view model is built from the lookup model alone, with Nothing passed in place of a
      ' full DepositModel.
      Dim NewViewModel As New DepositViewModel(Me, True, Nothing, New LKDepositViewModel With {.LKDepositModel = DepositLookupReply.Model})

      Await NewViewModel.InitialiseDataloadAsync()

      ServerReply.ReplyObject = NewViewModel
      ' A successful lookup also makes the new view model the current list item, which can trigger
      ' CurrentListViewModelChangedAsync.
      Await Me.SetCurrentListItemAsync(NewViewModel)
    End Using
    Return ServerReply
  End Function

  ''' <summary>
  ''' Gets a deposit viewmodel list from the database.
  ''' </summary>
  ''' <param name="Predicate">predicate.</param>
  ''' <returns>Server reply object with a deposit viewmodel list.</returns>
  Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the server call, so a failed lookup with ClearList True leaves
    ' the list empty.
    If ClearList = True Then Me.VmList.Clear()

    Using DepositProxy As New DepositProxy(Me.UseMaster)
      Dim DepositLookupList As ServerLKModelListReplyContext(Of LKDepositModel) = Await DepositProxy.DepositLookupAsync(Predicate)
      ' A failed lookup returns its own reply, converted; on success a fresh, empty
      ' ServerReplyContext is returned.
      If DepositLookupList.Success = False Then Return DepositLookupList.ToServerReplyContext

      For Each LKDepositModel As LKDepositModel In DepositLookupList.ModelList
        ' No explicit Add appears here; each view model is constructed with this collection as its
        ' owner and then initialised.
        Dim NewViewModel As New DepositViewModel(Me, True, Nothing, New LKDepositViewModel With {.LKDepositModel = LKDepositModel})
        Await NewViewModel.InitialiseDataloadAsync()
      Next
    End Using

    ' Only this unfiltered lookup calls RefreshCollectionList; the filtered lookups below return
    ' without it.
    Me.RefreshCollectionList()

    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Gets a deposit viewmodel list for a specific refund card transaction from the database.
  ''' </summary>
  ''' <param name="RefundCardTransaction">RefundCardTransaction.</param>
  ''' <returns>Server reply object with a deposit viewmodel list.</returns>
  Public Async Function GetLookupByRefundCardTransactionAsync(RefundCardTransaction As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()

    Using DepositProxy As New DepositProxy(Me.UseMaster)
      Dim DepositLookupList As ServerLKModelListReplyContext(Of LKDepositModel) = Await DepositProxy.DepositLookupByRefundCardTransactionAsync(RefundCardTransaction)
      If DepositLookupList.Success = False Then Return DepositLookupList.ToServerReplyContext

      For Each LKDepositModel As LKDepositModel In DepositLookupList.ModelList
        ' The duplicate check applies only when appending. For example, if VmList already holds
        ' TransID A and the reply has A and B, only B gets a new view model.
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.TransID = LKDepositModel.TransID) Then Continue For
        Dim NewViewModel As New DepositViewModel(Me, True, Nothing, New LKDepositViewModel With {.LKDepositModel = LKDepositModel})
        Await NewViewModel.InitialiseDataloadAsync()
      Next
    End Using

    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Gets a deposit viewmodel list for a specific card transaction from the database.
  ''' </summary>
  ''' <param name="CardTransaction">CardTransaction.</param>
  ''' <returns>Server reply object with a deposit viewmodel list.</returns>
  Public Async Function GetLookupByCardTransactionAsync(CardTransaction As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()

    Using DepositProxy As New DepositProxy(Me.UseMaster)
      Dim DepositLookupList As ServerLKModelListReplyContext(Of LKDepositModel) = Await DepositProxy.DepositLookupByCardTransactionAsync(CardTransaction)
      If DepositLookupList.Success = False Then Return DepositLookupList.ToServerReplyContext

      For Each LKDepositModel As LKDepositModel In DepositLookupList.ModelList
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.TransID = LKDepositModel.TransID) Then Continue For
        Dim NewViewModel As New DepositViewModel(Me, True, Nothing, New LKDepositViewModel With {.LKDepositModel = LKDepositModel})
        Await NewViewModel.InitialiseDataloadAsync()
      Next
    End Using

    Return New ServerReplyContext
  End Function

  ''' <summary>
  ''' Gets a deposit viewmodel list for a specific debtor from the database.
  ''' </summary>
  ''' <param name="Debtor">Debtor.</param>
  ''' <returns>Server reply object with a deposit viewmodel list.</returns>
  Public Async Function GetLookupByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
    If ClearList = True Then Me.VmList.Clear()

    Using DepositProxy As New DepositProxy(Me.UseMaster)
      Dim DepositLookupList As ServerLKModelListReplyContext(Of LKDepositModel) = Await DepositProxy.DepositLookupByDebtorAsync(Debtor)
      If DepositLookupList.Success = False Then Return DepositLookupList.ToServerReplyContext

      For Each LKDepositModel As LKDepositModel In DepositLookupList.ModelList
        If ClearList = False AndAlso Me.VmList.Any(Function(x) x.TransID = LKDepositModel.TransID) Then Continue For
        Dim NewViewModel As New DepositViewModel(Me, True, Nothing, New LKDepositViewModel With {.LKDepositModel = LKDepositModel})
        Await NewViewModel.InitialiseDataloadAsync()
      Next
    End Using

    Return New ServerReplyContext
  End Function

#End Region

#Region "Get/Load Object Actions"
  ''' <summary>
  ''' Gets the object based on ID.
  ''' </summary>
  ''' <param name="ID">ID.</param>
  ''' <returns>Server reply object.</returns>
  Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
    ' A failed reply is returned unchanged and the current list is left as it was.
    Dim GetDashboardAccountReply As ServerModelReplyContext(Of DepositModel) = Await New DepositProxy(Me.UseMaster).GetDepositModelAsync(ID)

    If GetDashboardAccountReply.Success = True Then

      With GetDashboardAccountReply

        ' The list is replaced only when the server actually returned a model; a successful reply
        ' with no model leaves VmList untouched.
        If .Model Is Nothing = False Then
          Me.VmList.Clear()

          Dim NewViewModel As New DepositViewModel(Me, True, .Model)
          Await NewViewModel.InitialiseDataloadAsync()
          ' Lookups are loaded only for a collection that is not a dependency of another view
          ' model; dependency collections leave this to their owner.
          If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
          End If
          Me.RaisePropertyChanged("VmList") : Me.RaisePropertyChanged("VmFilteredList")
        End If
      End With
    End If

    Return GetDashboardAccountReply
  End Function

  ''' <summary>
  ''' Gets a complete list of Deposit viewmodels from the DataProxy.
  ''' </summary>
  ''' <returns>Server reply object.</returns>
  Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
    Using DepositProxy As New DepositProxy(Me.UseMaster)
      Dim DepositListReply As ServerModelListReplyContext(Of DepositModel) = Await DepositProxy.GetDepositModelListAsync(IncludeArchive, Offset, Take)
      ' Offset 0 means the first page, so the list is cleared; any later page, such as Offset 50,
      ' is appended to what is already loaded.
      Await LoadListAsync(DepositListReply, Offset = 0)
      Return DepositListReply.ToServerReplyContext
    End Using
  End Function

  ''' <summary>
  ''' Gets a list of Deposit viewmodels for a refund card transaction from the DataProxy.
  ''' </summary>
  ''' <returns>Server reply object.</returns>
  Public Async Function GetItemsByRefundCardTransactionAsync(RefundCardTransaction As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DepositModel))

    Dim DepositListReply As ServerModelListReplyContext(Of DepositModel) = Await New DepositProxy(Me.UseMaster).GetDepositModelListByRefundCardTransactionAsync(RefundCardTransaction)
    ' ClearList defaults to False here, so by default the results are appended to the current
    ' list.
    Await LoadListAsync(DepositListReply, ClearList)

    If Me.IsDependancyViewModel = False Then
      ' Runs even when the proxy reply failed, because LoadListAsync only returns early and this
      ' method does not check the reply.
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return DepositListReply
  End Function

  ''' <summary>
  ''' Gets a list of Deposit viewmodels for a card transaction from the DataProxy.
  ''' </summary>
  ''' <returns>Server reply object.</returns>
  Public Async Function GetItemsByCardTransactionAsync(CardTransaction As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DepositModel))

    Dim DepositListReply As ServerModelListReplyContext(Of DepositModel) = Await New DepositProxy(Me.UseMaster).GetDepositModelListByCardTransactionAsync(CardTransaction)
    Await LoadListAsync(DepositListReply, ClearList)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return DepositListReply
  End Function

  ''' <summary>
  ''' Gets a list of Deposit viewmodels for a debtor from the DataProxy.
  ''' </summary>
  ''' <returns>Server reply object.</returns>
  Public Async Function GetItemsByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DepositModel))

    Dim DepositListReply As ServerModelListReplyContext(Of DepositModel) = Await New DepositProxy(Me.UseMaster).GetDepositModelListByDebtorAsync(Debtor)
    Await LoadListAsync(DepositListReply, ClearList)

    If Me.IsDependancyViewModel = False Then
      Me.LookupsLoaded = Await Me.LoadLookupsAsync()
    End If

    Return DepositListReply
  End Function

  ''' <summary>
  ''' Loads a Deposit replycontext into the viewmodels in the current list.
  ''' </summary>
  ''' <param name="ServerReply">Replycontext of models.</param>
  Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of DepositModel), Optional ClearList As Boolean = True) As Task
    ' Returning before the clear keeps the existing items when the server call fails.
    If ServerReply.Success = False Then Exit Function

    If ClearList = True Then Me.VmList.Clear()

    For Each Item As DepositModel In ServerReply.ModelList
      Await New DepositViewModel(Me, True, Item).InitialiseDataloadAsync()
    Next

    ' Change notifications are raised for both the full and the filtered list, so bindings to
    ' either refresh.
    Me.RaisePropertyChanged("VmList") : Me.RaisePropertyChanged("VmFilteredList")
  End Function

  ''' <summary>
  ''' Loads a list of Deposit models into the viewmodels in the current list.
  ''' </summary>
  ''' <param name="ItemList">List of models.</param>
  Public Async Function LoadDependantListAsync(ItemList As List(Of DepositModel)) As Task
    ' Items are matched on TransID: an existing view model gets the new model in place, and an
    ' unmatched TransID gets a new view model.
    For Each Item As DepositModel In ItemList
      Dim CurrentViewModel As DepositViewModel = Me.VmList.Where(Function(x) x.TransID = Item.TransID).FirstOrDefault
      If CurrentViewModel Is Nothing Then
        CurrentViewModel = New DepositViewModel(Me, True, Item)
      Else
        CurrentViewModel.ItemModel = Item
      End If

      Await CurrentViewModel.InitialiseDataloadAsync()
      ' Linked tables are fetched after initialisation, for both new and reused view models, one
      ' item at a time.
      Await CurrentViewModel.GetLinkedTablesAsync()
    Next

  End Function

#End Region

#Region "Update Actions"

  Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.UpdateAll) As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext
    Dim DepositProxy As New DepositProxy(Me.UseMaster)
    Dim AddedOrModifiedList As New List(Of DepositModel)
    Dim ToDeleteList As New List(Of Guid)

    ' The pre-process hook runs for every item, changed or not, and the first failed reply aborts
    ' the whole update before anything is sent.
    For Each CurrentViewModel In Me.VmList
      ServerReply = Await CurrentViewModel.BeforeUpdateProcessUserCodeAsync
      If ServerReply.Success = False Then Return ServerReply
    Next

    For Each CurrentViewModel In Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
      ServerReply = Await CurrentViewModel.BeforeUpdateUserCodeAsync
      If ServerReply.Success = False Then Return ServerReply
    Next

    ' Despite its name, this list holds the models that do need updating for the given
    ' ObjectStateAction.
    Dim FNotModifiedList = Me.VmList.Where(Function(DepositViewModel) DepositViewModel.ItemModelBase Is Nothing = False AndAlso DepositViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(DepositViewModel) DepositViewModel.ItemModel).ToList
    ' When nothing needs updating, the proxy calls, after-update hooks and progress step are all
    ' skipped, but the after-process hooks below still run.
    If FNotModifiedList.Count > 0 Then
      ServerReply = Await DepositProxy.UpdateDepositModelListAsync(FNotModifiedList)
      If ServerReply.Success = False Then Return ServerReply

      ' Re-reads the lookup model for each added or modified item so that server-computed lookup
      ' values show after the save; failed or empty lookups leave the old lookup model in place.
      For Each CurrentViewModel In Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.WasAddedOrModified())
        Dim NewMessage = Await DepositProxy.DepositLookupItemAsync(CurrentViewModel.TransID)
        If NewMessage.Success = True AndAlso CurrentViewModel.LKDepositViewModel IsNot Nothing AndAlso NewMessage.Model Is Nothing = False Then
          CurrentViewModel.LKDepositViewModel.LKDepositModel = NewMessage.Model
        End If
      Next

      For Each CurrentViewModel In Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
        ' Only items whose lookup view model has ModifyProperties set are copied into the sync
        ' lists; the rest are saved above but not synced.
        If CurrentViewModel.LKDepositViewModel Is Nothing = False AndAlso CurrentViewModel.LKDepositViewModel.ModifyProperties Then
          If CurrentViewModel.ItemModel.IsAddedOrModified = True Then
            ' A new DepositModel carrying just these field values is sent to the sync call, not
            ' the view model's own tracked model.
            Dim NewModel As New DepositModel

            With CurrentViewModel
              NewModel.TransID = .TransID
              NewModel.TransDate = .TransDate
              NewModel.TransValue = .TransValue
              With NewModel
                .ReceiptType = CurrentViewModel.ReceiptType
                .Narrative = CurrentViewModel.Narrative
                .Debtor = CurrentViewModel.Debtor
                .SourceType = CurrentViewModel.SourceType
                .SourceID = CurrentViewModel.SourceID
                .CardTransaction = CurrentViewModel.CardTransaction
                .RefundDate = CurrentViewModel.RefundDate
                .RefundCardTransaction = CurrentViewModel.RefundCardTransaction
              End With
              AddedOrModifiedList.Add(NewModel)
            End With

          ElseIf CurrentViewModel.ItemModelBase.IsDeleted = True Then
            ToDeleteList.Add(CurrentViewModel.TransID)
          End If
        End If
      Next

      If AddedOrModifiedList.Count > 0 Then
        ' Added or modified records are synced before deletions, and a failure on either call ends
        ' the update before the after-update hooks.
        ServerReply = Await DepositProxy.UpdateDepositListToSyncAsync(True, AddedOrModifiedList)
        If ServerReply.Success = False Then Return ServerReply
      End If

      If ToDeleteList.Count > 0 Then
        ServerReply = Await DepositProxy.DeleteDepositListToSyncAsync(True, ToDeleteList)
        If ServerReply.Success = False Then Return ServerReply
      End If

      For Each CurrentViewModel In Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
        ServerReply = Await CurrentViewModel.AfterUpdateUserCodeAsync
        If ServerReply.Success = False Then Return ServerReply
      Next
      ' Progress advances by one per collection update, not per item.
      If Me.RootViewModel Is Nothing = False Then Me.RootViewModel.UpdateProgress += 1
    End If

    For Each CurrentViewModel In Me.VmList
      ServerReply = Await CurrentViewModel.AfterUpdateProcessUserCodeAsync
      ' A failed after-process hook clears Modified on that item only, then returns at once,
      ' leaving later items unprocessed and all changes not yet accepted.
      If ServerReply.Success = False Then CurrentViewModel.Modified = False : Return ServerReply
    Next

    ' ToList takes a snapshot, so removing deleted items from VmList inside the loop does not
    ' change the sequence being enumerated.
    For Each CurrentViewModel In Me.VmList.Where(Function(x) x.ItemModelBase Is Nothing = False AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
      CurrentViewModel.ItemModel.AcceptAllChanges()

      ' Items still in the Deleted state after their changes are accepted are dropped from the
      ' list, so a deletion is only removed locally after a successful update.
      If CurrentViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
        Me.VmList.Remove(CurrentViewModel)
      End If
    Next

    ' Returns the last reply assigned, which is the final hook's reply, or a new empty reply if
    ' the list is empty.
    Return ServerReply
  End Function

#End Region

  ''' <summary>
  ''' Loads nothing and always reports success, so callers set LookupsLoaded to True.
  ''' </summary>
  Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
    Return Await Task.FromResult(True)
  End Function

End Class
