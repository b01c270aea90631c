' Holds the card transaction view models for a parent record card, filling them from
' CardTransactionProxy server calls and sending edits back. Each loading method fills the
' inherited vmList, calls SetSelected(-1, True) and raises change notices for vmList and
' vmFilteredList. GetFilteredList serves that list sorted by transaction date. UpdateListAsync
' saves pending items in up to three steps: sync models, then deletions, then full models, and
' after that refreshes each saved item's lookup model. IncrementUpdateStages and UpdateListAsync
' use the same pending-change test, so a collection that adds one UpdateStages step to the parent
' also adds one UpdateProgress step when its full models are sent.
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels

Public Class CardTransactionViewModelCollection
    Inherits ListBaseViewModelCollection(Of CardTransactionViewModel)

#Region "Constructors"

    ''' <summary>
    ''' Parameterless form leaves every parent reference unset; the design-mode property builds its
    ''' sample collection through it.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ParentRecordCardViewModel As IRecordCardBaseViewModel, ParentContainerViewModel As IContainerViewModel, Optional ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        ' When no separate parent view model is passed, the record card itself acts as the parent.
        If ParentViewModel Is Nothing Then Me.ParentViewModel = ParentRecordCardViewModel Else Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Only a successful reply replaces the contents; on failure vmList keeps its previous items
    ''' and the selection step below still runs on them.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of CardTransactionModel))

        'Load viewmodels 
        If ServerReply.Success Then
            vmList.Clear()
            For Each vmModel As CardTransactionModel In ServerReply.ModelList
                ' The new view model is not added to vmList in this method; it only receives this
                ' collection as its first constructor argument.
                Dim CardTransactionViewModel As New CardTransactionViewModel(Me, True) With {.ItemModelBase = vmModel}
            Next
            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        ' The selection step runs only when the list has items, so an empty reply leaves nothing
        ' selected.
        If vmList.Count > 0 Then SetSelected(-1, True)

    End Sub

    ''' <summary>
    ''' Builds a new ObservableCollection instead of clearing the old one, so views bound to the old
    ''' instance only follow the change through the notices raised below.
    ''' </summary>
    Public Sub LoadDependantList(ItemList As List(Of CardTransactionModel))

        vmList = New ObjectModel.ObservableCollection(Of CardTransactionViewModel)
        For Each vmModel As CardTransactionModel In ItemList
            ' Unlike LoadList, this sets ItemModel rather than ItemModelBase.
            Dim CardTransactionViewModel As New CardTransactionViewModel(Me, True) With {.ItemModel = vmModel}
        Next
        If vmList.Count > 0 Then SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub

    Public Function Add(CardTransactionModel As CardTransactionModel) As CardTransactionViewModel

        ' The view model's ID is taken from the model's CardTransaction key before the model is
        ' attached.
        Dim CardTransactionViewModel As New CardTransactionViewModel(Me, True) With {.ID = CardTransactionModel.CardTransaction, .ItemModelBase = CardTransactionModel}
        Return CardTransactionViewModel

    End Function

    Public Overrides Sub RefreshModifiedItem(ID As Guid)

        ' Expects an item with this ID in vmList; with none, FirstOrDefault yields Nothing and the
        ' member call throws.
        vmList.Where(Function(List) List.ID = ID).FirstOrDefault.RaisePropertyChanged("")

    End Sub

    Public Sub IncrementUpdateStages()

        If ParentRecordCardViewModel IsNot Nothing Then
            ' Adds one stage however many items are pending: three modified rows still raise
            ' UpdateStages by exactly 1, and no pending rows leave it unchanged.
            If vmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)).Count <> 0 Then
                With ParentRecordCardViewModel
                    .UpdateStages += 1
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sample collection for the designer, holding one design-time item and no parent references.
    ''' </summary>
    Public Shared ReadOnly Property CardTransactionViewModelCollection_DesignMode As CardTransactionViewModelCollection
        Get

            Dim Result As New CardTransactionViewModelCollection
            Result.vmList.Add(CardTransactionViewModel.CardTransactionViewModel_DesignMode)
            Return Result

        End Get
    End Property

    Public Overrides Function GetFilteredList() As IEnumerable(Of CardTransactionViewModel)

        ' Nothing is filtered out; all items come back ordered by TransDate. The query is lazy, so
        ' it reflects vmList as it is when enumerated.
        Return vmList.OrderBy(Function(x) x.TransDate)

    End Function

#End Region

#Region "Data Repository Properties"

    Public ReadOnly Property TransactionDate_ColLabel As String
        Get
            ' Each column label passes a resource key and literal English text to
            ' Language.GetLanguageString.
            Return Language.GetLanguageString("TransactionDate_ColLabel", "Trans Date")
        End Get
    End Property

    Public ReadOnly Property Type_ColLabel As String
        Get
            Return Language.GetLanguageString("Type_ColLabel", "Type")
        End Get
    End Property

    Public ReadOnly Property TransactionNo_ColLabel As String
        Get
            Return Language.GetLanguageString("TransactionNo_ColLabel", "Trans No")
        End Get
    End Property

    Public ReadOnly Property Amount_ColLabel As String
        Get
            Return Language.GetLanguageString("Amount_ColLabel", "Amount")
        End Get
    End Property

    Public ReadOnly Property Result_ColLabel As String
        Get
            Return Language.GetLanguageString("Result_ColLabel", "Result")
        End Get
    End Property

    Public ReadOnly Property CardStatus_ColLabel As String
        Get
            Return Language.GetLanguageString("CardStatus_ColLabel", "Status")
        End Get
    End Property

#End Region

#Region "Server Calls"

    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        'Call Server and Load Item
        Dim CardTransactionProxy As New CardTransactionProxy
        ' The reply is returned to the caller whatever its outcome; vmList changes only when the
        ' reply succeeds and carries a model.
        Dim ServerReply As ServerModelReplyContext(Of CardTransactionModel) = Await CardTransactionProxy.GetCardTransactionAsync(ID, False)

        If ServerReply.Success Then
            If ServerReply.Model IsNot Nothing Then
                'Load viewmodel based on model returned from server
                vmList.Clear()
                Dim CardTransactionViewModel As New CardTransactionViewModel(Me, True) With {.ItemModelBase = ServerReply.Model}
                ' Lookups load only when the collection stands alone, not as a dependency of
                ' another view model.
                If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

                SetSelected(-1, True)
                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If
        End If

        Return ServerReply

    End Function

    Public Async Function GetItemsByParentCardTransaction(ParentCardTransaction As Guid) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))

        'Call Server and Load List
        Dim CardTransactionProxy As New CardTransactionProxy
        ' Unlike GetItem, lookups are loaded below even when the server reply failed.
        Dim ServerReply As ServerModelListReplyContext(Of CardTransactionModel) = Await CardTransactionProxy.GetCardTransactionByParentCardTransactionAsync(ParentCardTransaction, False)

        'Load viewmodels based on List of CardTransactionModels returned from server
        LoadList(ServerReply)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

        'Return the result
        Return ServerReply

    End Function

    Public Async Function GetItemsByInvoiceTransID(InvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))

        'Call Server and Load List
        Dim CardTransactionProxy As New CardTransactionProxy
        Dim ServerReply As ServerModelListReplyContext(Of CardTransactionModel) = Await CardTransactionProxy.GetCardTransactionByInvoiceTransIDAsync(InvoiceTransID, False)

        'Load viewmodels based on List of CardTransactionModels returned from server
        LoadList(ServerReply)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

        'Return the result
        Return ServerReply

    End Function

    Public Async Function GetItemsByDebtor(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of CardTransactionModel))

        'Call Server and Load List
        Dim CardTransactionProxy As New CardTransactionProxy
        Dim ServerReply As ServerModelListReplyContext(Of CardTransactionModel) = Await CardTransactionProxy.GetCardTransactionByDebtorAsync(Debtor, False)

        'Load viewmodels based on List of CardTransactionModels returned from server
        LoadList(ServerReply)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookups()

        'Return the result
        Return ServerReply

    End Function

    ''' <summary>
    ''' With nothing pending, no server call is made and the new, empty ServerReplyContext is
    ''' returned.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        'Get Client and Create ServerReply Object
        Dim ServerReply As New ServerReplyContext
        Dim CardTransactionProxy As New CardTransactionProxy

        'Send sync models to server
        Dim syncList As New List(Of syncCardTransactionModel)
        Dim deleteList As New List(Of Guid)
        ' Each pending item goes to at most one of the two lists: items whose lookup view model
        ' has ModifyProperties set become sync models, even when deleted, and only the other
        ' deleted items are queued by key for deletion.
        For Each ListItem In vmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted))
            If ListItem.LKCardTransactionViewModel IsNot Nothing AndAlso ListItem.LKCardTransactionViewModel.ModifyProperties Then
                Dim newitem As New syncCardTransactionModel
                With newitem
                    .CardTransaction = ListItem.CardTransaction
                    .Debtor = ListItem.Debtor
                    .TransDate = ListItem.TransDate
                    .TransValue = ListItem.TransValue
                    .InvoiceTransID = ListItem.InvoiceTransID
                    .CardTransRef = ListItem.CardTransRef
                    .AuthorisationCode = ListItem.AuthorisationCode
                    .SecurityKey = ListItem.SecurityKey
                    .CustomerRef = ListItem.CustomerRef
                    .Last4Digits = ListItem.Last4Digits
                    .CardType = ListItem.CardType
                    .Expires = ListItem.Expires
                    .Status = ListItem.Status
                    .StatusDetail = ListItem.StatusDetail
                    .TransType = ListItem.TransType
                    .TransNo = ListItem.TransNo
                    .ParentCardTransaction = ListItem.ParentCardTransaction
                    .RefundedValue = ListItem.RefundedValue
                End With
                syncList.Add(newitem)
            ElseIf ListItem.ItemModelBase.IsDeleted Then
                deleteList.Add(ListItem.CardTransaction)
            End If
        Next

        'Call Server
        If syncList.Count > 0 Then
            ServerReply = Await CardTransactionProxy.UpdateCardTransactionListToSyncAsync(True, syncList, False)
            ' A failed sync stops the save here, so deletions, full models and the progress step
            ' are skipped.
            If Not ServerReply.Success Then Return ServerReply
        End If

        'Delete Items in the list
        If deleteList.Count > 0 Then
            ServerReply = Await CardTransactionProxy.DeleteCardTransactionListToSyncAsync(True, deleteList, False)
            ' A failed delete call likewise returns before any full models are sent.
            If Not ServerReply.Success Then Return ServerReply
        End If

        'Send full models to server
        Dim modelList As List(Of CardTransactionModel) = (From x In vmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)) Select x.ItemModel).ToList
        If modelList.Count > 0 Then
            ServerReply = Await CardTransactionProxy.UpdateCardTransactionListAsync(modelList, False)
            If ServerReply.Success Then

                'Update LKModels
                Dim serverLKReply As ServerLKModelReplyContext(Of LKCardTransactionModel)
                ' Lookups are refreshed one awaited call at a time, only for added or modified
                ' items; a failed lookup reply leaves that item's lookup model as it was.
                For Each ListItem In vmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified))
                    serverLKReply = Await CardTransactionProxy.CardTransactionLookupItemAsync(ListItem.CardTransaction, False)
                    If serverLKReply.Success Then
                        If ListItem.LKCardTransactionViewModel IsNot Nothing Then
                            ListItem.LKCardTransactionViewModel.LKCardTransactionModel = serverLKReply.Model
                        End If
                    End If
                Next

            End If

            'increment update stage
            If ParentRecordCardViewModel IsNot Nothing Then ParentRecordCardViewModel.UpdateProgress += 1
        End If

        'Return the result
        Return ServerReply

    End Function

    ''' <summary>
    ''' No lookups exist for this collection, so LookupsLoaded always becomes True.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)

        'Load All Lookups here - if you have model objects holding references to lookups you can use the List objects to populate the viewmodel lookups

        Return Await Task.FromResult(True)

    End Function

    Public Async Function GetLookupItemsByInvoiceTransID(InvoiceTransID As Guid) As Task(Of ServerReplyContext)

        'Create Proxy and Server Reply
        Dim CardTransactionProxy As New CardTransactionProxy
        ' The filter text is built from the Guid's string form, which holds only hex digits and
        ' hyphens, so it cannot break out of the quotes.
        Dim ServerReply As ServerLKModelListReplyContext(Of LKCardTransactionModel) = Await CardTransactionProxy.CardTransactionLookupAsync("InvoiceTransID='" + InvoiceTransID.ToString + "'", False)

        If ServerReply.Success Then
            vmList.Clear()
            For Each CardTransactionLookupItem As LKCardTransactionModel In ServerReply.ModelList
                ' Items built here carry only a lookup view model and no ItemModelBase, so the
                ' pending-change tests in IncrementUpdateStages and UpdateListAsync skip them.
                Dim CardTransactionViewModel As New CardTransactionViewModel(Me, True)
                Dim LKViewModel As New LKCardTransactionViewModel
                LKViewModel.LKCardTransactionModel = CardTransactionLookupItem
                CardTransactionViewModel.LKViewModel = LKViewModel
            Next
            ' Unlike the other loading methods, no vmList or vmFilteredList change notice is
            ' raised here, and the selection call runs even on an empty result.
            SetSelected(-1, True)
        End If

        Return ServerReply.ToServerReplyContext

    End Function

#End Region

End Class
