' Backs a dialog that posts a credit-style ledger entry against a debtor invoice line, and shows
' the invoice's figures, card-schedule choices and leave details beside it. The parameterless
' constructor serves design time only. The full constructor sets the captions, names and dates.
' The caller must then assign DLInvoiceViewModel and SourceID before calling
' CreateFromDLInvoiceLine, which clones the chosen ledger line into
' PostDebtor_SelectLedgerViewModel with its amounts zeroed. The invoice, outstanding and refund
' figures are computed on every read from DLInvoiceViewModel and PostDebtor_SelectLedgerViewModel,
' so reading them before those are set throws. The new entry holds a reference back to this
' dialog.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Zendevio.ViewModels

''' <summary>
''' Builds on DialogBaseViewModel, whose ChangePropertyValue, Modified flag, RefreshToolBar and
''' ShowToolBarTool hook this class relies on.
''' </summary>
Public Class PostTransactionViewModel
    Inherits DialogBaseViewModel

    Public ReadOnly Property Title As String
        Get
            ' VB's & operator treats Nothing strings as empty, so a missing name or activity
            ' yields gaps rather than an exception. With no names and activity "Swim" this gives
            ' "Remove   from Swim".
            Return "Remove " & PupilName & " from " & ActivityDsc
        End Get
    End Property

