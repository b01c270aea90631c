Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models.Shared.DataLayer

Partial Public Class DLInvoiceViewModel
    Inherits ContactLedgerViewModel


    Public ReadOnly Property Payments As Decimal
        Get
            ' Once associated transactions are loaded the figure is rebuilt from the ledger
            ' rows allocated to this invoice; before that the stored PaidValue is returned as
            ' it stands.
            If AssociatedTransactionsLoaded Then
                Dim S_Payments As Decimal = 0
                ' Rows with no ItemModelBase are still counted; only rows whose model is
                ' marked deleted are skipped.
                For Each VM In ContactLedgerViewModelCollection.VmList.Where(Function(x) x.ItemModelBase Is Nothing OrElse x.ItemModelBase.IsDeleted = False)
                    If VM.InvoiceTransID = TransID Then
                        ' Type 520 adds to the total; types 560, 120, 125 and 810 subtract,
                        ' and any other type is ignored. For example, a 520 row of 100 and a
                        ' 125 row of 30 give 70, and a later approved 560 row of 20 brings it
                        ' to 50.
                        Select Case VM.TransType
                            Case 520
                                S_Payments += VM.TransValue
                            Case 560
                                ' Type 560 and type 120 rows count only once their status is
                                ' "A"; with any other status they leave the total unchanged,
                                ' while 125 and 810 rows subtract whatever their status.
                                If VM.Status <> "A" Then Continue For
                                S_Payments -= VM.TransValue
                            Case 120
                                If VM.Status <> "A" Then Continue For
                                S_Payments -= VM.TransValue
                            Case 125
                                S_Payments -= VM.TransValue
                            Case 810
                                S_Payments -= VM.TransValue
                        End Select
                    End If
                Next
                Return S_Payments
            Else
                Return Me.PaidValue
            End If
        End Get
    End Property
    Public ReadOnly Property Payments_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Payments_Label", "Receipts & Adj's")
        End Get
    End Property
    Public ReadOnly Property Payments_Visible As Boolean
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property RefundDue_Formatted As String
        Get
            ' A zero refund shows "n/a" rather than a currency amount, matching
            ' RefundDue_Visible hiding the field.
            If RefundDue = 0 Then Return "n/a"
            Return String.Format("{0:c}", RefundDue)
        End Get
    End Property
    Public ReadOnly Property RefundDue_ToolTip As String
        Get
            If Me.ContactLedgerViewModelCollection Is Nothing Then Return ""
            ' The checks run in order, so a pending type 120 row wins over a pending type 560
            ' row. Both look at the whole collection, not just rows allocated to this invoice.
            If Me.ContactLedgerViewModelCollection.VmList.FirstOrDefault(Of IContactLedgerViewModel)(Function(x) x.TransType = 120 And x.Status = "P") IsNot Nothing Then Return XperiosLanguage.GetLanguageString("RefundDue_ToolTip", "Refund will be processed when Adjustment is Authorised")
            If Me.ContactLedgerViewModelCollection.VmList.FirstOrDefault(Of IContactLedgerViewModel)(Function(x) x.TransType = 560 And x.Status = "P") IsNot Nothing Then Return XperiosLanguage.GetLanguageString("RefundWaiting_ToolTip", "Refund is waiting to be Authorised")
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "A refund is required")
        End Get
    End Property
    Public ReadOnly Property RefundDue As Decimal
        Get
            ' Only an overpayment produces a refund. An Outstanding of -25 gives 25; zero or
            ' any positive Outstanding gives 0.
            If Outstanding >= 0 Then
                Return 0
            Else
                Return -Me.Outstanding
            End If
        End Get
    End Property
    Public ReadOnly Property RefundDue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundDue_Label", "Refund Due")
        End Get
    End Property
    Public ReadOnly Property RefundDue_Visible As Boolean
        Get
            Return RefundDue <> 0
        End Get
    End Property

    Public Overloads Property CurrentRelatedTransaction As IContactLedgerViewModel
        Get
            Return ContactLedgerViewModelCollection.CurrentRelatedTransaction
        End Get
        Set(value As IContactLedgerViewModel)
            ContactLedgerViewModelCollection.CurrentRelatedTransaction = value
            RaisePropertyChanged("CurrentRelatedTransaction")
            ' The cast to DLReceiptViewModel is only reached for type 520 rows, so such rows
            ' are expected to be receipts. Card transactions then load in the background and
            ' are not awaited, so the setter returns before they arrive.
            If CurrentRelatedTransaction IsNot Nothing AndAlso CurrentRelatedTransaction.TransType = 520 Then
                If CType(CurrentRelatedTransaction, DLReceiptViewModel).CardTransaction IsNot Nothing Then
                    ' The loaded flag keeps each selection of a card receipt from starting
                    ' another load.
                    If CardTransactionsLoaded = False Then
                        Task.Run(Async Function()
                                     Await EnsureCardTransactionsLoadedAsync()
                                 End Function)
                    End If
                End If
            End If
        End Set
    End Property
    Public ReadOnly Property ShowRejected_ToolTip As String
        Get
            Return _ShowRejected_ToolTip
        End Get
    End Property
    Public ReadOnly Property ShowRejected_Label As String
        Get
            Return _ShowRejected_Label
        End Get
    End Property
    Public ReadOnly Property ShowRejected_Visible As Boolean
        Get
            ' Matches the invoice itself or any row allocated to it, and is true only when at
            ' least one of those has status "R".
            Return Me.ContactLedgerViewModelCollection.VmList.Any(Function(x) (x.TransID = Me.TransID OrElse x.InvoiceTransID = Me.TransID) AndAlso x.Status = "R")
        End Get
    End Property
    Private m_ShowRejected As Boolean
    Public Property ShowRejected As Boolean
        Get
            Return m_ShowRejected
        End Get
        Set(value As Boolean)
            ' Notifications fire only when ChangePropertyValue reports a real change;
            ' RelatedTransactions is raised too because what it shows depends on this flag.
            If ChangePropertyValue(m_ShowRejected, value, "") Then
                RaisePropertyChanged("ShowRejected")
                RaisePropertyChanged("RelatedTransactions")
            End If

        End Set
    End Property

    Public ReadOnly Property InvoiceTransValue As Decimal
        Get
            ' Before related transactions load, the stored TransValue is shown instead.
            If AssociatedTransactionsLoaded = False Then Return TransValue
            ' Only rows carrying this invoice's own TransID are summed, less any type 110
            ' rows; rows merely allocated to it through InvoiceTransID are not included.
            Return RelatedTransactions.Where(Function(x) x.TransType <> 110 AndAlso x.TransID = TransID).Sum(Function(x) x.TransValue)
        End Get
    End Property
    Public ReadOnly Property InvoiceTransValue_Formatted As String
        Get
            Return String.Format("{0:c}", Me.InvoiceTransValue)
        End Get
    End Property
    Public ReadOnly Property LastCardPaymentStatus_ToolTip As String
        Get
            Return "Last Card Payment Status"
        End Get
    End Property
    Public ReadOnly Property LastCardPaymentStatus_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
        End Get
    End Property
    Public ReadOnly Property AssociatedInvoice_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AssociatedInvoice_Label", "Associated Invoice")
        End Get
    End Property
    Public ReadOnly Property Line_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Line_Label", "Line")
        End Get
    End Property
    Public ReadOnly Property LedgerCode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LedgerCodeDesc_ColLabel", "Ledger Code desc")
        End Get
    End Property
    Public ReadOnly Property Code_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Code_Label", "Code")
        End Get
    End Property
    Public ReadOnly Property Fee_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Fee", "Fee")
        End Get
    End Property
    Public ReadOnly Property Sub_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Sub_Label", "Sub Total")
        End Get
    End Property
    Public ReadOnly Property VATCode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("VATCode", "VAT Code")
        End Get
    End Property
    Public ReadOnly Property VAT_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("VAT_Label", "VAT")
        End Get
    End Property
    Public ReadOnly Property Total_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Total_Label", "Total")
        End Get
    End Property
    Public ReadOnly Property Discount_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property
    Public ReadOnly Property Debtor_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property
    Public ReadOnly Property InvoiceDetail_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceDetail_Header", "Invoice Detail")
        End Get
    End Property
    Public ReadOnly Property RelatedTransactions_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("RelatedTransactions_Header", "Allocated Transactions")
        End Get
    End Property
    Public ReadOnly Property Ledger_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Ledger_Label", "No transactions have been posted against this invoice")
        End Get
    End Property
    Public ReadOnly Property Payment_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("Payment_Header", "Allocated to Payment Schedule")
        End Get
    End Property
    Public ReadOnly Property Payment_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Payment_Label", "A Payment Schedule has not been defined")
        End Get
    End Property
    Public ReadOnly Property Card_Header As String
        Get
            Return XperiosLanguage.GetLanguageString("CardTransactions_Label", "Card Transactions")
        End Get
    End Property
    Public ReadOnly Property Card_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Card_Label", "No card transactions have been made against this invoice")
        End Get
    End Property
    Public ReadOnly Property Name_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property

    Public ReadOnly Property LineGoodsTotal As Decimal
        Get
            Dim SumValue As Double
            ' Values are accumulated as Double and converted back to Decimal on return; an
            ' empty line list gives 0.
            For Each line As DLInvoiceLineViewModel In Me.DLInvoiceLineViewModelCollection.VmList
                SumValue += Convert.ToDouble(line.GoodsValue)
            Next
            Return SumValue
        End Get
    End Property
    Public ReadOnly Property LineGoodsTotal_Formatted
        Get
            Return String.Format("{0:c}", Me.LineGoodsTotal)
        End Get
    End Property
    Public ReadOnly Property LineVATTotal As Decimal
        Get
            Dim SumValue As Double
            For Each line As DLInvoiceLineViewModel In Me.DLInvoiceLineViewModelCollection.VmList
                SumValue += Convert.ToDouble(line.VATValue)
            Next
            Return SumValue
        End Get
    End Property
    Public ReadOnly Property LineVATTotal_Formatted
        Get
            Return String.Format("{0:c}", Me.LineVATTotal)
        End Get
    End Property

    Public ReadOnly Property LineTransValueTotal_Formatted
        Get
            ' The line total is goods plus VAT over all lines and does not read the stored
            ' TransValue; 100 goods and 20 VAT show as 120.
            Return String.Format("{0:c}", Me.LineGoodsTotal + Me.LineVATTotal)
        End Get
    End Property


    Public ReadOnly Property Debit_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Debit_Label", "Debit")
        End Get
    End Property
    Public ReadOnly Property Credit_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Credit_Label", "Credit")
        End Get
    End Property
    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        ' For this view model, loading the ledger item means loading the invoice.
        Return Await EnsureInvoiceLoadedAsync()
    End Function

    Public Overrides Sub ViewModeChanged()
        ' The payment schedule follows this view's mode; nothing happens when there is no
        ' schedule collection.
        If Me.PaymentScheduleViewModelCollection IsNot Nothing Then PaymentScheduleViewModelCollection.ViewMode = Me.ViewMode
    End Sub

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        Select Case PropertyName
            Case "InvoiceType"
                RaisePropertyChanged("AcademicYearTerm_Visible")
                ' For invoice type 2 the term is reset to the first available term, so a term
                ' from the previous type or year is not kept. This expects at least one term
                ' to be available.
                If InvoiceType = 2 Then
                    AcademicYearTerm = AvailableAcademicYearTermLK.FirstOrDefault.ID
                End If
                ' The service types a line may use depend on the invoice type, so the current
                ' line's list is refreshed and its service type reset to the first entry,
                ' which must exist.
                If DLInvoiceLineViewModelCollection.CurrentListViewModel IsNot Nothing Then
                    Dim currentline As DLInvoiceLineViewModel = DLInvoiceLineViewModelCollection.CurrentListViewModel
                    currentline.RaisePropertyChanged("AvailableServiceTypeLK")
                    currentline.ServiceType = currentline.AvailableServiceTypeLK.FirstOrDefault.ID
                End If
            Case "AcademicYear"
                ' The term lookup depends on the academic year, so it is raised before the
                ' term is reset from it.
                Me.RaisePropertyChanged("AvailableAcademicYearTermLK")
                If InvoiceType = 2 Then
                    AcademicYearTerm = AvailableAcademicYearTermLK.FirstOrDefault.ID
                End If
        End Select
        ' Base handling runs after the dependent fields are reset, then the summary values are
        ' recalculated so totals reflect the change.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        RefreshInvoiceSummaryValues()
    End Sub

    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "TransValue"
                ' Returning True tells the caller a caption was supplied; False leaves the
                ' default caption in place.
                FormattedValue = XperiosLanguage.GetLanguageString("Invoiced", "Invoiced")
                Return True
        End Select
        Return False
    End Function
    Public Overrides Function UserDefinedToolTip(PropertyName As String) As String
        Select Case PropertyName
            Case "TransValue"
                Return "Nett Invoice Value"
        End Select
        Return ""
    End Function
    Public Overrides Sub RefreshToolBar(Optional ForceRefresh As Boolean = False)
        MyBase.RefreshToolBar(ForceRefresh)
        ' The parent view model's toolbar is refreshed with the same ForceRefresh, when there
        ' is one.
        If Me.ParentCollection IsNot Nothing AndAlso Me.ParentCollection.ParentUpdateableViewModel IsNot Nothing Then Me.ParentCollection.ParentUpdateableViewModel.RefreshToolBar(ForceRefresh)
    End Sub
    Protected Overrides Sub BubbleUpMessage(ViewModelMessage As Integer, ViewModel As IBaseViewModel)
        ' Messages go straight to the parent collection's view model, so ParentCollection must
        ' be set.
        Me.ParentCollection.ParentViewModel.BubbleUpMessage(ViewModelMessage, ViewModel)
    End Sub
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "AcademicYearTerm"
                ' The term field is visible only for invoice type 2, the same type whose term
                ' PropertyModified resets.
                If Me.InvoiceType = 2 Then Return TortenixCoreEnums.CheckVisibilityEnum.isVisible Else Return TortenixCoreEnums.CheckVisibilityEnum.isHidden
            ' Each invoice type option is shown only when at least one service type on the
            ' parent collection supports it, either by invoice frequency ("Y", "T") or by
            ' service type category.
            Case "InvoiceType_YearlyInvoice"
                'Yearly
                If Me.ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.InvoiceFrequency = "Y") Then Return TortenixCoreEnums.CheckVisibilityEnum.isVisible Else Return TortenixCoreEnums.CheckVisibilityEnum.isHidden
            Case "InvoiceType_TermlyInvoice"
                'Termly
                If Me.ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.InvoiceFrequency = "T") Then Return TortenixCoreEnums.CheckVisibilityEnum.isVisible Else Return TortenixCoreEnums.CheckVisibilityEnum.isHidden
            Case "InvoiceType_AuditionInvoice"
                'Audition
                If Me.ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.ServiceTypeCategory = 5) Then Return TortenixCoreEnums.CheckVisibilityEnum.isVisible Else Return TortenixCoreEnums.CheckVisibilityEnum.isHidden
            Case "InvoiceType_EventInvoice"
                'Events
                If Me.ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.ServiceTypeCategory = 2) Then Return TortenixCoreEnums.CheckVisibilityEnum.isVisible Else Return TortenixCoreEnums.CheckVisibilityEnum.isHidden
            Case "InvoiceType_StudyInvoice"
                'Study service type category
                If Me.ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.ServiceTypeCategory = 9) Then Return TortenixCoreEnums.CheckVisibilityEnum.isVisible Else Return TortenixCoreEnums.CheckVisibilityEnum.isHidden
            Case "InvoiceType_ExamSessionInvoice"
                'Exam - there is a Sitting Category (7)
                If Me.ParentCollection.AvailableServiceTypeLK.Any(Function(x) x.ServiceTypeCategory = 7) Then Return TortenixCoreEnums.CheckVisibilityEnum.isVisible Else Return TortenixCoreEnums.CheckVisibilityEnum.isHidden
            Case Else
                Return MyBase.UserCodeCheckVisibility(PropertyName)
        End Select
    End Function
    Public Overrides Function FilterLookup(Of T)(LKName As String, LKList As System.Collections.Generic.List(Of T)) As System.Collections.Generic.List(Of T)
        Select Case LKName
            Case "AcademicYearTerm"
                ' Only the term lookup is filtered here; all others use the base filtering.
                Return LKList.Where(AddressOf AcademicYearTermFilter(Of T)).ToList
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function
End Class
