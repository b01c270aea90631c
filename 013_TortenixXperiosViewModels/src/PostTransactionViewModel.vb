' Backs a dialog that posts a ledger transaction for a pupil, such as an adjustment, credit,
' receipt, refund, a removal from an activity, or moving an allocation to another invoice. It
' exposes editable values, fixed captions and computed flags for binding. The constructor reuses
' the parent as the ledger collection and fixes the transaction type and service category, then
' InitialiseViewModel sets the transaction and finish dates. Each finish-date choice writes
' FinishDate inside bounds taken from the academic year, and every FinishDate change moves
' NewApplicationDate a month later. Reallocation amounts come from the chosen source ledger line
' and from the outstanding balances of its linked invoice and of the target invoice. For direct
' invoices from activity cost, the toolbar gains line buttons whose commands arrive through
' ProcessCommandAsync.
Imports System.ComponentModel
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports System.Runtime.CompilerServices
Imports System.Net.Mail
Imports Tortenix.Xperios.Models.CommunicationInfoModel
Imports Tortenix.Xperios.Models.ContactModel
Imports Tortenix.Xperios.Models.ServiceTypeModel
Imports Tortenix.Xperios.Models.XperiosEnums

''' <summary>
''' Every settable property with change notification here follows the same pattern:
''' ChangePropertyValue stores the value, and notifications are raised only when it reports a
''' change.
''' </summary>
Public Class PostTransactionViewModel
    Inherits DialogViewModel

#Region "Local variables"

#Region "Post Transaction - Common"

    Private m_ServiceTypeCategory As ServiceTypeCategoryEnum
    Private m_ShowHeading As Boolean
    ''' <summary>
    ''' Defaults to Adjustment, but the constructor always overwrites it with the type it is given.
    ''' </summary>
    Private m_PostTransactionType As TransTypeEnum = TransTypeEnum.Adjustment
    Private m_ActivityDsc As String
    Private m_StartDate As Date
    Private m_PupilID As Guid
    Private ReadOnly m_PupilName As String
    Private m_PupilFirstName As String
    Private m_PupilLastName As String
    Private ReadOnly m_InvoiceValue As Decimal
    Private m_TransValue As Decimal
    Private m_TransDate As Date
    Private m_LeaveRequestInfo As String
    Private m_LeaveRequestDate As Date?
    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Private m_AdjReason As String = ""
    Private m_FinishDate As Date
    Private m_ResourceReturned As Boolean
    Private m_ReceiptType As Integer
    Private m_Narrative As String
    Private m_ChequeNo As String
    Private m_ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
    Private m_PaymentScheduleAllocation As Integer = 3
    Private m_AdjustmentTransID As Guid?
    Private m_RequestReason As String
    Private m_DebtorName As String
    Private m_DebtorEmail As String
    Private m_DebtorEmailName As String


#End Region

#Region "Post Transaction - Leave"
    ''' <summary>
    ''' Terms of the academic year, searched by FromDate to find the term that contains the chosen
    ''' date.
    ''' </summary>
    Private _AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Private _LKAcademicYear As LKAcademicYearModel

    Private _LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private m_LKLeaveReason As LKLeaveReasonViewModel
#End Region

#Region "Post Transaction - Create Invoice from Pupil Activity"
    Private _LKServiceTypeModel As LKServiceTypeModel
    Private m_SourceID As Guid?
    Private m_SourceType As SourceTypeEnum

    Private m_LKEventViewModelCollection As LKEventViewModelCollection
    Private m_ToLKEventViewModel As LKEventViewModel

    Private m_CreateWaitingListItem As Boolean
    Private m_NewApplicationDate As Date
    ''' <summary>
    ''' Starts True without going through the FinishNow setter, so that setter's date side effect
    ''' does not run at construction; InitialiseViewModel sets FinishDate directly instead.
    ''' </summary>
    Private m_FinishNow As Boolean = True
    Private m_FinishEndOfTerm As Boolean
    Private m_RemoveCompletely As Boolean

    Private _ShowAllInvoices_ToolTip As String = "Show All Invoices"
    Private _ShowAllInvoices_Label As String = "All Invoices"
    Private m_ShowAllInvoices As Boolean


#End Region

#Region "Post Transaction - Reallocate Invoice Allocations"
    ''' <summary>
    ''' Starts True, while ReallocateOrgBalance and ReallocateNewBalance start False.
    ''' </summary>
    Private m_ReallocateAll As Boolean = True
    Private m_ReallocateOrgBalance As Boolean
    Private m_ReallocateNewBalance As Boolean
    ''' <summary>
    ''' The ledger line whose allocation is being moved; every reallocation amount reads its
    ''' TransType and TransValue.
    ''' </summary>
    Private m_AllocateFromContactLedgerViewModel As IContactLedgerViewModel

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' Ledger details are shown for every transaction type except Invoice.
    ''' </summary>
    Public ReadOnly Property ShowLedgerInfo As Boolean
        Get
            Return PostTransactionType <> TransTypeEnum.Invoice
        End Get
    End Property