#Region "General Properties"

    ''' <summary>
    ''' Until the caller assigns another type, a posting is treated as a debtor ledger adjustment.
    ''' </summary>
    Dim m_PostTransactionType As TortenixEnums.TransTypeEnum = TortenixEnums.TransTypeEnum.DebtorLedgerAdjustment
    Public Property PostTransactionType As TortenixEnums.TransTypeEnum
        Get
            Return m_PostTransactionType
        End Get
        Set(value As TortenixEnums.TransTypeEnum)
            ' A change event is raised only when ChangePropertyValue reports that the stored value
            ' really changed; every notifying setter in this class follows the same pattern.
            If ChangePropertyValue(m_PostTransactionType, value) Then RaisePropertyChanged("PostTransactionType")
        End Set
    End Property

    Dim m_ActivityDsc As String
    Public Property ActivityDsc As String
        Get
            Return m_ActivityDsc
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ActivityDsc, value) Then RaisePropertyChanged("ActivityDsc")
        End Set
    End Property

    Dim m_PupilName As String
    ''' <summary>
    ''' Derived on each read, and no change event is raised for it (or for Title) when a name part
    ''' changes, so bound views update only when they re-read it.
    ''' </summary>
    Public ReadOnly Property PupilName As String
        Get
            ' For "Ann" and "Lee" this returns "Ann Lee". When both parts are Nothing it returns a
            ' single space.
            Return PupilFirstName & " " & PupilLastName
        End Get
    End Property

    Dim m_PupilFirstName As String
    Public Property PupilFirstName As String
        Get
            Return m_PupilFirstName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_PupilFirstName, value) Then RaisePropertyChanged("PupilFirstName")
        End Set
    End Property

    Dim m_PupilLastName As String
    Public Property PupilLastName As String
        Get
            Return m_PupilLastName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_PupilLastName, value) Then RaisePropertyChanged("PupilLastName")
        End Set
    End Property

    Dim m_InvoiceValue As Decimal
    Public ReadOnly Property InvoiceValue As Decimal
        Get
            ' Taken from the invoice on each read, so DLInvoiceViewModel must be assigned first or
            ' this throws.
            Return DLInvoiceViewModel.TransValue
        End Get
    End Property
    Public ReadOnly Property InvoiceValue_Formatted As String
        Get
            ' The "c" specifier formats with the current culture's currency symbol and decimals.
            ' The other _Formatted properties do the same.
            Return String.Format("{0:c}", InvoiceValue)
        End Get
    End Property

    Dim m_OutstandingAmount As Decimal
    Public ReadOnly Property OutstandingAmount As Decimal
        Get
            ' The amount still unpaid on the invoice: with TransValue 120 and PaidValue 45 this is
            ' 75. A negative result means the invoice has been overpaid.
            Return DLInvoiceViewModel.TransValue - DLInvoiceViewModel.PaidValue
        End Get
    End Property
    Public ReadOnly Property OutstandingAmount_Formatted As String
        Get
            Return String.Format("{0:c}", OutstandingAmount)
        End Get
    End Property

    Dim m_TransValue As Decimal
    Public Property TransValue As Decimal
        Get
            Return m_TransValue
        End Get
        Set(value As Decimal)
            ' Both card-schedule flags compare TransValue with OutstandingAmount, so they are
            ' re-announced whenever this value changes.
            If ChangePropertyValue(m_TransValue, value) Then
                RaisePropertyChanged("TransValue")
                RaisePropertyChanged("ShowCardScheduleOptions")
                RaisePropertyChanged("ShowCardScheduleClearAll")
            End If
        End Set
    End Property
    Public ReadOnly Property TotalReceiptValue As Decimal
        Get
            ' Adds up every receipt and refund entry in the invoice's ledger collection. The
            ' nullable Sum skips null values and gives zero when nothing matches, so
            ' GetValueOrDefault only unwraps the result.
            Return DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.vmList.Where(Function(x) x.TransType = TortenixEnums.TransTypeEnum.DebtorLedgerReceipt Or x.TransType = TortenixEnums.TransTypeEnum.DebtorLedgerRefund).Sum(Function(x) x.TransValue).GetValueOrDefault()
        End Get
    End Property
    Public ReadOnly Property TotalReceiptValue_Formatted As String
        Get
            Return String.Format("{0:c}", TotalReceiptValue)
        End Get
    End Property

    Public ReadOnly Property RequiredRefund As Decimal
        Get
            ' Needs PostDebtor_SelectLedgerViewModel, which exists only after
            ' CreateFromDLInvoiceLine. A requested credit above the outstanding amount gives a
            ' negative difference here.
            Dim RefundRequired = OutstandingAmount - PostDebtor_SelectLedgerViewModel.RequestedValue
            ' Any positive difference means the credit does not exceed what is owed, so no refund
            ' is due. With outstanding 75 and requested 50 the difference of 25 is clamped to 0.
            If RefundRequired > 0 Then RefundRequired = 0
            ' Flipping the sign turns the excess into a positive refund: with outstanding 75 and
            ' requested 100, -25 becomes a refund of 25.
            Return -RefundRequired
        End Get
    End Property
    Public ReadOnly Property RequiredRefund_Formatted As String
        Get
            Return String.Format("{0:c}", RequiredRefund)
        End Get
    End Property

    Dim m_TransDate As DateTime
    Public Property TransDate As DateTime
        Get
            Return m_TransDate
        End Get
        Set(value As DateTime)
            If ChangePropertyValue(m_TransDate, value) Then RaisePropertyChanged("TransDate")
        End Set
    End Property

    Dim m_LeaveRequestInfo As String
    Public Property LeaveRequestInfo As String
        Get
            Return m_LeaveRequestInfo
        End Get
        Set(value As String)
            If ChangePropertyValue(m_LeaveRequestInfo, value) Then RaisePropertyChanged("LeaveRequestInfo")
        End Set
    End Property

    Public ReadOnly Property RequestDate_Label As String
        Get
            Return "Requested "
        End Get
    End Property

    Public ReadOnly Property RequestInfo_Label As String
        Get
            Return "Request Info "
        End Get
    End Property
    Public ReadOnly Property LeaveReason_Label As String
        Get
            Return "Leave Reason "
        End Get
    End Property

    Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            ' In VB a Nothing string compares equal to "", so both Nothing and an empty string
            ' hide the info.
            If LeaveRequestInfo = "" Then Return False Else Return True
        End Get
    End Property

    Dim m_LeaveRequestDate As Nullable(Of DateTime)
    Public Property LeaveRequestDate As Nullable(Of DateTime)
        Get
            Return m_LeaveRequestDate
        End Get
        Set(value As Nullable(Of DateTime))
            If ChangePropertyValue(m_LeaveRequestDate, value) Then RaisePropertyChanged("LeaveRequestDate")
        End Set
    End Property
    Public ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            ' A Nullable(Of DateTime) compares as Nothing when it has no value, so the date is
            ' shown only when one was supplied.
            If LeaveRequestDate Is Nothing Then Return False Else Return True
        End Get
    End Property
    Public ReadOnly Property LeaveRequestDate_ToolTip
        Get
            Return "The date the pupil requested to withdraw "
        End Get
    End Property

    Public ReadOnly Property LeaveRequestReason_ToolTip As String
        Get
            Return "The reason to withdraw given by pupil "
        End Get
    End Property

    Public ReadOnly Property LeaveReasonOptions_ToolTip As String
        Get
            Return "Select the Reason from the avaliable leaver reason lists "
        End Get
    End Property

    Public ReadOnly Property LeaveReasonInfo_ToolTip As String
        Get
            Return "Enter any additional information about this Withdrawal "
        End Get
    End Property
    Public ReadOnly Property LeaveReasonInfo_Label As String
        Get
            Return "Leave Info "
        End Get
    End Property

    Public ReadOnly Property LeaveActualDate_ToolTip As String
        Get
            Return "Enter the actual leave date "
        End Get
    End Property

    Public ReadOnly Property FinishDate_Label As String
        Get
            Return "Finish Date"
        End Get
    End Property

    Public ReadOnly Property Cash_Label As String
        Get
            Return "Cash"
        End Get
    End Property

    Public ReadOnly Property Other_Label As String
        Get
            Return "Other"
        End Get
    End Property

    Public ReadOnly Property Cheque_Label As String
        Get
            Return "Cheque"
        End Get
    End Property

    Public ReadOnly Property ChangeNext_Label As String
        Get
            Return "Change Next"
        End Get
    End Property

    Public ReadOnly Property ChangeLast_Label As String
        Get
            Return "Change Last"
        End Get
    End Property

    Public ReadOnly Property ChangeAll_Label As String
        Get
            Return "Change All"
        End Get
    End Property


    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            ' Falls back to the literal "None" when there is no date; otherwise it uses the
            ' culture's short date pattern.
            If LeaveRequestDate Is Nothing Then Return "None" Else Return String.Format("{0:d}", LeaveRequestDate)

        End Get
    End Property

    Dim m_AdjReason As String
    Public Property AdjReason As String
        Get
            Return m_AdjReason
        End Get
        Set(value As String)
            If ChangePropertyValue(m_AdjReason, value) Then RaisePropertyChanged("AdjReason")
        End Set
    End Property

    Dim m_FinishDate As DateTime
    Public Property FinishDate As DateTime
        Get
            Return m_FinishDate
        End Get
        Set(value As DateTime)
            If ChangePropertyValue(m_FinishDate, value) Then RaisePropertyChanged("FinishDate")
        End Set
    End Property

    Dim m_ReceiptType As Integer
    Public Property ReceiptType As Integer
        Get
            Return m_ReceiptType
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_ReceiptType, value) Then RaisePropertyChanged("ReceiptType")
        End Set
    End Property

    Dim m_Narrative As String
    Public Property Narrative As String
        Get
            Return m_Narrative
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Narrative, value) Then RaisePropertyChanged("Narrative")
        End Set
    End Property

    Public ReadOnly Property OrigianlInvoiceValue_ToolTip As String
        Get
            Return "The original value of the invoice "
        End Get
    End Property

    Public ReadOnly Property InvoiceValue_Label As String
        Get
            Return "Invoice Value "
        End Get
    End Property
    Public ReadOnly Property CreditValue_ToolTip As String
        Get
            Return "The value of the Credit to be raised on the account "
        End Get
    End Property
    Public ReadOnly Property AmendCreditValue_ToolTip As String
        Get
            Return "Amend the line value of the credit "
        End Get
    End Property

    Public ReadOnly Property OutstandingValue_Label As String
        Get
            Return "Outstanding "
        End Get
    End Property

    Public ReadOnly Property RefundValueRequired_ToolTip As String
        Get
            Return "The value of the refund required after applying the credit to the account"
        End Get
    End Property
    Public ReadOnly Property RefundValue_Label As String
        Get
            Return "Refund Value "
        End Get
    End Property

    Public ReadOnly Property Credit_Label As String
        Get
            Return "Credit"
        End Get
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Return "For cost of"
        End Get
    End Property

    Public ReadOnly Property TransDate_Label As String
        Get
            Return "Transaction Date"
        End Get
    End Property

    Public ReadOnly Property OriginalInvoice_Label As String
        Get
            Return "Original Invoice"
        End Get
    End Property

    Public ReadOnly Property OutstandingAmount_Label As String
        Get
            Return "Outstanding Amount"
        End Get
    End Property

    Public ReadOnly Property Reason_Label As String
        Get
            Return "Reason for Credit"
        End Get
    End Property

    Public ReadOnly Property ChangeLineValue_Label As String
        Get
            Return "(Change the value of each line to the to reflect the Credit to apply.)"
        End Get
    End Property

    Public ReadOnly Property AdjustmentValue_ToolTip As String
        Get
            Return "The value of the Adjustment to be raised on the account"
        End Get
    End Property

    Public ReadOnly Property PostReceipt_Label As String
        Get
            Return "Post Receipt From"
        End Get
    End Property
    Public ReadOnly Property Payment_Label As String
        Get
            Return "Payment"
        End Get
    End Property
    Public ReadOnly Property Notes_Label As String
        Get
            Return "Notes"
        End Get
    End Property

    Public ReadOnly Property Notes_ToolTip As String
        Get
            Return "Any notes regarding the Payment"
        End Get
    End Property
    Public ReadOnly Property ReceiptType_Label As String
        Get
            Return "Receipt Type"
        End Get
    End Property
    Public ReadOnly Property CashReceipt_ToolTip As String
        Get
            Return "Cash Receipt"
        End Get
    End Property

    Public ReadOnly Property ChequeReceipt_ToolTip As String
        Get
            Return "Cheque Receipt"
        End Get
    End Property


    Public ReadOnly Property ChequeNumber_ToolTip As String
        Get
            Return "If payment is via Cheque then enter the cheque number here"
        End Get
    End Property
    Public ReadOnly Property AmendSchedule_Label As String
        Get
            Return "Amend Card Schedule"
        End Get
    End Property

    Public ReadOnly Property ReduceNext_ToolTip As String
        Get
            Return "Reduce the Next Payments due"
        End Get
    End Property

    Public ReadOnly Property ReduceLast_ToolTip As String
        Get
            Return "Reduce the last payments"
        End Get
    End Property

    Public ReadOnly Property ReduceAll_ToolTip As String
        Get
            Return "Reduce all the Payments"
        End Get
    End Property

    Public ReadOnly Property ClearSchedule_Label As String
        Get
            Return "This posting will clear the whole Card Payment Schedule"
        End Get
    End Property

    Public ReadOnly Property CardSchedule_Label As String
        Get
            Return "Card Schedule"
        End Get
    End Property

    Public ReadOnly Property Refund_Label As String
        Get
            Return "Refund"
        End Get
    End Property

    Public ReadOnly Property PostRefund_Label As String
        Get
            Return "Post Refund for"
        End Get
    End Property

    Public ReadOnly Property RefundNotes_Label As String
        Get
            Return "Any notes regarding the Refund"
        End Get
    End Property

    Public ReadOnly Property Refund_ToolTip As String
        Get
            Return "Any notes regarding the Refund"
        End Get
    End Property


    Dim m_ChequeNo As String
    Public Property ChequeNo As String
        Get
            Return m_ChequeNo
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ChequeNo, value) Then RaisePropertyChanged("ChequeNo")
        End Set
    End Property

    ''' <summary>
    ''' The invoice this dialog works against. Most computed values and the card-schedule flags
    ''' dereference it without a null check.
    ''' </summary>
    Dim m_DLInvoiceViewModel As DLInvoiceViewModel
    Public Property DLInvoiceViewModel As DLInvoiceViewModel
        Get
            Return m_DLInvoiceViewModel
        End Get
        Set(value As DLInvoiceViewModel)
            If ChangePropertyValue(m_DLInvoiceViewModel, value) Then RaisePropertyChanged("DLInvoiceViewModel")
        End Set
    End Property
    ''' <summary>
    ''' Shown only when the invoice has a card schedule and the posting is smaller than the
    ''' outstanding amount. With outstanding 75 and TransValue 50 the partial-reduction options
    ''' appear.
    ''' </summary>
    Public ReadOnly Property ShowCardScheduleOptions As Boolean
        Get
            If DLInvoiceViewModel.CardScheduleViewModelCollection.vmList.Count = 0 Then Return False
            If TransValue < OutstandingAmount Then Return True
            Return False
        End Get
    End Property
    ''' <summary>
    ''' True whenever the invoice has any card schedule entries, regardless of the value being
    ''' posted.
    ''' </summary>
    Public ReadOnly Property ShowCardSchedule As Boolean
        Get
            If DLInvoiceViewModel.CardScheduleViewModelCollection.vmList.Count = 0 Then Return False
            Return True
        End Get
    End Property
    ''' <summary>
    ''' This is the complement of ShowCardScheduleOptions when a schedule exists. With outstanding
    ''' 75 and TransValue 75 or more, the clear-all message shows instead of the options.
    ''' </summary>
    Public ReadOnly Property ShowCardScheduleClearAll As Boolean
        Get
            If DLInvoiceViewModel.CardScheduleViewModelCollection.vmList.Count = 0 Then Return False
            If TransValue >= OutstandingAmount Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Starts at 3. This class only stores and announces the value; how it is used is left to
    ''' whatever reads it.
    ''' </summary>
    Dim m_CardScheduleAllocation As Integer = 3
    Public Property CardScheduleAllocation As Integer
        Get
            Return m_CardScheduleAllocation
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_CardScheduleAllocation, value) Then RaisePropertyChanged("CardScheduleAllocation")
        End Set
    End Property

    Dim m_AdjustmentTransID As Nullable(Of Guid)
    Public Property AdjustmentTransID As Nullable(Of Guid)
        Get
            Return m_AdjustmentTransID
        End Get
        Set(value As Nullable(Of Guid))
            If ChangePropertyValue(m_AdjustmentTransID, value) Then RaisePropertyChanged("AdjustmentTransID")
        End Set
    End Property

    Dim m_RequestReason As String
    Public Property RequestReason As String
        Get
            Return m_RequestReason
        End Get
        Set(value As String)
            If ChangePropertyValue(m_RequestReason, value) Then RaisePropertyChanged("RequestReason")
        End Set
    End Property

