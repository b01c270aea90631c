' Supplies the display and calculation layer for an invoice line used as a debtor-ledger credit
' adjustment, either when raising one or when authorising a pending request. UseAs is set first in
' the constructor and then chooses the caption, the toolbar buttons and the value label. The
' credit figures come from three places: the line's own GoodsValue and VATValue, the parent
' DLInvoiceViewModel, and two debtor collections assigned from outside. Every derived property
' reads those sources on each get, so nothing is cached. When a source is missing, the property
' falls back to zero, an empty string or Nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Zendevio.ViewModels
Partial Public Class DLInvoiceLineViewModel
    Inherits ListModifyItemBaseViewModel

#Region "Service Type"
    Public ReadOnly Property ServiceType_DelegateType4_Visible As Boolean
        Get
            ' UserCodeCheckVisibility lets user code force the field shown or hidden. Ambient
            ' defers to the mode rule below, and any other result falls through to the final
            ' Return False.
            Select Case UserCodeCheckVisibility("ServiceType_DelegateType4")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Ambient
                    'if in create mode and the underlying data is blank collapse the property
                    If ViewMode = ViewModeEnum.Create Then If ServiceType_DelegateType4 = "" Then Return False Else Return True Else Return True
            End Select
            Return False
        End Get
    End Property
    <VSEditor("tblServiceType", "Archive")> Public ReadOnly Property ServiceType_Archive As Boolean
        Get
            ' Nothing converts to False for a Boolean, so design mode and a missing lookup view
            ' model both read as not archived.
            If Bootstrapper.isDesignMode Then Return Nothing
            Dim LKViewModel = ServiceType_ServiceTypeLK
            If LKViewModel Is Nothing Then Return Nothing

            Return LKViewModel.Archive
        End Get
    End Property
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim UserLabel As String = ""
            ' UserGetLabelDsc returns False for names it does not list, and it has no case for
            ' ServiceType_Archive. The label therefore comes from the "Archive" text resource
            ' unless an override elsewhere supplies one.
            If Not UserGetLabelDsc(NameOf(ServiceType_Archive), UserLabel) Then UserLabel = GetTextString("Archive", "Archive")
            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            ' Hide and Show come from user code. Ambient shows the field in every mode, and any
            ' other result hides it.
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Ambient
                    If ViewMode() = ViewModeEnum.Create Then Return True
                    Return True
            End Select
            Return False
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Builds a throwaway instance with an empty collection and a fresh DLInvoiceLineModel, so
    ''' design-time bindings have a model to read instead of Nothing.
    ''' </summary>
    Public Shared ReadOnly Property DLInvoiceLineViewModel_DesignMode As DLInvoiceLineViewModel
        Get
            'This property is used at design time create a new instance and set dummy data up
            Dim NewViewModel As New DLInvoiceLineViewModel(New DLInvoiceLineViewModelCollection, True, Nothing, Nothing)
            Dim NewModel As New Tortenix.Models.DLInvoiceLineModel
            NewViewModel.ItemModelBase = NewModel
            Return NewViewModel
        End Get
    End Property

    ''' <summary>
    ''' Recomputed on every read from the line's goods and VAT amounts. For example, goods of 50 and
    ''' VAT of 10 give 60.
    ''' </summary>
    Public ReadOnly Property TransValue As Decimal
        Get
            'This is used in the credit form to display the transvalue to be credited
            Return GoodsValue + VATValue
        End Get
    End Property
    Public ReadOnly Property TransValue_Formatted As String
        Get
            ' The "c" format uses the current culture's currency symbol and decimals. The same
            ' applies to every _Formatted property here that uses {0:c}.
            Return String.Format("{0:c}", TransValue)
        End Get
    End Property

    Public ReadOnly Property TransValue_Label As String
        Get
            ' Authorise mode shows the value as a request being approved. Every other mode labels
            ' it as the credit being raised.
            If UseAs = UseAsEnum.DLAdjustmentAuthorise Then Return GetTextString("RequestValue", "Request Value : ")
            Return GetTextString("CreditValue", "Credit Value : ")
        End Get
    End Property

    Public ReadOnly Property TransValue_ToolTip As String
        Get
            Return GetTextString("TransValue_ToolTip", "Value of credit being raised")
        End Get
    End Property

    Public ReadOnly Property RefundDue_Label As String
        Get
            Return GetTextString("RefundRequired_Label", "Refund Required : ")
        End Get
    End Property

    Public ReadOnly Property RefundDue_ToolTip As String
        Get
            Return GetTextString("RefundRequired_ToolTip", "If the credit reduces the nett charge to below the sum of any receipts a refund is calculated")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Label As String
        Get
            Return GetTextString("InvoiceTransNo_Label", "Invoice No : ")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransDate_Label As String
        Get
            Return GetTextString("InvoiceTransDate_Label", "Invoice Date : ")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransValue_Label As String
        Get
            Return GetTextString("InvoiceTransValue_Label", "Invoice Value : ")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransCost_Label As String
        Get
            Return GetTextString("InvoiceTransCost_Label", "Invoice Cost : ")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransValue_ToolTip As String
        Get
            Return GetTextString("InvoiceTransValue_ToolTip", "Value of the original invoice ")
        End Get
    End Property

    Public ReadOnly Property PreviousAdjustmentValue_Label As String
        Get
            Return GetTextString("PreviousAdjustmentValue_Label", "Prev Adjustments : ")
        End Get
    End Property

    Public ReadOnly Property PreviousAdjustmentValue_ToolTip As String
        Get
            Return GetTextString("PreviousAdjustmentValue_ToolTip", "Total value of previous adjustments applied to this invoice")
        End Get
    End Property

    Public ReadOnly Property NettValue_Label As String
        Get
            Return GetTextString("NettValue_Label", "Nett Value : ")
        End Get
    End Property
    Public ReadOnly Property NettValue_ToolTip As String
        Get
            Return GetTextString("NettValue_ToolTip", "Value due after adjustment credits")
        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue_Label As String
        Get
            Return GetTextString("TotalReceiptValue_Label", "Total Receipts : ")
        End Get
    End Property
    Public ReadOnly Property TotalReceiptValue_ToolTip As String
        Get
            Return GetTextString("TotalReceiptValue_ToolTip", "Total value of receipts, refunds and journals applied to this invoice")
        End Get
    End Property

    Public ReadOnly Property DebtorBalance_Label As String
        Get
            Return GetTextString("DebtorBalance_Label", "Account Balance : ")
        End Get
    End Property

    Public ReadOnly Property DebtorBalance_ToolTip As String
        Get
            Return GetTextString("DebtorBalance_ToolTip", "Balance of account before applying this credit")
        End Get
    End Property

    Public ReadOnly Property ScheduledPayments_Label As String
        Get
            Return GetTextString("ScheduledPayments_Label", "Schedule Pmts : ")
        End Get
    End Property

    Public ReadOnly Property ScheduledPayments_ToolTip As String
        Get
            Return GetTextString("ScheduledPayments_ToolTip", "Sum of any scheduled payments due to be collected")
        End Get
    End Property
    Public ReadOnly Property LastCardPaymentStatus_Label As String
        Get
            Return GetTextString("LastCardPaymentStatus_Label", "Last Scheduled Pmt : ")
        End Get
    End Property

    Public ReadOnly Property LastCardPaymentStatus_ToolTip As String
        Get
            Return GetTextString("LastCardPaymentStatus_ToolTip", "If the invoice has any scheduled payments this is the status of the last payment attempted")
        End Get
    End Property

    Public ReadOnly Property AvaliableRefundType_Label As String
        Get
            Return GetTextString("AvaliableRefundType_Label", "Refund Type : ")
        End Get
    End Property

    Public ReadOnly Property AvaliableRefundType_ToolTip As String
        Get
            Return GetTextString("AvaliableRefundType_ToolTip", "If the original invoice was paid by Card this will show the available refund type as being Card or Manual else just Manual")
        End Get
    End Property
    Public ReadOnly Property TotalCreditValue_Label As String
        Get
            Return GetTextString("TotalCreditValue_Label", "Total Adjustments : ")
        End Get
    End Property

    Public ReadOnly Property NettCost_Label As String
        Get
            Return GetTextString("NettCost_Label", "Nett Cost : ")
        End Get
    End Property
    Public ReadOnly Property NettCost_ToolTip As String
        Get
            Return GetTextString("NettCost_ToolTip", "Value due after adjustments")
        End Get
    End Property

    Public ReadOnly Property LastScheduledPaymentStatus_Label As String
        Get
            Return GetTextString("LastScheduledPaymentStatus_Label", "Last Sch'd Pm't Status : ")
        End Get
    End Property
    Public ReadOnly Property LastScheduledPaymentStatus_ToolTip As String
        Get
            Return GetTextString("LastScheduledPaymentStatus_ToolTip", "Status of the last scheduled payment attempted")
        End Get
    End Property

    ''' <summary>
    ''' Set once in the constructor before initialisation. DefineMenuToolBar and TransValue_Label
    ''' branch on it, so changing it later only affects what is rebuilt or re-read afterwards.
    ''' </summary>
    Public Property UseAs As UseAsEnum
        Get
            Return m_UseAs
        End Get
        Set(value As UseAsEnum)
            ' ChangePropertyValue reports whether the stored value actually changed, so a repeated
            ' assignment raises no PropertyChanged.
            If ChangePropertyValue(m_UseAs, value) Then RaisePropertyChanged(NameOf(UseAs))
        End Set
    End Property



    Public Property PostTitle As String
        Get
            Return m_PostTitle
        End Get
        Set(value As String)
            If ChangePropertyValue(m_PostTitle, value) Then RaisePropertyChanged(NameOf(PostTitle))
        End Set
    End Property

    Public ReadOnly Property OrgNettFee_Formatted As String
        Get
            Return String.Format("{0:c}", OrgNettFee)
        End Get
    End Property
    Public ReadOnly Property OutstandingAmount_Formatted As String
        Get
            ' Outstanding is the invoice total minus what has been paid. For example, 100 invoiced
            ' and 60 paid shows 40, and with no invoice it shows a zero currency amount.
            If DLInvoiceViewModel Is Nothing Then Return String.Format("{0:c}", 0)
            Return String.Format("{0:c}", DLInvoiceViewModel.TransValue - DLInvoiceViewModel.PaidValue)
        End Get
    End Property

    Public ReadOnly Property RefundDue As Decimal
        Get
            ' Nothing converts to 0 for a Decimal, so a missing invoice or ledger gives no refund
            ' rather than an error.
            If DLInvoiceViewModel Is Nothing Then Return Nothing
            If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return Nothing

            ' Adds the invoice total (NettValue) and this line's value.
            Dim CreditValue = NettValue + TransValue
            ' Adds the non-rejected receipts and refunds from TotalReceiptValue, then adds pending
            ' ("P") refunds counted by their requested amount.
            Dim TotalReceipts = TotalReceiptValue + Debtor_SelectLedgerViewModelCollection.vmList.Where(Function(x) x.TransType = TransTypeEnum.DebtorLedgerRefund And x.Status = "P").Sum(Function(x) x.RequestedValue)

            ' A refund is due only when the combined figure is negative, and it is returned as a
            ' positive amount. For example, NettValue 100, line value -40 and receipts -80 give
            ' Calc = -20, so 20 is returned; a Calc of 0 or more gives 0.
            Dim Calc As Decimal = CreditValue + TotalReceipts
            If Calc < 0 Then Return -Calc
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property RefundDue_Formatted As String
        Get
            Return String.Format("{0:c}", RefundDue)
        End Get
    End Property

    ''' <summary>
    ''' Assigned from outside this file. Its CurrentListViewModel supplies the balance, scheduled
    ''' payments and last card status shown below.
    ''' </summary>
    Public Property Debtor_SelectFinancialSummaryViewModelCollection() As Debtor_SelectFinancialSummaryViewModelCollection
        Get
            Return m_Debtor_SelectFinancialSummaryViewModelCollection
        End Get
        Set(value As Debtor_SelectFinancialSummaryViewModelCollection)
            If ChangePropertyValue(m_Debtor_SelectFinancialSummaryViewModelCollection, value) Then RaisePropertyChanged(NameOf(Debtor_SelectFinancialSummaryViewModelCollection))
        End Set
    End Property

    ''' <summary>
    ''' Assigned from outside this file. Its vmList is the debtor's ledger entries, which the
    ''' receipt, adjustment, nett and refund figures filter and sum.
    ''' </summary>
    Public Property Debtor_SelectLedgerViewModelCollection() As Debtor_SelectLedgerViewModelCollection
        Get
            Return m_Debtor_SelectLedgerViewModelCollection
        End Get
        Set(value As Debtor_SelectLedgerViewModelCollection)
            If ChangePropertyValue(m_Debtor_SelectLedgerViewModelCollection, value) Then RaisePropertyChanged(NameOf(Debtor_SelectLedgerViewModelCollection))
        End Set
    End Property


    Public ReadOnly Property DebtorBalance_Formatted
        Get

            ' Shows a zero currency amount until the summary collection and its current row exist.
            ' The scheduled-payment and card-status properties below return Nothing in the same
            ' case.
            If Debtor_SelectFinancialSummaryViewModelCollection Is Nothing Then Return String.Format("{0:c}", 0)
            If Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel Is Nothing Then Return String.Format("{0:c}", 0)

            Return Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel.DebtorBalance_Formatted()
        End Get
    End Property

    Public ReadOnly Property ScheduledPayments_Formatted
        Get
            If Debtor_SelectFinancialSummaryViewModelCollection Is Nothing Then Return Nothing
            If Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel Is Nothing Then Return Nothing

            Return Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel.ScheduledPayments_Formatted()
        End Get
    End Property

    Public ReadOnly Property LastCardPaymentStatus_Formatted
        Get
            If Debtor_SelectFinancialSummaryViewModelCollection Is Nothing Then Return Nothing
            If Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel Is Nothing Then Return Nothing

            ' Maps the stored one-letter status to display text. Any other code, including an
            ' empty one, shows "n/a".
            Select Case Debtor_SelectFinancialSummaryViewModelCollection.CurrentListViewModel.LastCardPaymentStatus
                Case Is = "F" : Return "Failed"
                Case Is = "S" : Return "Success"
                Case Is = "E" : Return "Card Expired"
                Case Else : Return "n/a"
            End Select
        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue As Decimal
        Get
            If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return Nothing
            ' Sums TransValue over receipt and refund entries whose status is not "R"; any other
            ' status is counted. It is 0 when the ledger collection is missing or has no matching
            ' entries.
            Return Debtor_SelectLedgerViewModelCollection.vmList.Where(Function(x) (x.TransType = TransTypeEnum.DebtorLedgerReceipt Or x.TransType = TransTypeEnum.DebtorLedgerRefund) And x.Status <> "R").Sum(Function(x) x.TransValue)
        End Get
    End Property
    Public ReadOnly Property TotalReceiptValue_Formatted As String
        Get
            Return String.Format("{0:c}", TotalReceiptValue)
        End Get
    End Property


    Public ReadOnly Property PreviousAdjustmentValue_Formatted As String
        Get
            If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return String.Format("{0:c}", 0)
            ' Counts only adjustment entries that are neither "R" nor "P", so pending requests
            ' such as the one being authorised stay out of the previous total.
            Return String.Format("{0:c}", Debtor_SelectLedgerViewModelCollection.vmList.Where(Function(x) x.TransType = TransTypeEnum.DebtorLedgerAdjustment And x.Status <> "R" And x.Status <> "P").Sum(Function(x) x.TransValue))
        End Get
    End Property

    ''' <summary>
    ''' Needs both the ledger collection and the invoice, and returns 0 if either is missing. When
    ''' both exist it returns the invoice's TransValue unchanged.
    ''' </summary>
    Public ReadOnly Property NettValue() As Decimal
        Get
            If Debtor_SelectLedgerViewModelCollection Is Nothing Then Return Nothing
            If DLInvoiceViewModel Is Nothing Then Return Nothing

            Return DLInvoiceViewModel.TransValue
        End Get
    End Property
    Public ReadOnly Property NettValue_Formatted As String
        Get
            Return String.Format("{0:c}", NettValue)
        End Get
    End Property

    Public ReadOnly Property InvoiceTransValue_Formatted As String
        Get
            If DLInvoiceViewModel Is Nothing Then Return String.Format("{0:c}", 0)
            Return String.Format("{0:c}", DLInvoiceViewModel.TransValue)
        End Get
    End Property

    Public ReadOnly Property InvoiceTransDate_Formatted As String
        Get
            If DLInvoiceViewModel Is Nothing Then Return ""
            ' Shows the day, abbreviated month name and two-digit year, using the current
            ' culture's month names.
            Return String.Format("{0:dd-MMM-yy}", DLInvoiceViewModel.TransDate)
        End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Formatted As String
        Get
            If DLInvoiceViewModel Is Nothing Then Return ""
            Return DLInvoiceViewModel.TransNo
        End Get
    End Property


    Public Sub New(UseAs As UseAsEnum)
        'set the mode prior to calling the main view model initialisation sub
        Me.UseAs = UseAs
        ' Only authorise mode sets a caption here. Every other mode leaves ViewModelUseDsc as
        ' initialisation or the base class sets it.
        Select Case UseAs
            Case UseAsEnum.DLAdjustmentAuthorise
                ViewModelUseDsc = GetTextString("AuthoriseCreditRequest", "Authorise Credit Request")
            Case Else

        End Select

        ' Runs after UseAs and ViewModelUseDsc are set, so any initialisation step that reads them
        ' already sees the chosen mode.
        ViewModelInitialisation()
    End Sub
    ''' <summary>
    ''' whenever you change a property value that affect other properties and this is not backed up by a profile rule you can override the propertymodified routine in 
    ''' ModelViewItem to update the parent
    ''' </summary>
    ''' <param name="PropertyName"></param>
    ''' <param name="OldValue"></param>
    ''' <param name="SetModified"></param>
    ''' <remarks></remarks>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base handler runs first so its own change tracking happens before the extra handling
        ' below.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            ' Goods and VAT feed TransValue, so a change to either marks the whole parent
            ' collection modified and raises a change notification for the total.
            Case NameOf(VATValue), NameOf(GoodsValue)
                ParentCollection.Modified = True
                RaisePropertyChanged("TotalValue")
        End Select
    End Sub

    ''' <summary>
    ''' A new line starts with status "N" and records the current user as its creator. Returning
    ''' True reports the defaults as applied.
    ''' </summary>
    Public Overrides Function SetDefaults() As Boolean
        Status = "N"
        CreatedBy = CurrentUser.UserID
        Return True
    End Function

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base result is not used here. The buttons for the current mode are appended to the
        ' shared ToolBarItems list, which is returned at the end.
        MyBase.DefineMenuToolBar()

        Select Case UseAs

            Case UseAsEnum.DLAdjustmentAuthorise
                ' Each button's visibility is a deferred lambda, so ShowToolBarTool is consulted
                ' with the key each time the toolbar re-evaluates rather than once here.
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitWindow",
                                   .ToolBarToolTip = GetTextString("ExitAdjustmentWindow", "Exit Adjustment Authorise without confirming"),
                                   .ToolBarItemVisibleAction = Function() ShowToolBarTool("Exit")
                                   })
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Authorise",
                                   .ToolBarToolTip = GetTextString("AuthoriseAdjustment", "Authorise Adjustment Request"),
                                   .ToolBarItemVisibleAction = Function() ShowToolBarTool("Authorise")
                                   })
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Reject",
                                   .ToolBarToolTip = GetTextString("RejectAdjustment", "Reject Adjustment Request"),
                                   .ToolBarItemVisibleAction = Function() ShowToolBarTool("Reject")
                                   })
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Activity",
                                   .ToolBarToolTip = GetTextString("ActivityAdjustment", "Open Related Activity"),
                                   .ToolBarItemVisibleAction = Function() ShowToolBarTool("Activity")
                                   })
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Pupil",
                                   .ToolBarToolTip = GetTextString("PupilAdjustment", "Open Pupil"),
                                   .ToolBarItemVisibleAction = Function() ShowToolBarTool("Pupil")
                                   })
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Debtor",
                                   .ToolBarToolTip = GetTextString("DebtorAdjustment", "Open Debtor"),
                                   .ToolBarItemVisibleAction = Function() ShowToolBarTool("Debtor")
                                   })


            ' Every mode other than authorise gets the raise-credit toolbar: exit and post.
            Case Else

                'Create Case
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitWindow",
                                   .ToolBarToolTip = GetTextString("ExitWindowAdjustment", "Exit Adjustment Authorise without confirming"),
                                   .ToolBarItemVisibleAction = Function() ShowToolBarTool("Exit")
                                   })
                ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Post",
                                   .ToolBarToolTip = GetTextString("PostAdjustment", "Post Transaction"),
                                   .ToolBarItemVisibleAction = Function() ShowToolBarTool("Post")
                                   })

        End Select

        Return ToolBarItems
    End Function

    ''' <summary>
    ''' Returns a new ServerReplyContext with nothing added, so this view model adds no checks of
    ''' its own before a save.
    ''' </summary>
    Protected Overrides Function OKToSave() As ServerReplyContext
        Dim ReplyContext As New ServerReplyContext
        Return ReplyContext
    End Function

    ''' <summary>
    ''' Returns True with the text in FormattedValue when this view model supplies the label for a
    ''' property name. It returns False otherwise, so callers such as ServiceType_Archive_Label fall
    ''' back to their own default text.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "TransNo" : FormattedValue = GetTextString("AdjustmentNo", "Adjustment No : ") : Return True
            Case "TransDate" : FormattedValue = GetTextString("Date_Label", "Date : ") : Return True
            Case "CreatedBy" : FormattedValue = GetTextString("RequestedBy", "Requested By : ") : Return True
            Case "AjReason" : FormattedValue = GetTextString("AjReason", "Requested Reason : ") : Return True
            Case "Enter AdjReason" : FormattedValue = GetTextString("Enter AdjReason", "Reason provided for the credit request") : Return True
            Case "Narrative" : FormattedValue = GetTextString("Narrative", "Narrative : ") : Return True
        End Select
        Return False
    End Function

End Class
