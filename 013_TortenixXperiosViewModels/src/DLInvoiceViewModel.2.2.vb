Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Zendevio.Models

Partial Public Class DLInvoiceViewModel
  Inherits ContactLedgerViewModel

  Private _ChildInvoiceLinesLoaded As Boolean
  Public Property ChildInvoiceLinesLoaded As Boolean
    Get
      Return _ChildInvoiceLinesLoaded
    End Get
    Set(value As Boolean)
      _ChildInvoiceLinesLoaded = value
    End Set
  End Property


  ''' <summary>
  ''' Returns the backing list itself, so changes made by one caller are seen by this view model
  ''' and by every other caller.
  ''' </summary>
  ReadOnly Property PupilActivityIDList As List(Of Guid)
    Get
      Return _PupilActivityIDList
    End Get
  End Property

  Dim m_Description As String
  Public Property Description As String
    Get
      Return m_Description
    End Get
    Set(value As String)
      ' Change notification is raised only when ChangePropertyValue reports that the stored
      ' value changed. The same rule holds for every setter written this way.
      If ChangePropertyValue(m_Description, value) Then
        RaisePropertyChanged()
      End If
    End Set
  End Property


  ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Get
      Return ParentCollection
    End Get
  End Property


  ''' <summary>
  ''' Lists this invoice and every transaction that points at it through InvoiceTransID. Deleted
  ''' items are dropped when a model is attached. Credit notes and refunds with status "R" are
  ''' hidden unless ShowRejected is set, and transaction types not listed here are never included.
  ''' Results are ordered by date, then by type within a date.
  ''' </summary>
  ReadOnly Property RelatedTransactions As IEnumerable(Of IContactLedgerViewModel)
    Get
      ' The query is lazy, so it runs again against the current collection each time it is
      ' enumerated.
      Return Me.ContactLedgerViewModelCollection.VmList.Where(
        Function(x)
          If x.TransID = TransID OrElse
                  x.InvoiceTransID = TransID Then
            If x.ItemModelBase Is Nothing OrElse Not x.ItemModelBase.IsDeleted Then
              If x.TransType = ActiveDebtorTransTypeEnum.INV Then Return True
              If x.TransType = ActiveDebtorTransTypeEnum.CN AndAlso ((x.Status <> "R") Or ShowRejected = True) Then Return True
              If x.TransType = ActiveDebtorTransTypeEnum.RF AndAlso ((x.Status <> "R") Or ShowRejected = True) Then Return True
              If x.TransType = ActiveDebtorTransTypeEnum.JE Then Return True
              If x.TransType = ActiveDebtorTransTypeEnum.RE Then Return True
              If x.TransType = ActiveDebtorTransTypeEnum.DN Then Return True
              Return False
            End If
          End If
          Return False
        End Function).OrderBy(Function(x) x.TransDate).ThenBy(Function(x) x.TransType)


    End Get

  End Property

  ReadOnly Property RelatedPaymentSchedule As PaymentScheduleViewModel
    Get
      ' If the invoice has no schedule, or its schedule is not in the collection, the result is
      ' Nothing and PaymentScheduleVisible is False.
      If Not PaymentSchedule.HasValue Then Return Nothing
      Return Me.PaymentScheduleViewModelCollection.VmList.Where(Function(x) x.PaymentSchedule = PaymentSchedule).FirstOrDefault
    End Get
  End Property

  Dim m_DebtorIsExpanded As Boolean
  Public Property DebtorIsExpanded As Boolean
    Get
      Return m_DebtorIsExpanded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_DebtorIsExpanded, value) Then
        RaisePropertyChanged()
        ' The debtor is loaded on any toggle while it is still missing, on a background task
        ' that is not awaited. A Nothing result leaves it unset, so the next toggle tries again.
        If DebtorViewModel Is Nothing Then
          Call Task.Run(Async Function()
                          Dim vm = Await _parentColManager.ParentInvoiceManager.ContactLedgerViewModelCollection.ReadContactLedgerDsc(
                            Me.Debtor)
                          If vm IsNot Nothing Then
                            DebtorViewModel = vm
                          End If
                        End Function)
        End If
      End If
    End Set
  End Property

  Dim m_RelatedTransactionsIsExpanded As Boolean

  Public Property RelatedTransactionsIsExpanded As Boolean
    Get
      Return m_RelatedTransactionsIsExpanded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_RelatedTransactionsIsExpanded, value) Then
        RaisePropertyChanged()
        ' Child transactions are read on any toggle, expanding or collapsing, until
        ' AssociatedTransactionsLoaded is set.
        If Not AssociatedTransactionsLoaded Then
          Call Task.Run(
            Async Function()
              Await _parentColManager.ParentInvoiceManager.ContactLedgerViewModelCollection.ReadChildTransactions(Me)
            End Function)
        End If
      End If
    End Set
  End Property

  Dim m_PaymentScheduleIsExpanded As Boolean

  Public Property PaymentScheduleIsExpanded As Boolean
    Get
      Return m_PaymentScheduleIsExpanded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_PaymentScheduleIsExpanded, value) Then
        RaisePropertyChanged()
        Call Task.Run(Async Function()
                        Await _parentColManager.ParentInvoiceManager.PaymentScheduleViewModelCollection.ReadPaymentScheduleViewModel(
                          Me.RelatedPaymentSchedule)
                      End Function)
        ' Runs straight after the schedule read is started, without waiting for it to finish.
        ParentUpdateableViewModel.RefreshToolBar(True)
      End If
    End Set
  End Property

  Dim m_InvoiceDetailIsExpanded As Boolean

  Public Property InvoiceDetailIsExpanded As Boolean
    Get
      Return m_InvoiceDetailIsExpanded
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_InvoiceDetailIsExpanded, value) Then
        RaisePropertyChanged()
      End If
    End Set
  End Property

  Dim m_DebtorViewModel As DebtorViewModel

  Public Property DebtorViewModel As DebtorViewModel
    Get
      Return m_DebtorViewModel
    End Get
    Set(value As DebtorViewModel)
      If ChangePropertyValue(m_DebtorViewModel, value) Then
        RaisePropertyChanged()
      End If
    End Set
  End Property

  Private _PupilActivityIDList As New List(Of Guid)

  ReadOnly Property PaymentScheduleViewModelCollection As PaymentScheduleViewModelCollection
    Get
      Return ParentCollection.PaymentScheduleViewModelCollection
    End Get
  End Property

  ReadOnly Property PaymentScheduleVisible As Boolean
    Get
      If Me.RelatedPaymentSchedule Is Nothing Then Return False
      Return True
    End Get
  End Property

  Dim m_ShowRelatedTransactions As Boolean
  Public Property ShowRelatedTransactions As Boolean
    Get
      Return m_ShowRelatedTransactions
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowRelatedTransactions, value) Then
        RaisePropertyChanged()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Stored on the parent collection, so every view model in that collection shares one card
  ''' transaction collection.
  ''' </summary>
  Public Property CardTransactionViewModelCollection As CardTransactionViewModelCollection
    Get
      Return Me.ContactLedgerViewModelCollection.CardTransactionViewModelCollection
    End Get
    Set(value As CardTransactionViewModelCollection)
      Me.ContactLedgerViewModelCollection.CardTransactionViewModelCollection = value
    End Set
  End Property

  Dim m_ShowDebtor As Boolean
  Public Property ShowDebtor As Boolean
    Get
      Return m_ShowDebtor
    End Get
    Set(value As Boolean)
      If ChangePropertyValue(m_ShowDebtor, value) Then
        RaisePropertyChanged()
      End If
    End Set
  End Property

  ReadOnly Property DebtorEmailName As String
    Get
      ' A first name longer than two characters is used on its own; otherwise the title and full
      ' name are used. For example, "Mr", "Al", "Smith" gives "Mr Al Smith", while a first name
      ' of "Alice" gives "Alice".
      Dim RVal As String = Debtor_Title & " " & Debtor_FirstName & " " & Debtor_LastName
      If Me.Debtor_FirstName.Length > 2 Then RVal = Debtor_FirstName
      Return RVal
    End Get
  End Property

  ReadOnly Property Outstanding As Decimal
    Get
      ' For example, an invoice of 120 with payments of 45 leaves 75. A negative result means
      ' Payments exceeds the invoice value.
      Return InvoiceTransValue - Payments
    End Get
  End Property

  Public Overrides ReadOnly Property Allocated_Colour As TortenixCoreEnums.StandardColoursEnum
    Get
      ' A Success base colour is kept as it is. Any other base colour becomes Warning while a
      ' non-zero amount, positive or negative, remains outstanding.
      If Me.AllocatedBaseColour <> TortenixCoreEnums.StandardColoursEnum.Success Then
        If Me.Outstanding <> 0 Then Return TortenixCoreEnums.StandardColoursEnum.Warning
        Return Me.AllocatedBaseColour
      Else
        Return Me.AllocatedBaseColour
      End If
    End Get
  End Property

  Public Overrides ReadOnly Property Outstanding_Formatted As String
    Get
      ' The "c" format uses the current culture's currency symbol and decimal places.
      Return String.Format("{0:c}", Me.Outstanding)
    End Get
  End Property

  ReadOnly Property Outstanding_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("Outstanding_ToolTip", "Outstanding value of this invoice")
    End Get
  End Property

  ReadOnly Property Outstanding_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("Outstanding_Label", "Outstanding")
    End Get
  End Property


  ReadOnly Property Payments_Formatted As String
    Get
      Return String.Format("{0:c}", Me.Payments)
    End Get
  End Property

  ReadOnly Property Payments_ToolTip As String
    Get
      Return "Sum of Receipts less any Refunds"
    End Get
  End Property




  ''' <summary>
  ''' Until associated transactions are loaded, the stored PaidValue is used. After that, the
  ''' total is rebuilt from transactions whose InvoiceTransID is this invoice. Receipts add,
  ''' refunds subtract whatever their status, credit notes subtract only when their status is "A",
  ''' and journals and debit notes subtract. For example, a receipt of 100, a refund of 20 and an
  ''' approved credit note of 30 give 50.
  ''' </summary>
  ReadOnly Property PaymentsIncludingAllRefunds As Decimal
    Get
      If Me.AssociatedTransactionsLoaded = False Then Return Me.PaidValue
      Dim ReturnVal As Decimal = 0
      ' Items with no model attached are counted; only those whose model is marked deleted are
      ' skipped.
      For Each obj In Me.ContactLedgerViewModelCollection.VmList.Where(Function(x) x.ItemModelBase Is Nothing OrElse x.ItemModelBase.IsDeleted = False)
        If obj.InvoiceTransID = Me.TransID Then
          Select Case obj.TransType
            Case ActiveDebtorTransTypeEnum.RE
              ReturnVal += obj.TransValue
            Case ActiveDebtorTransTypeEnum.RF
              ReturnVal += -obj.TransValue
            Case ActiveDebtorTransTypeEnum.CN
              If obj.Status = "A" Then ReturnVal -= obj.TransValue
            Case ActiveDebtorTransTypeEnum.JE
              ReturnVal -= obj.TransValue
            Case ActiveDebtorTransTypeEnum.DN
              ReturnVal += -obj.TransValue
          End Select
        End If
      Next
      Return ReturnVal
    End Get
  End Property

End Class