#End Region

#Region "Lookup Values"

    ''' <summary>
    ''' Returns Nothing when no pupil activity is attached. If one is attached, its DebtorViewModel
    ''' is assumed to be present.
    ''' </summary>
    Public ReadOnly Property LKDebtorViewModel As LKDebtorViewModel
        Get
            If PupilActivityViewModel IsNot Nothing Then Return PupilActivityViewModel.DebtorViewModel.LKDebtorViewModel
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Follows the same path as LKDebtorViewModel, but through the activity's BookerViewModel.
    ''' </summary>
    Public ReadOnly Property LKBookerViewModel As LKBookerViewModel
        Get
            If PupilActivityViewModel IsNot Nothing Then Return PupilActivityViewModel.BookerViewModel.LKBookerViewModel
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property BookerName As String
        Get
            ' Individuals are named from title, first and last name joined with CombineWithSpace;
            ' organisations use ContactName. With no booker the result is an empty string.
            If LKBookerViewModel IsNot Nothing Then
                If LKBookerViewModel.Individual Then
                    Return LKBookerViewModel.Title.CombineWithSpace(LKBookerViewModel.FirstName).CombineWithSpace(LKBookerViewModel.LastName)
                Else
                    Return LKBookerViewModel.ContactName
                End If
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property DebtorName As String
        Get
            ' Uses the same rule as BookerName, applied to the debtor lookup.
            If LKDebtorViewModel IsNot Nothing Then
                If LKDebtorViewModel.Individual Then
                    Return LKDebtorViewModel.Title.CombineWithSpace(LKDebtorViewModel.FirstName).CombineWithSpace(LKDebtorViewModel.LastName)
                Else
                    Return LKDebtorViewModel.ContactName
                End If
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property DebtorEmailName As String
        Get
            If LKDebtorViewModel IsNot Nothing Then
                If LKDebtorViewModel.Individual Then
                    ' Only a first name of exactly one character is returned alone. A longer first
                    ' name, an empty one or Nothing (which VB treats as equal to "") falls through
                    ' to title plus last name.
                    If LKDebtorViewModel.FirstName <> "" AndAlso LKDebtorViewModel.FirstName.Length < 2 Then
                        Return LKDebtorViewModel.FirstName
                    Else
                        Return LKDebtorViewModel.Title.CombineWithSpace(LKDebtorViewModel.LastName)
                    End If

                Else
                    Return LKDebtorViewModel.ContactName
                End If
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The new ledger entry being posted. It is a clone built by CreateFromDLInvoiceLine, kept
    ''' separate from Debtor_SelectLedgerViewModel so edits never reach the source line.
    ''' </summary>
    Dim m_PostDebtor_SelectLedgerViewModel As Debtor_SelectLedgerViewModel
    Public Property PostDebtor_SelectLedgerViewModel As Debtor_SelectLedgerViewModel
        Get
            Return m_PostDebtor_SelectLedgerViewModel
        End Get
        Set(value As Debtor_SelectLedgerViewModel)
            If ChangePropertyValue(m_PostDebtor_SelectLedgerViewModel, value) Then RaisePropertyChanged("PostDebtor_SelectLedgerViewModel")
        End Set
    End Property

    Dim m_LKLeaveReasonViewModel As List(Of LKLeaveReasonViewModel)
    Public Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            Return m_LKLeaveReasonViewModel
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            If ChangePropertyValue(m_LKLeaveReasonViewModel, value) Then RaisePropertyChanged("AvailableLeaveReasonLK")
        End Set
    End Property

    Dim m_LeaveReasonLK As LKLeaveReasonViewModel
    Public Property LeaveReasonLK As LKLeaveReasonViewModel
        Get
            Return m_LeaveReasonLK
        End Get
        Set(value As LKLeaveReasonViewModel)
            ' Choosing a leave reason counts as an edit. Setting Modified and refreshing the
            ' toolbar is what makes SaveAndCloseRecord appear, through ShowToolBarTool.
            If ChangePropertyValue(m_LeaveReasonLK, value) Then
                RaisePropertyChanged("LeaveReasonLK")
                RaisePropertyChanged("AvailableLeaveReasonLK")
                RefreshToolBar()
                Modified = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' These three auto-properties raise no change events, so they must be set before any view
    ''' binds to them.
    ''' </summary>
    Public Property LKServiceTypeModel As LKServiceTypeModel
    Public Property PupilActivityViewModel As IPupilActivityViewModel
    Public Property CommunicationLinkType As CommunicationInfo.CommunicationLinkTypeEnum
    ''' <summary>
    ''' The original ledger line found on the invoice. It serves as the template for the posting and
    ''' is never edited here.
    ''' </summary>
    Dim m_Debtor_SelectLedgerViewModel As Debtor_SelectLedgerViewModel
    Public Property Debtor_SelectLedgerViewModel As Debtor_SelectLedgerViewModel
        Get
            Return m_Debtor_SelectLedgerViewModel
        End Get
        Set(value As Debtor_SelectLedgerViewModel)
            If ChangePropertyValue(m_Debtor_SelectLedgerViewModel, value) Then RaisePropertyChanged("Debtor_SelectLedgerViewModel")
        End Set
    End Property

    ''' <summary>
    ''' Identifies the invoice line to locate. CreateFromDLInvoiceLine reads it, so it must be
    ''' assigned before that call.
    ''' </summary>
    Dim m_SourceID As Guid
    Public Property SourceID As Guid
        Get
            Return m_SourceID
        End Get
        Set(value As Guid)
            If ChangePropertyValue(m_SourceID, value) Then RaisePropertyChanged("SourceID")
        End Set
    End Property

    Dim m_SourceType As TortenixEnums.SourceTypeEnum
    Public Property SourceType As TortenixEnums.SourceTypeEnum
        Get
            Return m_SourceType
        End Get
        Set(value As TortenixEnums.SourceTypeEnum)
            If ChangePropertyValue(m_SourceType, value) Then RaisePropertyChanged("SourceType")
        End Set
    End Property



#End Region

#Region "Grid Value "
    Public ReadOnly Property AmendLine_ColToolTip As String
        Get
            Return "Amend the line value of the credit"
        End Get
    End Property

    Public ReadOnly Property Line_ColLabel As String
        Get
            Return "Line"
        End Get
    End Property

    Public ReadOnly Property Narrative_ColLabel As String
        Get
            Return "Narrative"
        End Get
    End Property

    Public ReadOnly Property Goods_ColLabel As String
        Get
            Return "Goods"
        End Get
    End Property

    Public ReadOnly Property VAT_ColLabel As String
        Get
            Return "VAT"
        End Get
    End Property

    Public ReadOnly Property SubTotal_ColLabel As String
        Get
            Return "SubTotal"
        End Get
    End Property


#End Region

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The caller still has to supply DLInvoiceViewModel, SourceID and the other context before
    ''' calling CreateFromDLInvoiceLine.
    ''' </summary>
    Public Sub New(ParentContainerViewModel As IContainerViewModel, DialogName As String,
                   ActivityDsc As String, PupilFirstName As String, PupilLastName As String)

        MyBase.New()

        Me.ParentContainerViewModel = ParentContainerViewModel
        Me.DialogName = DialogName

        Me.ActivityDsc = ActivityDsc

        ' Only the date part of now is kept, so the time is midnight for both transaction and
        ' finish dates.
        TransDate = DateTime.Now.Date
        FinishDate = DateTime.Now.Date

        Me.PupilFirstName = PupilFirstName
        Me.PupilLastName = PupilLastName

        HelpPopupEnabled = True

        ReceiptType = 0

        ' Runs last so the toolbar is defined after the dialog's state has been primed.
        DefineMenuToolBar()

    End Sub

    ''' <summary>
    ''' Preconditions: DLInvoiceViewModel and SourceID must be set. This makes the source line
    ''' current in the invoice's collection and then takes it as the template.
    ''' </summary>
    Public Sub CreateFromDLInvoiceLine()

        DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.SetCurrentInvoiceLine(SourceID)
        Debtor_SelectLedgerViewModel = DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.CurrentListViewModel

        ' If the current line is missing or is not an invoice entry, the first invoice-type entry
        ' on the ledger is used instead. If there is none, the variable stays Nothing and the
        ' clone below throws.
        If Debtor_SelectLedgerViewModel Is Nothing OrElse Debtor_SelectLedgerViewModel.TransType <> TortenixEnums.TransTypeEnum.DebtorLedgerInvoice Then
            ' no debtors ledger invoice so find it
            Debtor_SelectLedgerViewModel = DLInvoiceViewModel.Debtor_SelectLedgerViewModelCollection.vmList.Where(Function(x) x.TransType = TortenixEnums.TransTypeEnum.DebtorLedgerInvoice).FirstOrDefault
        End If

        ' Clone the SelectLedger to prevent accidental updating of the source record
        Dim _Model = CType(Debtor_SelectLedgerViewModel.ItemModel.Clone, Debtor_SelectLedgerModel)
        ' The clone shares the source line's parent collection but gets its own model object.
        ' Writes to PostDebtor_SelectLedgerViewModel therefore do not alter the original line's
        ' model.
        PostDebtor_SelectLedgerViewModel = New Debtor_SelectLedgerViewModel(Debtor_SelectLedgerViewModel.ParentCollection, False) With {.ItemModel = _Model}

        ' prime any fields that are not default
        PostDebtor_SelectLedgerViewModel.TransValue = 0.00
        PostDebtor_SelectLedgerViewModel.RequestedValue = 0.00
        PostDebtor_SelectLedgerViewModel.GoodsValue = 0.00
        PostDebtor_SelectLedgerViewModel.Cost = 0.00
        PostDebtor_SelectLedgerViewModel.DiscountCodeAmt = 0.00
        PostDebtor_SelectLedgerViewModel.RemissionAmt = 0.00
        PostDebtor_SelectLedgerViewModel.Discount = 0.00
        PostDebtor_SelectLedgerViewModel.Bursary1Amt = 0.00
        PostDebtor_SelectLedgerViewModel.Bursary2Amt = 0.00
        PostDebtor_SelectLedgerViewModel.VATValue = 0.00
        ' The source links and discount description are copied from the original, tying the new
        ' entry to the same source record.
        PostDebtor_SelectLedgerViewModel.SourceType = Debtor_SelectLedgerViewModel.SourceType
        PostDebtor_SelectLedgerViewModel.SourceID = Debtor_SelectLedgerViewModel.SourceID
        PostDebtor_SelectLedgerViewModel.DiscountDsc = Debtor_SelectLedgerViewModel.DiscountDsc
        ' Marks the clone as a credit entry rather than a copy of the invoice.
        PostDebtor_SelectLedgerViewModel.UseAs = Debtor_SelectLedgerViewModel.UseAsEnum.CreditEntry

        ' link this dialog with the debtors view model so a change to the values can trigger a change here
        PostDebtor_SelectLedgerViewModel.PostTransactionViewModel = Me

        ' check current setup of the system. If credits requires authorisation then set status to "pending"
        If EnsembleViewModel.CurrentConfiguration.CreditsRequireAuthorisation Then
            ' When credits need authorisation, the entry is flagged "P" / Pending. Otherwise it
            ' keeps whatever status was cloned from the source line.
            PostDebtor_SelectLedgerViewModel.Status = "P"
            PostDebtor_SelectLedgerViewModel.StatusDetail = "Pending"
        End If

        ' Re-evaluates toolbar visibility now that the posting entry exists.
        RefreshToolBar()

    End Sub

    ''' <summary>
    ''' Flips the sign of six component amounts; calling it twice restores them. TransValue,
    ''' RequestedValue, GoodsValue and VATValue are left as they are. Right after
    ''' CreateFromDLInvoiceLine all six amounts are zero, so this changes nothing until they have
    ''' been filled in.
    ''' </summary>
    Public Sub NegateValues()
        PostDebtor_SelectLedgerViewModel.Cost = -PostDebtor_SelectLedgerViewModel.Cost
        PostDebtor_SelectLedgerViewModel.Bursary1Amt = -PostDebtor_SelectLedgerViewModel.Bursary1Amt
        PostDebtor_SelectLedgerViewModel.Bursary2Amt = -PostDebtor_SelectLedgerViewModel.Bursary2Amt
        PostDebtor_SelectLedgerViewModel.RemissionAmt = -PostDebtor_SelectLedgerViewModel.RemissionAmt
        PostDebtor_SelectLedgerViewModel.DiscountCodeAmt = -PostDebtor_SelectLedgerViewModel.DiscountCodeAmt
        PostDebtor_SelectLedgerViewModel.Discount = -PostDebtor_SelectLedgerViewModel.Discount
    End Sub

#End Region

    ''' <summary>
    ''' The dialog's buttons act through DialogBaseViewModel's exit and save commands; no other
    ''' command is handled here.
    ''' </summary>
    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Return Await Task.FromResult(New CommandReplyContext(True))
    End Function

    ''' <summary>
    ''' Everything the dialog shows is handed to it by its caller (CreateFromDLInvoiceLine), so
    ''' there is nothing to load.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Decides toolbar visibility for this dialog, and is re-evaluated whenever RefreshToolBar
    ''' runs.
    ''' </summary>
    Protected Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean

        Select Case ToolBarItemKey

            Case "SaveAndCloseRecord"
                ' Save and close is offered only after something has marked the dialog Modified,
                ' such as picking a leave reason.
                If Modified Then Return True Else Return False

        End Select

        ' Every other toolbar key keeps the base dialog's behaviour.
        Return MyBase.ShowToolBarTool(ToolBarItemKey)

    End Function

    ''' <summary>
    ''' A design-time instance built with the parameterless constructor. It has no invoice or
    ''' posting entry, so only plain properties such as Title and the labels can be read from it
    ''' without throwing.
    ''' </summary>
    Public Shared ReadOnly Property PostTransactionViewModel_DesignModel() As PostTransactionViewModel
        Get
            Dim _Model As PostTransactionViewModel = New PostTransactionViewModel With {.ActivityDsc = "(Container Name)", .DialogName = "(Dialog Name)"}
            Return _Model
        End Get
    End Property


End Class
