' Extends the invoice item view model with child collections for card schedules, debtor ledger
' rows and card transactions, plus read-only summary figures worked out from the ledger's filtered
' list. Each summary getter reads Debtor_SelectLedgerViewModelCollection.vmFilteredList afresh on
' every read. When that collection is Nothing, each getter falls back to zero, empty text, "0" or
' hidden. These computed values have no setters to raise notifications, so RefreshSummaryValues
' announces them together, and a bound view sees new totals only after it runs. GetItem loads the
' item and then reloads card transactions for its TransID, while toolbar refreshes and bubbled
' messages go up through ParentCollection.
Partial Public Class DLInvoiceViewModel
  Inherits Core.ViewModels.ListModifyItemBaseViewModel

#Region "Properties"


#End Region


#Region "Constructors"

#End Region


#Region "Control Properties"

#End Region

#Region "UI Properties"

#End Region

#Region "Styles"

#End Region

#Region "Buttons"

#End Region

#Region "Display Logic"


#End Region


#Region "Event Handlers"

#End Region

#Region "Child Models"


  ''' <summary>
  ''' Each settable property here uses the same pattern: ChangePropertyValue updates the backing
  ''' field and returns True only when the value differs, so an unchanged assignment raises no
  ''' PropertyChanged.
  ''' </summary>
  Public Property CardScheduleViewModelCollection As CardScheduleViewModelCollection
    Get
      Return m_CardScheduleViewModelCollection
    End Get
    Set(value As CardScheduleViewModelCollection)
      If ChangePropertyValue(Of CardScheduleViewModelCollection)(m_CardScheduleViewModelCollection, value) Then
        RaisePropertyChanged("CardScheduleViewModelCollection")
      End If
    End Set
  End Property

  Public Property PaymentScheduleVisible As Boolean
    Get
      Return m_PaymentScheduleVisible
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_PaymentScheduleVisible, value) Then
        RaisePropertyChanged("PaymentScheduleVisible")
      End If
    End Set
  End Property

  Public Property Debtor_SelectLedgerViewModelCollection As Debtor_SelectLedgerViewModelCollection
    Get
      Return m_Debtor_SelectLedgerViewModelCollection
    End Get
    Set(value As Debtor_SelectLedgerViewModelCollection)
      If ChangePropertyValue(Of Debtor_SelectLedgerViewModelCollection)(m_Debtor_SelectLedgerViewModelCollection, value) Then
        RaisePropertyChanged("Debtor_SelectLedgerViewModelCollection")
      End If
    End Set
  End Property

  Public Property ShowAllocatedTransactions As Boolean
    Get
      Return m_ShowAllocatedTransactions
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_ShowAllocatedTransactions, value) Then
        RaisePropertyChanged("ShowAllocatedTransactions")
      End If
    End Set
  End Property

  Public Property CardTransactionViewModelCollection As CardTransactionViewModelCollection
    Get
      Return m_CardTransactionViewModelCollection
    End Get
    Set(value As CardTransactionViewModelCollection)
      If ChangePropertyValue(Of CardTransactionViewModelCollection)(m_CardTransactionViewModelCollection, value) Then
        RaisePropertyChanged("CardTransactionViewModelCollection")
      End If
    End Set
  End Property

  Public Property CardTransactionsVisible As Boolean
    Get
      Return m_CardTransactionsVisible
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_CardTransactionsVisible, value) Then
        RaisePropertyChanged("CardTransactionsVisible")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The wording changes when any adjustment in the filtered list has status "P", telling the user
  ''' the nett figure still counts adjustments that await authorisation.
  ''' </summary>
  Public ReadOnly Property NettTransValue_ToolTip As String
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return ""
      If Debtor_SelectLedgerViewModelCollection.vmFilteredList.Where(Function(x) (x.TransType = TransTypeEnum.enumDebtorAdjustment And x.Status = "P")).FirstOrDefault IsNot Nothing Then
        Return "Sum of Invoice and Adjustments (Waiting for one or more Adjustments to be Authorised)"
      Else
        Return "Sum of Invoice and Adjustments"
      End If
    End Get
  End Property

  ''' <summary>
  ''' The parentheses give invoices of any status, plus adjustments unless their status is "R". For
  ''' example, an invoice of 100, an approved adjustment of -30 and a rejected adjustment of -10
  ''' give 100 - 30 = 70.
  ''' </summary>
  Public ReadOnly Property NettTransValue As Decimal
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return 0
      Return Debtor_SelectLedgerViewModelCollection.vmFilteredList _
                  .Where(Function(x) (x.TransType = TransTypeEnum.enumDebtorInvoice Or (x.TransType = TransTypeEnum.enumDebtorAdjustment AndAlso x.Status <> "R"))).Sum(Function(x) x.TransValue)
    End Get
  End Property

  Public ReadOnly Property NettTransValue_Label As String
    Get
      Return Language.GetLanguageString("NettTransValue_Label", "Nett Invoice Value")
    End Get
  End Property

  ''' <summary>
  ''' Visible whenever the ledger collection exists, even if the sum is zero; the same rule holds
  ''' for Payments_Visible and NettPayments_Visible.
  ''' </summary>
  Public ReadOnly Property NettTransValue_Visible As Boolean
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return False
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Payments is negated before display, so the sum is shown with its sign flipped. Without a
  ''' ledger the text is a bare "0" rather than a currency string.
  ''' </summary>
  Public ReadOnly Property Payments_Formatted As String
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return "0"
      Return String.Format("{0:c}", Decimal.Negate(Payments))
    End Get
  End Property
  ''' <summary>
  ''' Uses the same text as the default NettPayments_ToolTip, but has no pending-refund variant.
  ''' </summary>
  Public ReadOnly Property Payments_ToolTip As String
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return ""
      Return "Sum of Receipts less Refunds"
    End Get
  End Property

  Public ReadOnly Property Payments As Decimal
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return 0
      ' VB's And binds tighter than Or, so the type tests are grouped before the status test.
      ' Receipts and refunds count only at status "A". Unlike NettPayments,
      ' this sums TransValue rather than RequestedValue.
      Return Debtor_SelectLedgerViewModelCollection.vmFilteredList _
                  .Where(Function(x) (x.TransType = TransTypeEnum.enumDebtorReceipt Or x.TransType = TransTypeEnum.enumDebtorRefund) And x.Status = "A").Sum(Function(x) x.TransValue)
    End Get
  End Property

  Public ReadOnly Property Payments_Label As String
    Get
      Return Language.GetLanguageString("Payments_Label", "Receipts")
    End Get
  End Property

  Public ReadOnly Property Payments_Visible As Boolean
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return False
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Because Not applies only to the type comparison, the leading "*" appears when any row that is
  ''' not an adjustment has status "P", whether it is an invoice, receipt or refund. The value
  ''' itself is NettPayments with its sign flipped.
  ''' </summary>
  Public ReadOnly Property NettPayments_Formatted As String
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return "0"
      If Debtor_SelectLedgerViewModelCollection.vmFilteredList _
                  .Where(Function(x) Not (x.TransType = TransTypeEnum.enumDebtorAdjustment) And x.Status = "P").FirstOrDefault IsNot Nothing Then
        Return "*" & String.Format("{0:c}", Decimal.Negate(NettPayments))
      Else
        Return String.Format("{0:c}", Decimal.Negate(NettPayments))
      End If
    End Get
  End Property
  ''' <summary>
  ''' Only a pending refund changes this wording; a pending receipt still gives the plain text even
  ''' though NettPayments counts it.
  ''' </summary>
  Public ReadOnly Property NettPayments_ToolTip As String
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return ""
      If Debtor_SelectLedgerViewModelCollection.vmFilteredList _
                  .Where(Function(x) (x.TransType = TransTypeEnum.enumDebtorRefund) And x.Status = "P").FirstOrDefault IsNot Nothing Then
        Return "Sum of Receipts less Refunds (Waiting for Refund to be Authorised)"
      Else
        Return "Sum of Receipts less Refunds"
      End If
    End Get
  End Property

  ''' <summary>
  ''' Anything not rejected is counted, so pending receipts and refunds are included here but not in
  ''' Payments. It also sums RequestedValue rather than TransValue.
  ''' </summary>
  Public ReadOnly Property NettPayments As Decimal
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return 0
      Return Debtor_SelectLedgerViewModelCollection.vmFilteredList _
                  .Where(Function(x) (x.TransType = TransTypeEnum.enumDebtorReceipt Or x.TransType = TransTypeEnum.enumDebtorRefund) And x.Status <> "R").Sum(Function(x) x.RequestedValue)
    End Get
  End Property

  Public ReadOnly Property NettPayments_Label As String
    Get
      Return Language.GetLanguageString("NettPayments_Label", "Nett Receipts")
    End Get
  End Property

  Public ReadOnly Property NettPayments_Visible As Boolean
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return False
      Return True
    End Get
  End Property

  ''' <summary>
  ''' No null guard is needed, since RefundDue already returns 0 without a ledger; a zero refund
  ''' yields an empty string rather than a formatted zero.
  ''' </summary>
  Public ReadOnly Property RefundDue_Formatted As String
    Get
      If RefundDue <> 0 Then Return String.Format("{0:c}", RefundDue)
      Return ""
    End Get
  End Property

  ''' <summary>
  ''' A pending adjustment is checked before a pending refund, so when both exist the adjustment
  ''' message wins. The final branch is the default when neither is pending.
  ''' </summary>
  Public ReadOnly Property RefundDue_ToolTip As String
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return ""
      If Debtor_SelectLedgerViewModelCollection.vmFilteredList _
                  .Where(Function(x) (x.TransType = TransTypeEnum.enumDebtorAdjustment And x.Status = "P")).FirstOrDefault IsNot Nothing Then
        Return Language.GetLanguageString("RefundDue_ToolTip", "Refund will be processed when Adjustment is Authorised")
      ElseIf Debtor_SelectLedgerViewModelCollection.vmFilteredList _
                  .Where(Function(x) (x.TransType = TransTypeEnum.enumDebtorRefund) And x.Status = "P").FirstOrDefault IsNot Nothing Then
        Return Language.GetLanguageString("RefundWaiting_ToolTip", "Refund is waiting to be Authorised")
      Else
        Return Language.GetLanguageString("RefundRequired_ToolTip", "A refund is required")
      End If
    End Get
  End Property


  ''' <summary>
  ''' A refund arises when nett invoice plus nett payments is below zero. For example,
  ''' NettTransValue 70 and NettPayments -90 sum to -20, so 20 is returned. A sum of zero or more
  ''' gives 0. Each read enumerates the filtered list again through both properties.
  ''' </summary>
  Public ReadOnly Property RefundDue As Decimal
    Get
      If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return 0
      If NettTransValue + NettPayments < 0 Then
        Return Decimal.Negate(NettTransValue + NettPayments)
      End If
      Return 0
    End Get
  End Property

  Public ReadOnly Property RefundDue_Label As String
    Get
      Return Language.GetLanguageString("RefundDue_Label", "Refund Due")
    End Get
  End Property

  ''' <summary>
  ''' Driven only by RefundDue, so it is False both when nothing is owed and when no ledger
  ''' collection exists.
  ''' </summary>
  Public ReadOnly Property RefundDue_Visible As Boolean
    Get
      If RefundDue = 0 Then Return False
      Return True
    End Get
  End Property

  Public Property ShowDebtor As Boolean
    Get
      Return m_ShowDebtor
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_ShowDebtor, value) Then
        RaisePropertyChanged("ShowDebtor")
      End If
    End Set
  End Property

  ''' <summary>
  ''' This label and the headers below all use Language.GetLanguageString with a lookup key and the
  ''' literal text as fallback; changing a key changes which translation is found.
  ''' </summary>
  Public ReadOnly Property Invoice_Label As String
    Get
      Return Language.GetLanguageString("Invoice_Label", "Invoice")
    End Get
  End Property

  Public ReadOnly Property Line_Label As String
    Get
      Return Language.GetLanguageString("Line_Label", "Line")
    End Get
  End Property

  Public ReadOnly Property Narrative_Label As String
    Get
      Return Language.GetLanguageString("Narrative_Label", "Narrative")
    End Get
  End Property

  Public ReadOnly Property LedgerCode_Label As String
    Get
      Return Language.GetLanguageString("LedgerCode_Label", "Ledger Code desc")
    End Get
  End Property

  Public ReadOnly Property Code_Label As String
    Get
      Return Language.GetLanguageString("Code_Label", "Code")
    End Get
  End Property

  Public ReadOnly Property Fee_Label As String
    Get
      Return Language.GetLanguageString("Fee_Label", "Fee")
    End Get
  End Property

  Public ReadOnly Property Sub_Label As String
    Get
      Return Language.GetLanguageString("Sub_Label", "Sub Total")
    End Get
  End Property

  Public ReadOnly Property VATCode_Label As String
    Get
      Return Language.GetLanguageString("VATCode_Label", "VAT Code")
    End Get
  End Property

  Public ReadOnly Property VAT_Label As String
    Get
      Return Language.GetLanguageString("VAT_Label", "VAT")
    End Get
  End Property

  Public ReadOnly Property Total_Label As String
    Get
      Return Language.GetLanguageString("Total_Label", "Total")
    End Get
  End Property

  Public ReadOnly Property Discount_Label As String
    Get
      Return Language.GetLanguageString("Discount_Label", "Discount")
    End Get
  End Property

  Public ReadOnly Property Debtor_Header As String
    Get
      Return Language.GetLanguageString("Debtor_Header", "Debtor")
    End Get
  End Property

  Public ReadOnly Property InvoiceDetail_Header As String
    Get
      Return Language.GetLanguageString("InvoiceDetail_Header", "Invoice Detail")
    End Get
  End Property

  Public ReadOnly Property Ledger_Header As String
    Get
      Return Language.GetLanguageString("Ledger_Header", "Ledger")
    End Get
  End Property

  Public ReadOnly Property Ledger_Label As String
    Get
      Return Language.GetLanguageString("Ledger_Label", "No transactions have been posted against this invoice")
    End Get
  End Property

  Public ReadOnly Property Payment_Header As String
    Get
      Return Language.GetLanguageString("Payment_Header", "Payment Schedule")
    End Get
  End Property

  Public ReadOnly Property Payment_Label As String
    Get
      Return Language.GetLanguageString("Payment_Label", "A Payment Schedule has not been defined")
    End Get
  End Property

  Public ReadOnly Property Card_Header As String
    Get
      Return Language.GetLanguageString("Card_Header", "Card Transactions")
    End Get
  End Property

  Public ReadOnly Property Card_Label As String
    Get
      Return Language.GetLanguageString("Card_Label", "No card transactions have been made against this invoice")
    End Get
  End Property

  Public ReadOnly Property Name_Label As String
    Get
      Return Language.GetLanguageString("Name_Label", "Name")
    End Get
  End Property


#End Region

#Region "Popups"

#End Region

#Region "Methods"

  ''' <summary>
  ''' Pushes this item's view mode down to the card schedule collection, so the schedule follows
  ''' this item's mode; nothing happens while that collection is Nothing.
  ''' </summary>
  Public Overrides Sub ViewModeChanged()
    If CardScheduleViewModelCollection IsNot Nothing Then
      CardScheduleViewModelCollection.ViewMode = ViewMode
    End If
  End Sub

  ''' <summary>
  ''' Base handling runs first. Then Outstanding_Formatted is re-announced, so any tracked property
  ''' change makes the view read it again.
  ''' </summary>
  Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
    MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
    RaisePropertyChanged("Outstanding_Formatted")
  End Sub

  ''' <summary>
  ''' Only "TransValue" gets a custom label, "Invoiced". For any other name the function returns
  ''' False and leaves FormattedValue as passed in.
  ''' </summary>
  Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
    Select Case PropertyName
    Case "TransValue"
      FormattedValue = Language.GetLanguageString("Invoiced", "Invoiced")
      Return True
    End Select
    Return False
  End Function

  ''' <summary>
  ''' After this item's own toolbar refresh, the owning record card's toolbar is refreshed too.
  ''' Either link in the chain may be Nothing, in which case the parent step is skipped.
  ''' </summary>
  Public Overrides Sub RefreshToolBar()
    MyBase.RefreshToolBar()

    If ParentCollection IsNot Nothing Then
      If ParentCollection.ParentRecordCardViewModel IsNot Nothing Then
        ParentCollection.ParentRecordCardViewModel.RefreshToolBar()
      End If
    End If

  End Sub

  ''' <summary>
  ''' Forwards every message unchanged to the parent collection's parent view model. It does not
  ''' check for Nothing, so ParentCollection and its ParentViewModel must be set before any message
  ''' is bubbled.
  ''' </summary>
  Protected Overrides Sub BubbleUpMessage(ViewModelMessage As Integer, ViewModel As Core.ViewModels.IBaseViewModel)
    ParentCollection.ParentViewModel.BubbleUpMessage(ViewModelMessage, ViewModel)
  End Sub

  ''' <summary>
  ''' Raises change notifications for the computed summary, tooltip and visibility properties
  ''' together, since their values come only from the ledger list and nothing else notifies on them.
  ''' </summary>
  Public Sub RefreshSummaryValues()
    RaisePropertyChanged("NettTransValue_Formatted")
    RaisePropertyChanged("NettTransValue_ToolTip")
    RaisePropertyChanged("NettPayments_Formatted")
    RaisePropertyChanged("Payments_Formatted")
    RaisePropertyChanged("NettPayments_ToolTip")
    RaisePropertyChanged("RefundDue_Formatted")
    RaisePropertyChanged("RefundDue_ToolTip")
    RaisePropertyChanged("RefundDue_Visible")
    RaisePropertyChanged("Outstanding_Formatted")
    RaisePropertyChanged("NettOutstanding_Formatted")
  End Sub

  ''' <summary>
  ''' Works on the first schedule in CardScheduleViewModelCollection, so the collection must hold at
  ''' least one schedule. Lines are visited in ScheduleDate order, and any line whose status is
  ''' neither "S" nor "F" has its item model marked as deleted; lines in "S" or "F" are kept.
  ''' </summary>
  Private Sub ReSchedulePayments()
    'Mark all pending schedule payments for deletion
    For Each EachCardScheduleLine In CardScheduleViewModelCollection.vmList(0).CardScheduleLineViewModelCollection.vmList.OrderBy(Function(x) x.ScheduleDate)
      If EachCardScheduleLine.Status <> "S" And EachCardScheduleLine.Status <> "F" Then
        EachCardScheduleLine.ItemModel.MarkAllAsDeleted()
      End If
    Next
  End Sub

#End Region

#Region "Server Methods"

  ''' <summary>
  ''' The ID is stored before the base call because the base overload receives only the dependants
  ''' mask.
  ''' </summary>
  Public Overrides Async Function GetItem(ID As Guid _
                                          , Optional IncludeDependantsMask As Integer = 0) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
    Me.ID = ID
    Dim context = Await MyBase.GetItem(IncludeDependantsMask)
    If CardTransactionViewModelCollection IsNot Nothing AndAlso context.Success Then
      ' Card transactions already shown are read again for the invoice just loaded; an item
      ' that did not load leaves them as they are.
      Await CardTransactionViewModelCollection.GetLookupItemsByInvoiceTransID(Me.TransID)
    End If
    ' The base reply is returned as is; the card transaction reload adds nothing to it.
    Return context
  End Function

  Private Async Function ValidateUpdate() As Task

  End Function


#End Region

End Class