#Region "Post Transaction - Common"

    ''' <summary>
    ''' Decides the wording of Title and whether waiting-list creation is offered.
    ''' </summary>
    Public Property ServiceTypeCategory As ServiceTypeCategoryEnum
        Get
            Return m_ServiceTypeCategory
        End Get
        Set(value As ServiceTypeCategoryEnum)
            If ChangePropertyValue(m_ServiceTypeCategory, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property ShowHeading As Boolean
        Get
            Return m_ShowHeading
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowHeading, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' TuitionOneOff items are worded as cancelling a hire; every other category is worded as
    ''' removing the pupil from the activity.
    ''' </summary>
    Public ReadOnly Property Title As String
        Get
            If ServiceTypeCategory = ServiceTypeCategoryEnum.TuitionOneOff Then
                Return "Cancel hire of  " & ActivityDsc & " for " & PupilName
            Else
                Return "Remove " & PupilName & " from " & ActivityDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' Compared by ShowLedgerInfo, and read by DefineMenuToolBar when the toolbar is built.
    ''' </summary>
    Public Property PostTransactionType As TransTypeEnum
        Get
            Return m_PostTransactionType
        End Get
        Set(value As TransTypeEnum)
            If ChangePropertyValue(m_PostTransactionType, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property ActivityDsc As String
        Get
            Return m_ActivityDsc
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ActivityDsc, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Acts as the lower bound for the finish date, and is the date RemoveCompletely finishes on.
    ''' </summary>
    Public Property StartDate As Date
        Get
            Return m_StartDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_StartDate, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property PupilID As Guid
        Get
            Return m_PupilID
        End Get
        Set(value As Guid)
            If ChangePropertyValue(m_PupilID, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' VB concatenation treats a Nothing part as empty, so missing names give a lone space rather
    ''' than an error.
    ''' </summary>
    Public ReadOnly Property PupilName As String
        Get
            Return PupilFirstName & " " & PupilLastName
        End Get
    End Property

    Public Property PupilFirstName As String
        Get
            Return m_PupilFirstName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_PupilFirstName, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property PupilLastName As String
        Get
            Return m_PupilLastName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_PupilLastName, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The original value of the attached invoice; zero when no invoice is attached.
    ''' </summary>
    Public ReadOnly Property InvoiceValue As Decimal
        Get
            Return If(DLInvoiceViewModel Is Nothing, 0, DLInvoiceViewModel.TransValue)
        End Get
    End Property

    ''' <summary>
    ''' The c format uses the current culture's currency symbol and decimal places.
    ''' </summary>
    Public ReadOnly Property InvoiceValue_Formatted As String
        Get
            Return String.Format("{0:c}", InvoiceValue)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to zero when no invoice is attached, so the payment-schedule flags then compare
    ''' TransValue against zero.
    ''' </summary>
    Public ReadOnly Property OutstandingAmount As Decimal
        Get
            Return If(DLInvoiceViewModel Is Nothing, 0, DLInvoiceViewModel.Outstanding)
        End Get
    End Property

    Public ReadOnly Property OutstandingAmount_Formatted As String
        Get
            Return String.Format("{0:c}", OutstandingAmount)
        End Get
    End Property


    ''' <summary>
    ''' Both schedule flags compare TransValue with OutstandingAmount, so they are re-raised
    ''' whenever the value changes.
    ''' </summary>
    Public Property TransValue As Decimal
        Get
            Return m_TransValue
        End Get
        Set(value As Decimal)
            If ChangePropertyValue(m_TransValue, value) Then
                RaisePropertyChanged()
                RaisePropertyChanged(NameOf(ShowPaymentScheduleOptions))
                RaisePropertyChanged(NameOf(ShowPaymentScheduleClearAll))
            End If
        End Set
    End Property

    Public Property TransDate As Date
        Get
            Return m_TransDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_TransDate, value) Then
                RaisePropertyChanged("AdjustmentDate")
            End If
        End Set
    End Property

#Region "Leave"

    Public Property LeaveRequestInfo As String
        Get
            Return m_LeaveRequestInfo
        End Get
        Set(value As String)
            If ChangePropertyValue(m_LeaveRequestInfo, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption and tooltip properties in this part return fixed text for bindings; they never
    ''' change, so none of them raise notifications.
    ''' </summary>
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

    ''' <summary>
    ''' VB string comparison treats Nothing as equal to an empty string, so either one hides the
    ''' request info.
    ''' </summary>
    Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Return LeaveRequestInfo <> ""
        End Get
    End Property
    Public Property LeaveRequestDate As Date?
        Get
            Return m_LeaveRequestDate
        End Get
        Set(value As Date?)
            If ChangePropertyValue(m_LeaveRequestDate, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Return LeaveRequestDate IsNot Nothing
        End Get
    End Property


    Public ReadOnly Property LeaveRequestDate_ToolTip As String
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
    Public ReadOnly Property Card_Label As String
        Get
            Return "Card"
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

    ''' <summary>
    ''' Uses the current culture's short date pattern, or the literal None when no request date was
    ''' recorded.
    ''' </summary>
    Public ReadOnly Property LeaveRequestDate_Formatted As String
        Get
            Return If(LeaveRequestDate Is Nothing, "None", String.Format("{0:d}", LeaveRequestDate))
        End Get
    End Property


    Public Property AdjReason As String
        Get
            Return m_AdjReason
        End Get
        Set(value As String)
            If ChangePropertyValue(m_AdjReason, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property FinishDate As Date
        Get
            Return m_FinishDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_FinishDate, value) Then
                RaisePropertyChanged()
                ' Each accepted finish date sets the proposed restart one calendar month later.
                ' AddMonths clamps to the last day of a shorter month, so a finish on the 31st
                ' before a 30-day month gives the 30th. A later tick of CreateWaitingListItem
                ' overwrites this value with today.
                NewApplicationDate = value.AddMonths(1)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The earliest finish date allowed is day 1 of the configured start month in the academic
    ''' year, but never earlier than StartDate. For example, year number N and start month 9 give
    ''' the first of September of N; a StartDate later than that wins. Without an academic year the
    ''' result is StartDate itself.
    ''' </summary>
    Public ReadOnly Property FinishDateStartRange As Date
        Get
            If LKAcademicYear Is Nothing Then
                Return StartDate
            End If

            Dim AcademicYearStart = New Date(LKAcademicYear.AcademicYearNo, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1)
            If AcademicYearStart < StartDate Then
                AcademicYearStart = StartDate
            End If
            Return AcademicYearStart
        End Get
    End Property

    ''' <summary>
    ''' The latest finish date is the day before the next academic year begins, so start month 9 and
    ''' year N give the 31st of August of N + 1. The result is Date.MinValue when no academic year
    ''' is set.
    ''' </summary>
    Public ReadOnly Property FinishDateEndRange As Date
        Get
            Return If(LKAcademicYear Is Nothing,
                      Date.MinValue,
                      New Date(LKAcademicYear.AcademicYearNo + 1, XperiosViewModel.CurrentConfiguration.StartAcademicYearMonth, 1).AddDays(-1))
        End Get
    End Property


    Public ReadOnly Property HireCancelDate_ToolTip As String
        Get
            Return "Date Hire Agreement Cancelled"
        End Get
    End Property

    Public ReadOnly Property ResourceReturned_ToolTip As String
        Get
            Return "Resource was returned"
        End Get
    End Property

    Public ReadOnly Property ResourceReturned_Label As String
        Get
            Return "Resource Returned"
        End Get
    End Property

    Public Property ResourceReturned As Boolean
        Get
            Return m_ResourceReturned
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ResourceReturned, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


#End Region 'Leave

#Region "Credit"

    Public Property ReceiptType As Integer
        Get
            Return m_ReceiptType
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_ReceiptType, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property Narrative As String
        Get
            Return m_Narrative
        End Get
        Set(value As String)
            If ChangePropertyValue(m_Narrative, value) Then
                RaisePropertyChanged()
            End If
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
            Return "Outstanding"
        End Get
    End Property

    Public ReadOnly Property Reason_Label As String
        Get
            Return "Reason for Adjustment"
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


#End Region 'Credit

#Region "Receipt"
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
    Public ReadOnly Property CardReceipt_ToolTip As String
        Get
            Return "Card Receipt"
        End Get
    End Property
    Public ReadOnly Property OtherReceipt_ToolTip As String
        Get
            Return "Other Receipt"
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

    Public ReadOnly Property PaymentSchedule_Label As String
        Get
            Return "Card Schedule"
        End Get
    End Property
#End Region 'Receipt


#Region "Refund"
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


#End Region 'Refund

#End Region 'Post Transaction- Common

#Region "Post Transaction Receipt"

    Public Property ChequeNo As String
        Get
            Return m_ChequeNo
        End Get
        Set(value As String)
            If ChangePropertyValue(m_ChequeNo, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Dim m_DLInvoiceViewModel As DLInvoiceViewModel

    Public Property DLInvoiceViewModel As DLInvoiceViewModel
        Get
            Return m_DLInvoiceViewModel
        End Get
        Set(ByVal value As DLInvoiceViewModel)
            If ChangePropertyValue(m_DLInvoiceViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' After construction this is the parent view model; AllocationInvoiceList and
    ''' ShowAllInvoices_Visible read its InvoiceList.
    ''' </summary>
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            If ChangePropertyValue(m_ContactLedgerViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set

    End Property

    Dim _DLInvoiceLineViewModel As DLInvoiceLineViewModel

    ''' <summary>
    ''' Stored without raising PropertyChanged.
    ''' </summary>
    Public Property DLInvoiceLineViewModel As DLInvoiceLineViewModel
        Get
            Return _DLInvoiceLineViewModel
        End Get
        Set(value As DLInvoiceLineViewModel)
            _DLInvoiceLineViewModel = value
        End Set
    End Property


    ''' <summary>
    ''' False when an invoice is attached whose payment schedule has no entries. Otherwise the
    ''' result is TransValue below OutstandingAmount; for example, 60 against 100 outstanding gives
    ''' True. With no invoice attached the outstanding amount is 0, so only a negative TransValue
    ''' qualifies.
    ''' </summary>
    Public ReadOnly Property ShowPaymentScheduleOptions As Boolean
        Get
            Return If(DLInvoiceViewModel IsNot Nothing AndAlso
                DLInvoiceViewModel.PaymentScheduleViewModelCollection.VmList.Count = 0,
                False,
                TransValue < OutstandingAmount
                )

        End Get

    End Property

    ''' <summary>
    ''' False only when an invoice is attached and its payment schedule has no entries; it is also
    ''' True when no invoice is attached.
    ''' </summary>
    Public ReadOnly Property ShowPaymentSchedule As Boolean
        Get
            Return If(DLInvoiceViewModel IsNot Nothing AndAlso
                DLInvoiceViewModel.PaymentScheduleViewModelCollection.VmList.Count = 0,
                False,
                True
                )

        End Get

    End Property

    ''' <summary>
    ''' Whenever a schedule is shown, this is the opposite of ShowPaymentScheduleOptions. For
    ''' example, a TransValue of 100 or more against 100 outstanding means the posting covers
    ''' everything still owed.
    ''' </summary>
    Public ReadOnly Property ShowPaymentScheduleClearAll As Boolean
        Get
            Return If(DLInvoiceViewModel IsNot Nothing AndAlso
                DLInvoiceViewModel.PaymentScheduleViewModelCollection.VmList.Count = 0,
                False,
                TransValue >= OutstandingAmount
                )

        End Get

    End Property

    Public Property PaymentScheduleAllocation As Integer
        Get
            Return m_PaymentScheduleAllocation
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_PaymentScheduleAllocation, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

#End Region

    Public Property AdjustmentTransID As Guid?
        Get
            Return m_AdjustmentTransID
        End Get
        Set(value As Guid?)
            If ChangePropertyValue(m_AdjustmentTransID, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


    Public Property RequestReason As String
        Get
            Return m_RequestReason
        End Get
        Set(value As String)
            If ChangePropertyValue(m_RequestReason, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


    Public Property DebtorName As String
        Get
            Return m_DebtorName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DebtorName, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property DebtorEmail As String
        Get
            Return m_DebtorEmail
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DebtorEmail, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property DebtorEmailName As String
        Get
            Return m_DebtorEmailName
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DebtorEmailName, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

#Region "Post Transaction - Leave"

    ''' <summary>
    ''' FinishEndOfTerm searches this list, and FinishEndOfTerm_Visible depends on it being set; it
    ''' is stored without notification.
    ''' </summary>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            Return _AcademicYearTermLK
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            _AcademicYearTermLK = value
        End Set
    End Property

    ''' <summary>
    ''' The academic year that bounds the finish date; both range properties fall back to fixed
    ''' values when it is Nothing.
    ''' </summary>
    Public Property LKAcademicYear As LKAcademicYearModel
        Get
            Return _LKAcademicYear
        End Get
        Set(value As LKAcademicYearModel)
            _LKAcademicYear = value
        End Set
    End Property


    ''' <summary>
    ''' Must be set before AvailableLeaveReasonLK is read, because that query runs directly on this
    ''' list.
    ''' </summary>
    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            Return _LeaveReasonLK
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            _LeaveReasonLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableLeaveReasonLK As IEnumerable(Of LKLeaveReasonViewModel)
        Get
            Return LeaveReasonLK.Where(Function(x) x.LeaveReasonDsc = "Not specified").OrderBy(Function(x) x.LeaveReasonDsc)
        End Get
    End Property

    Public Property LKLeaveReason As LKLeaveReasonViewModel
        Get
            Return m_LKLeaveReason
        End Get
        Set(value As LKLeaveReasonViewModel)
            ' A changed reason raises the change for LeaveReasonLK, refreshes the toolbar once and
            ' sets the inherited Modified flag.
            If ChangePropertyValue(m_LKLeaveReason, value) Then
                RaisePropertyChanged(NameOf(LeaveReasonLK))
                ToolbarCoordinator.RefreshToolbarOnce()
                Modified = True
            End If
        End Set
    End Property

#End Region

#Region "Post Transaction - Create Invoice from Pupil Activity"

    Public ReadOnly Property LKServiceTypeModel As LKServiceTypeModel
        Get
            Return _LKServiceTypeModel
        End Get
    End Property


    Public Property CommunicationLinkType As CommunicationLinkTypeEnum

    Public Property SourceID As Guid?
        Get
            Return m_SourceID
        End Get
        Set(value As Guid?)
            If ChangePropertyValue(m_SourceID, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property SourceType As SourceTypeEnum
        Get
            Return m_SourceType
        End Get
        Set(value As SourceTypeEnum)
            If ChangePropertyValue(m_SourceType, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Dim m_PostDLInvoiceLineViewModel As DLInvoiceLineViewModel

    ''' <summary>
    ''' The line that receives the chosen target event's narrative and cost.
    ''' </summary>
    Public Property PostDLInvoiceLineViewModel As DLInvoiceLineViewModel
        Get
            Return m_PostDLInvoiceLineViewModel
        End Get
        Set(value As DLInvoiceLineViewModel)
            If ChangePropertyValue(m_PostDLInvoiceLineViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Dim m_PostDLInvoiceViewModel As DLInvoiceViewModel
    ''' <summary>
    ''' The invoice that AddNewInvoiceLineAsync extends; it and its line collection must exist
    ''' before the AddLine command is used.
    ''' </summary>
    Public Property PostDLInvoiceViewModel As DLInvoiceViewModel
        Get
            Return m_PostDLInvoiceViewModel
        End Get
        Set(value As DLInvoiceViewModel)
            If ChangePropertyValue(m_PostDLInvoiceViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


    Private _DLAdjustmentViewModel As DLAdjustmentViewModel

    Public Property DLAdjustmentViewModel As DLAdjustmentViewModel
        Get
            Return _DLAdjustmentViewModel
        End Get
        Set(value As DLAdjustmentViewModel)
            _DLAdjustmentViewModel = value
        End Set
    End Property

    Public Property LKEventViewModelCollection As LKEventViewModelCollection
        Get
            Return m_LKEventViewModelCollection
        End Get
        Set(value As LKEventViewModelCollection)
            If ChangePropertyValue(m_LKEventViewModelCollection, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Property ToLKEventViewModel As LKEventViewModel
        Get
            Return m_ToLKEventViewModel
        End Get
        Set(value As LKEventViewModel)
            If ChangePropertyValue(m_ToLKEventViewModel, value) Then
                RaisePropertyChanged()
                ' Recomputes the posting line from the newly chosen event on every change.
                CalculateTransferToInvoice()
            End If
        End Set
    End Property


    Public Property CreateWaitingListItem As Boolean
        Get
            Return m_CreateWaitingListItem
        End Get
        Set(value As Boolean)
            ' Ticking the box shows NewApplicationDate and resets it to today, replacing the value
            ' that FinishDate set one month ahead. Unticking leaves the date as it is.
            If ChangePropertyValue(m_CreateWaitingListItem, value) Then
                RaisePropertyChanged()
                RaisePropertyChanged(NameOf(NewApplicationDate_Visible))
                If value Then
                    NewApplicationDate = Date.Now.Date
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CreateWaitingList_Label As String
        Get
            Return "Create Waiting List Item"

        End Get
    End Property

    Public ReadOnly Property CreateWaitingList_ToolTip As String
        Get
            Return "Tick to create a new waiting list record for this Tuition"
        End Get
    End Property

    Public ReadOnly Property CreateWaitingList_Visible As Boolean
        Get
            ' Waiting-list creation is offered only for categories that ServiceTypeModel classes
            ' as direct tuition.
            Return ServiceTypeModel.IsDirectTuitionServiceType(ServiceTypeCategory)
        End Get
    End Property

    ''' <summary>
    ''' Written by the FinishDate setter, the CreateWaitingListItem setter and the user; whichever
    ''' write comes last wins.
    ''' </summary>
    Public Property NewApplicationDate As Date
        Get
            Return m_NewApplicationDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_NewApplicationDate, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property NewApplicationDate_Label As String
        Get
            Return "Proposed Re-Start Date"
        End Get
    End Property

    Public ReadOnly Property NewApplicationDate_ToolTip As String
        Get
            Return "Enter date this pupil expects to re-start tuition"
        End Get
    End Property


    ''' <summary>
    ''' Follows CreateWaitingListItem, whose setter raises the change for this flag.
    ''' </summary>
    Public ReadOnly Property NewApplicationDate_Visible As Boolean
        Get
            Return CreateWaitingListItem
        End Get
    End Property


    Public Property FinishNow As Boolean
        Get
            Return m_FinishNow
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_FinishNow, value) Then
                RaisePropertyChanged()
                If value Then
                    ' Uses today, capped at FinishDateEndRange so the date cannot pass the end of
                    ' the academic year; the start range is not applied here. Setting the flag to
                    ' False leaves FinishDate unchanged.
                    FinishDate = If(Date.Now.Date > FinishDateEndRange, FinishDateEndRange, Date.Now.Date)
                End If
            End If
        End Set
    End Property

    Public Property FinishEndOfTerm As Boolean
        Get
            Return m_FinishEndOfTerm
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_FinishEndOfTerm, value) Then
                RaisePropertyChanged()
                If value Then
                    ' Starts from today capped at the end of the year, then raises the date to the
                    ' start range, so a pupil whose StartDate lies ahead is measured from that
                    ' StartDate.
                    Dim SetDate = If(Date.Now.Date > FinishDateEndRange, FinishDateEndRange, Date.Now.Date)

                    If SetDate < FinishDateStartRange Then
                        SetDate = FinishDateStartRange
                    End If

                    ' Terms are sorted by FromDate, and the last one that begins on or before that
                    ' date is taken as the current term; its ToDate becomes the finish date. If no
                    ' term has begun by then, FinishDate is left unchanged. AcademicYearTermLK
                    ' must not be Nothing here.
                    Dim LastTermDate = AcademicYearTermLK.OrderBy(Function(x) x.FromDate).Where(Function(x) x.FromDate <= SetDate).LastOrDefault
                    If LastTermDate IsNot Nothing Then
                        FinishDate = LastTermDate.ToDate
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property FinishEndOfTerm_Visible As Boolean
        Get
            ' The end-of-term choice is shown only once a term list has been supplied.
            Return AcademicYearTermLK IsNot Nothing
        End Get
    End Property


    Public ReadOnly Property FinishEndOfTerm_Label As String
        Get
            Return "End Of Term"
        End Get
    End Property

    Public ReadOnly Property FinishEndOfTerm_Tooltip As String
        Get
            Return "Set the finish date to the end of the current term"
        End Get
    End Property


    Public Property RemoveCompletely As Boolean
        Get
            Return m_RemoveCompletely
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_RemoveCompletely, value) Then
                RaisePropertyChanged()
                If value Then
                    ' Finishing on the start date leaves no enrolled span. Through its setter,
                    ' FinishDate also moves NewApplicationDate to one month after StartDate.
                    FinishDate = StartDate
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property RemoveCompletely_Label As String
        Get
            Return "Remove Completely"
        End Get
    End Property

    Public ReadOnly Property RemoveCompletely_Tooltip As String
        Get
            Return "Completely Removes the tuition detail "
        End Get
    End Property

    Public ReadOnly Property ShowAllInvoices_ToolTip As String
        Get
            Return _ShowAllInvoices_ToolTip
        End Get
    End Property

    Public ReadOnly Property ShowAllInvoices_Label As String
        Get
            Return _ShowAllInvoices_Label
        End Get
    End Property

    Public ReadOnly Property ShowAllInvoices_Visible As Boolean
        Get
            ' The switch is only offered when some invoices are left out of
            ' AllocationInvoiceList because nothing is outstanding on them.
            Return ContactLedgerViewModelCollection.InvoiceList.Any(Function(a) CType(a, DLInvoiceViewModel).Outstanding = 0)
        End Get
    End Property

    Public Property ShowAllInvoices As Boolean
        Get
            Return m_ShowAllInvoices
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowAllInvoices, value) Then
                RaisePropertyChanged()
                RaisePropertyChanged(NameOf(AllocationInvoiceList))
            End If
        End Set
    End Property

#End Region 'Post Transaction - Create Invoice from Pupil Activity

#Region "Post Transaction - Reallocate Invoice Allocations"
    ''' <summary>
    ''' Hides the allocation choices in three cases. The first is when there is no source line. The
    ''' second is when the original-balance amount is 0 and the new-balance amount is 0 or exactly
    ''' the negated line value. The third is when both amounts equal the line value. For example,
    ''' line value 30 with 0 and -30 hides them, while 0 and 20 shows them.
    ''' </summary>
    Public ReadOnly Property ShowAllocateOptions As Boolean
        Get
            Dim Temp = ReallocateNewBalanceAmt
            If AllocateFromContactLedgerViewModel Is Nothing Then
                Return False
            ElseIf ReallocateOrgBalanceAmt = 0 AndAlso (ReallocateNewBalanceAmt = 0 OrElse ReallocateNewBalanceAmt = -AllocateFromContactLedgerViewModel.TransValue) Then
                Return False
            ElseIf ReallocateOrgBalanceAmt = AllocateFromContactLedgerViewModel.TransValue AndAlso ReallocateNewBalanceAmt = AllocateFromContactLedgerViewModel.TransValue Then
                Return False
            Else
                Return True
            End If

        End Get
    End Property

    Public Property ReallocateAll As Boolean
        Get
            Return m_ReallocateAll
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ReallocateAll, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property ReallocateAll_Label As String
        Get
            Return "Transfer whole transaction"
        End Get
    End Property

    Public ReadOnly Property ReallocateAll_ToolTip As String
        Get
            Return "Reallocate all of this transaction to the selected Invoice"
        End Get
    End Property

    Public ReadOnly Property ReallocateAllAmt As Decimal
        Get
            ' The whole line value; AllocateFromContactLedgerViewModel must be set before this is
            ' read.
            Return AllocateFromContactLedgerViewModel.TransValue
        End Get
    End Property
    Public Property ReallocateOrgBalance As Boolean
        Get
            Return m_ReallocateOrgBalance
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ReallocateOrgBalance, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property ReallocateOrgBalanceAmt As Decimal
        Get
            ' The source line must be a ContactLedgerViewModel, or CType throws. The amount starts
            ' from the outstanding balance of its linked invoice, and is 0 when no invoice is
            ' linked.
            Dim LinkedDLInvoiceViewModel = CType(AllocateFromContactLedgerViewModel, ContactLedgerViewModel).LinkedDLInvoiceViewModel
            If LinkedDLInvoiceViewModel Is Nothing Then Return 0

            ' Worked cases, with O as the linked invoice's outstanding balance and V as the line
            ' value. A refund with V=30 and O=-50 gives -30, capped at the line. A refund with
            ' V=30 and O=-20 gives -20. An adjustment with V=30 and O=-20 gives 30. An adjustment
            ' with V=25 and O=40 gives 40, and with O=10 it gives 0. A negative refund with O=40
            ' gives 0, and any other type gives 0.
            Dim ReallocateAmount = LinkedDLInvoiceViewModel.Outstanding
            If ReallocateAmount < 0 Then
                'Refund on the invoice, remove the allocaiton from the invoice
                If AllocateFromContactLedgerViewModel.TransType = TransTypeEnum.Refund AndAlso AllocateFromContactLedgerViewModel.TransValue > 0 Then
                    'If the line is a positive refund - and outstanding is negative
                    'Only transfer the difference if -1 x ourstanding is >  the positive line-value
                    If -ReallocateAmount > AllocateFromContactLedgerViewModel.TransValue Then
                        ReallocateAmount = -AllocateFromContactLedgerViewModel.TransValue
                    End If
                ElseIf AllocateFromContactLedgerViewModel.TransType = TransTypeEnum.Adjustment Then
                    'If the line transaction is positive adjustment - and outstanding is negative
                    'Only transfer the difference if -1 x ourstanding is >  the positive line-value
                    If -ReallocateAmount < AllocateFromContactLedgerViewModel.TransValue Then
                        ReallocateAmount = AllocateFromContactLedgerViewModel.TransValue
                    End If
                Else
                    ReallocateAmount = 0
                End If
            Else
                'Real Invoice (or positive refund , below the line-value reallocated
                If AllocateFromContactLedgerViewModel.TransType = TransTypeEnum.Refund AndAlso AllocateFromContactLedgerViewModel.TransValue < 0 Then
                    'If the line is negative refund - and outstanding is positive
                    'Only transfer the difference if -1 x ourstanding is > the positive line-value
                    If ReallocateAmount > AllocateFromContactLedgerViewModel.TransValue Then
                        ReallocateAmount = 0
                    End If
                ElseIf AllocateFromContactLedgerViewModel.TransType = TransTypeEnum.Adjustment Then
                    'If the line is negative adjustment - and outstanding is positive
                    'Only transfer the difference if -1 x ourstanding is > the positive line-value
                    If ReallocateAmount < AllocateFromContactLedgerViewModel.TransValue Then
                        ReallocateAmount = 0
                    End If
                Else
                    ReallocateAmount = 0
                End If
            End If

            Return ReallocateAmount

        End Get
    End Property

    Public ReadOnly Property ReallocateOrgBalance_Label As String
        Get
            ' Shows the amount negated, so a result of -30 reads as a transfer of 30 in currency
            ' format.
            Return $"Transfer {-ReallocateOrgBalanceAmt:c} from {AllocateFromContactLedgerViewModel.TransTypeAbbrv}-{AllocateFromContactLedgerViewModel.TransNo} to selected invoice"
        End Get
    End Property

    Public ReadOnly Property ReallocateOrgBalance_ToolTip As String
        Get
            Return "Reallocate just the over allocated OrgBalance of this transaction to the selected Invoice"
        End Get
    End Property

    Public ReadOnly Property ReallocateOrgBalance_Visible As Boolean
        Get
            Return ReallocateOrgBalanceAmt <> 0
        End Get
    End Property

    Public Property ReallocateNewBalance As Boolean
        Get
            Return m_ReallocateNewBalance
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ReallocateNewBalance, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 until a target invoice is chosen. Worked cases, with O as the target's outstanding
    ''' balance and V as the line value. A refund with V=30 and O=20 gives -20; with O=40 it gives
    ''' 0. An adjustment with V=30 and O=20 gives 20. An adjustment with V=5 and O=-10 gives 5. A
    ''' refund with V=-25 and O=-10 gives -10. A positive refund with O below zero gives 0, and
    ''' other types give 0.
    ''' </summary>
    Public ReadOnly Property ReallocateNewBalanceAmt As Decimal
        Get
            If AllocateToDLInvoiceViewModel Is Nothing Then Return 0
            Dim ReallocateAmount = AllocateToDLInvoiceViewModel.Outstanding
            If ReallocateAmount >= 0 Then
                If AllocateFromContactLedgerViewModel.TransType = TransTypeEnum.Refund AndAlso AllocateFromContactLedgerViewModel.TransValue > 0 Then
                    'IF Outstanding is positive and Refund is positive
                    'Only transfer the difference if -1 x ourstanding is <  the positive line-value
                    ReallocateAmount = If(ReallocateAmount > AllocateFromContactLedgerViewModel.TransValue, 0, -ReallocateAmount)
                ElseIf AllocateFromContactLedgerViewModel.TransType = TransTypeEnum.Adjustment Then
                    'IF Outstanding is positive and Adjustment is positive
                    'Only transfer the difference if -1 x ourstanding is > the positive line-value
                    ReallocateAmount = If(ReallocateAmount > AllocateFromContactLedgerViewModel.TransValue, 0, ReallocateAmount)

                Else
                    ReallocateAmount = 0
                End If
            Else

                If AllocateFromContactLedgerViewModel.TransType = TransTypeEnum.Refund Then
                    If AllocateFromContactLedgerViewModel.TransValue < 0 Then
                        'Real Invoice
                        If ReallocateAmount > -AllocateFromContactLedgerViewModel.TransValue Then
                            ReallocateAmount = -AllocateFromContactLedgerViewModel.TransValue
                        End If
                    Else
                        ReallocateAmount = 0
                    End If
                ElseIf AllocateFromContactLedgerViewModel.TransType = TransTypeEnum.Adjustment Then
                    If ReallocateAmount < AllocateFromContactLedgerViewModel.TransValue Then
                        ReallocateAmount = AllocateFromContactLedgerViewModel.TransValue
                    End If
                Else
                    ReallocateAmount = 0
                End If
            End If

            Return ReallocateAmount

        End Get
    End Property

    Public ReadOnly Property ReallocateNewBalance_Label As String
        Get
            ' Non-refund lines and negative refunds show the amount as it is. Positive refunds
            ' show it negated, so the -20 from a refund of 30 against 20 outstanding reads as 20.
            Return If(AllocateFromContactLedgerViewModel.TransType <> TransTypeEnum.Refund OrElse AllocateFromContactLedgerViewModel.TransValue < 0,
                   $"Transfer {ReallocateNewBalanceAmt:c} from {AllocateFromContactLedgerViewModel.TransTypeAbbrv}-{AllocateFromContactLedgerViewModel.TransNo} to selected invoice",
                   $"Transfer {-ReallocateNewBalanceAmt:c} from {AllocateFromContactLedgerViewModel.TransTypeAbbrv}-{AllocateFromContactLedgerViewModel.TransNo} to selected invoice")

        End Get
    End Property

    Public ReadOnly Property ReallocateNewBalance_ToolTip As String
        Get
            Return "Reallocate enough to cover the outstanding amount on the Transfer To Invoice"
        End Get
    End Property

    Public ReadOnly Property ReallocateNewBalance_Visible As Boolean
        Get

            Return True

        End Get
    End Property

    Public ReadOnly Property AllocationInvoiceList As IEnumerable(Of IContactLedgerViewModel)
        Get
            ' Only invoices with an amount outstanding can be picked as a reallocation target.
            Return ContactLedgerViewModelCollection.InvoiceList.Where(Function(a) CType(a, DLInvoiceViewModel).Outstanding <> 0)

        End Get

    End Property

    Public Property AllocateFromContactLedgerViewModel As IContactLedgerViewModel
        Get
            Return m_AllocateFromContactLedgerViewModel
        End Get
        Set(value As IContactLedgerViewModel)
            If ChangePropertyValue(m_AllocateFromContactLedgerViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


    Dim m_AllocateToDLInvoiceViewModel As DLInvoiceViewModel

    Public Property AllocateToDLInvoiceViewModel As DLInvoiceViewModel
        Get
            Return m_AllocateToDLInvoiceViewModel
        End Get
        Set(value As DLInvoiceViewModel)
            If ChangePropertyValue(m_AllocateToDLInvoiceViewModel, value) Then
                RaisePropertyChanged()
                ' The captions and the options flag all depend on the outstanding balance of the
                ' target invoice, so they are re-raised whenever the target changes.
                RaisePropertyChanged(NameOf(ReallocateNewBalance_Label))
                RaisePropertyChanged(NameOf(ReallocateOrgBalance_Label))
                RaisePropertyChanged(NameOf(ShowAllocateOptions))
            End If
        End Set
    End Property


#End Region 'Post Transaction - Reallocate Invoice Allocations

#Region "Post Transaction - Direct Invoice from Activity Cost"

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

#End Region 'Post Transaction - Direct Invoice from Activity Cost

#End Region
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, PostTransactionType As TransTypeEnum, PupilActivityServiceTyeCategory As ServiceTypeCategoryEnum)
        MyBase.New()

        SetRootViewModel(RootViewModel)
        MyBase.ParentViewModel = ParentViewModel

        ' The parent doubles as the ledger collection whose InvoiceList feeds the invoice lists
        ' used for reallocation.
        ContactLedgerViewModelCollection = ParentViewModel


        ' These are set through the properties, so their change notifications fire before
        ' InitialiseViewModel applies its defaults.
        Me.PostTransactionType = PostTransactionType
        Me.ServiceTypeCategory = PupilActivityServiceTyeCategory
        InitialiseViewModel()
    End Sub

#Region "Initialisation"

    Public Overrides Sub InitialiseViewModel()

        TransDate = Date.Now.Date
        ' Takes the later of StartDate and today; at construction StartDate has not been assigned
        ' yet, so today wins. Through its setter this also sets NewApplicationDate one month
        ' later.
        FinishDate = If(StartDate > Date.Now.Date, StartDate, Date.Now.Date)
        ReceiptType = 0
        MyBase.InitialiseViewModel()
    End Sub

#End Region 'Initialisation

#Region "Pupil Activity Enrolement"


    ''' <summary>
    ''' Overwrites the posting line's narrative and cost from the chosen target event. Both
    ''' PostDLInvoiceLineViewModel and ToLKEventViewModel must be non-null when this runs.
    ''' </summary>
    Private Sub CalculateTransferToInvoice()
        PostDLInvoiceLineViewModel.Narrative = "Transfered to " & ToLKEventViewModel.EventDsc
        PostDLInvoiceLineViewModel.Cost = ToLKEventViewModel.Cost
    End Sub

#End Region

#Region "Toolbar"


    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)

        ' The base toolbar is built first, and the line buttons are appended only for direct
        ' invoices from activity cost. Each button's visibility is requested from ShowToolBarTool
        ' by its key.
        MyBase.DefineMenuToolBar()

        'Add Toolbar pupil activity cost item

        If PostTransactionType = TransTypeEnum.DirectInvoiceFromActivityCost Then

            ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "AddLine", .ToolBarToolTip = XperiosLanguage.GetLanguageString("AddLine", "Add Line"), .ButtonPath = "ItemAdd", .ToolBarItemVisibleAction = Function() ShowToolBarTool("AddLine")})

            ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "RemoveLine", .ToolBarToolTip = XperiosLanguage.GetLanguageString("RemoveLine", "Remove Line"), .ButtonPath = "ItemRemove", .ToolBarItemVisibleAction = Function() ShowToolBarTool("RemoveLine")})
        End If

        Return ToolBarItems
    End Function

    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' AddLine is always visible, and keys that this class does not own go to the base
        ' implementation.
        Select Case ToolBarItemKey

            Case "AddLine"
                Return True

            Case "RemoveLine"

            Case Else
                Return MyBase.ShowToolBarTool(ToolBarItemKey)

        End Select

        Return Nothing

    End Function


#End Region

#Region "Direct Invoice from Pupil Activity Cost"


    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        ' Param is converted with CStr and matched by key. AddLine appends a line and replies with
        ' success, and unrecognised keys go to the base dialog.
        Select Case CStr(Param)
            Case "AddLine"
                Await AddNewInvoiceLineAsync()
                Return New CommandReplyContext(True)
            Case "RemoveLine"
                Return New CommandReplyContext(True)

            Case Else
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function

    ''' <summary>
    ''' Creates the line model through the posting invoice's model and numbers it one past the
    ''' current line count. It then wraps the model in an edit-mode view model linked back to this
    ''' dialog.
    ''' </summary>
    Public Async Function AddNewInvoiceLineAsync() As Task
        Dim newModel = PostDLInvoiceViewModel.ItemModel.AddDLInvoiceLine
        newModel.Narrative = ""
        ' The count is read before the new view model is built; for example, three existing lines
        ' make this line number 4.
        newModel.TransLineNo = PostDLInvoiceViewModel.DLInvoiceLineViewModelCollection.VmList.Count + 1

        Dim vm = New DLInvoiceLineViewModel(PostDLInvoiceViewModel.DLInvoiceLineViewModelCollection, True, newModel, Nothing, False)

        ' Lookups are loaded before SetDefaults runs and before the line is put into edit mode.
        Await vm.LoadLookupsAsync()
        vm.SetDefaults()
        vm.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode
        vm.PostTransactionViewModel = Me
        vm.Narrative = "New Line"
        ' Cleared after all the field assignments above, so the new line starts unmodified
        ' whatever they set.
        vm.Modified = False

        vm.DLInvoiceViewModel = PostDLInvoiceViewModel
        ' Rebuilds the line list and asks for the new record to become current; the toolbar
        ' refresh that follows then re-evaluates button visibility.
        PostDLInvoiceViewModel.DLInvoiceLineViewModelCollection.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentRecordNew)
        ToolbarCoordinator.RefreshToolbarOnce()

    End Function

#End Region

End Class
