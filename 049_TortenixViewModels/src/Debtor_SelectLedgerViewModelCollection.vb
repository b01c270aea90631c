' Holds a bindable list of debtor ledger entries, filled by one of three server queries that all
' pass their reply to a shared loader. Each Get method creates a DebtorProxy, awaits its query,
' rebuilds the list on success and returns the reply to the caller. When the current entry
' changes, a type 110 entry loads its invoice and updates nested schedule selections. The parent
' record card is then told which item is focused.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class Debtor_SelectLedgerViewModelCollection
  Inherits ListBaseViewModelCollection(Of Debtor_SelectLedgerViewModel)

  ' ReSharper disable once ArrangeThisQualifier
  Public Sub New()
    MyBase.New()

  End Sub

  ''' <summary>
  ''' Top-level form: there is no record card or parent view model, and the collection is marked as
  ''' not a dependency.
  ''' </summary>
  Public Sub New(ByVal ParentContainerViewModel As IContainerViewModel) 'Top level container
    MyBase.New()
    Me.ParentRecordCardViewModel = Nothing
    Me.ParentViewModel = Nothing
    Me.IsDependancyViewModel = False
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  ''' <summary>
  ''' Nested form: with no ParentViewModel given, the record card itself becomes the parent view
  ''' model.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing) 'secondary container
    MyBase.New()
    Me.ParentRecordCardViewModel = ParentRecordCardViewModel
    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  ''' <summary>
  ''' On a successful reply the list is cleared and one view model is built per returned model,
  ''' owned by this collection, then vmList and vmFilteredList raise change notifications. On
  ''' failure the old contents stay, yet SetSelected below still runs if the list holds items.
  ''' </summary>
  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of Debtor_SelectLedgerModel))

    If ServerReply.Success Then
      ' ReSharper disable once UseObjectOrCollectionInitializer
      vmList.Clear()

      For Each Debtor_SelectLedgerModel As Debtor_SelectLedgerModel In ServerReply.ModelList

        Dim Debtor_SelectLedgerViewModel As New Debtor_SelectLedgerViewModel(Me, True) With {.ItemModel = Debtor_SelectLedgerModel}

      Next

      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    If vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub

  ''' <summary>
  ''' Wraps one model in a view model owned by this collection, as LoadList does, and returns it.
  ''' </summary>
  Public Function Add(ByVal Debtor_SelectLedgerModel As Debtor_SelectLedgerModel) As Debtor_SelectLedgerViewModel

    Dim Debtor_SelectLedgerViewModel As New Debtor_SelectLedgerViewModel(Me, True) With {.ItemModel = Debtor_SelectLedgerModel}

    Return Debtor_SelectLedgerViewModel

  End Function

  Public Overrides Sub RefreshModifiedItem(ByVal ID As Guid)

  End Sub

  Public Shared ReadOnly Property Debtor_SelectLedgerViewModelCollection_DesignMode As Debtor_SelectLedgerViewModelCollection
    Get

      ' Nothing selects the single-argument constructor, since the other needs at least two
      ' arguments; the sample item is added straight to vmList.
      Dim Debtor_SelectLedgerViewModelCollection As New Debtor_SelectLedgerViewModelCollection(Nothing)

      Debtor_SelectLedgerViewModelCollection.vmList.Add(Debtor_SelectLedgerViewModel.Debtor_SelectLedgerViewModel_DesignMode)

      Return Debtor_SelectLedgerViewModelCollection

    End Get
  End Property

  Public Overrides Sub CurrentListViewModelChanged()
    If CurrentListViewModel IsNot Nothing Then

      ' Only type 110 gets extra work; other types go straight to enabling the detail panel.
      Select Case CurrentListViewModel.TransType
        Case 110
          ' The invoice is loaded first so the invoice collection read below belongs to this
          ' entry. The schedule and its line collection are each checked for Nothing before
          ' SetSelected is called on them.
          CurrentListViewModel.LoadInvoice()

          If CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection IsNot Nothing Then
            CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection.SetSelected(-1, True)
            Dim InvoiceCardScheduleViewModel As CardScheduleViewModel = CurrentListViewModel.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection.CurrentListViewModel

            If InvoiceCardScheduleViewModel IsNot Nothing AndAlso InvoiceCardScheduleViewModel.CardScheduleLineViewModelCollection IsNot Nothing Then
              InvoiceCardScheduleViewModel.CardScheduleLineViewModelCollection.SetSelected(-1, True)
            End If
          End If

      End Select

      LedgerDetailEnabled = PanelItemEnabledEnum.EnabledAnytime

      ' Only nested collections have a record card; focus is set before the toolbar refresh so the
      ' refresh sees the new item.
      If ParentRecordCardViewModel IsNot Nothing Then
        ParentRecordCardViewModel.FocusedViewModel = CurrentListViewModel
        ParentRecordCardViewModel.RefreshToolBar()
      End If

    End If

  End Sub

  ''' <summary>
  ''' Both panel setters raise PropertyChanged on every assignment, even when the value is
  ''' unchanged.
  ''' </summary>
  Private m_LedgerSummaryEnabled As PanelItemEnabledEnum = PanelItemEnabledEnum.EnabledAlways
  Public Property LedgerSummaryEnabled As PanelItemEnabledEnum
    Get
      Return m_LedgerSummaryEnabled
    End Get
    Set(value As PanelItemEnabledEnum)
      m_LedgerSummaryEnabled = value
      RaisePropertyChanged("LedgerSummaryEnabled")
    End Set
  End Property

  Private m_LedgerDetailEnabled As PanelItemEnabledEnum = PanelItemEnabledEnum.EnabledAnytime
  Public Property LedgerDetailEnabled As PanelItemEnabledEnum
    Get
      Return m_LedgerDetailEnabled
    End Get
    Set(value As PanelItemEnabledEnum)
      m_LedgerDetailEnabled = value
      RaisePropertyChanged("LedgerDetailEnabled")
    End Set
  End Property

  ''' <summary>
  ''' Each caption is looked up by key, with an English default passed as the second argument.
  ''' </summary>
  Public ReadOnly Property Value_Label() As String
    Get
      Return Language.GetLanguageString("Value_Label", "Value")
    End Get
  End Property

  Public ReadOnly Property Balance_Label() As String
    Get
      Return Language.GetLanguageString("Balance_Label", "Balance")
    End Get
  End Property

  Public ReadOnly Property TransDate_Label() As String
    Get
      Return Language.GetLanguageString("TransDate_Label", "Trans Date")
    End Get
  End Property

  Public ReadOnly Property TransType_Label() As String
    Get
      Return Language.GetLanguageString("TransType_Label", "Trans Type")
    End Get
  End Property

  Public ReadOnly Property TransNo_Label() As String
    Get
      Return Language.GetLanguageString("TransNo_Label", "Trans No")
    End Get
  End Property

  Public ReadOnly Property Debit_Label() As String
    Get
      Return Language.GetLanguageString("Debit_Label", "Debit")
    End Get
  End Property

  Public ReadOnly Property Credit_Label() As String
    Get
      Return Language.GetLanguageString("Credit_Label", "Credit")
    End Get
  End Property

  Public ReadOnly Property Status_Label() As String
    Get
      Return Language.GetLanguageString("Status_Label", "Status")
    End Get
  End Property

  ''' <summary>
  ''' True exactly when the list has at least one entry; no change notification is raised for it.
  ''' </summary>
  Public ReadOnly Property ShowAllocatedTransactions As Boolean
    Get
      If vmList.Count > 0 Then
        Return True
      Else
        Return False
      End If
    End Get
  End Property

  ''' <summary>
  ''' Picks the first invoice entry whose SourceID matches; with no match CurrentListViewModel
  ''' becomes Nothing. ActivityEntryID must hold a Guid or Nothing for the cast to Guid? to succeed.
  ''' </summary>
  Public Sub SetCurrentInvoiceLine(ByVal ActivityEntryID As Object)
    CurrentListViewModel = vmList.Where(Function(x) x.TransType = TransTypeEnum.DebtorLedgerInvoice AndAlso x.SourceID = CType(ActivityEntryID, Guid?)).FirstOrDefault
  End Sub

  ''' <summary>
  ''' Loads one debtor's ledger, passing False as the second query argument, and returns the reply
  ''' so callers can check Success.
  ''' </summary>
  Public Async Function GetItems(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SelectLedgerModel))

    Dim DebtorProxy As New DebtorProxy

    Dim ServerReply As ServerModelListReplyContext(Of Debtor_SelectLedgerModel) = Await DebtorProxy.SelectLedgerAsync(Debtor, False)

    LoadList(ServerReply)

    Return ServerReply

  End Function

  ''' <summary>
  ''' Nothing to load, so an already completed True is returned.
  ''' </summary>
  Public Overloads Overrides Async Function LoadLookups() As Task(Of Boolean)

    Return Await Task.FromResult(True)

  End Function

  ''' <summary>
  ''' Same pattern as GetItems, using the debtor lookup query.
  ''' </summary>
  Public Async Function GetLookupItemsByDebtor(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SelectLedgerModel))

    Dim DebtorProxy As New DebtorProxy

    Dim ServerReply As ServerModelListReplyContext(Of Debtor_SelectLedgerModel) = Await DebtorProxy.SelectLookupDebtorsLedgerByDebtorAsync(Debtor)

    LoadList(ServerReply)

    Return ServerReply

  End Function

  ''' <summary>
  ''' Same pattern, using the ledger detail query keyed by the paid invoice transaction ID.
  ''' </summary>
  Public Async Function GetLookupItemsByPaidInvoiceTransID(PaidInvoiceTransID As Guid) As Task(Of ServerModelListReplyContext(Of Debtor_SelectLedgerModel))

    Dim DebtorProxy As New DebtorProxy

    Dim ServerReply As ServerModelListReplyContext(Of Debtor_SelectLedgerModel) = Await DebtorProxy.SelectLookupDebtorsLedgerDetailByParentInvoiceTransIDAsync(PaidInvoiceTransID)

    LoadList(ServerReply)

    Return ServerReply

  End Function

End Class
