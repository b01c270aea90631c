Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.ComponentModel
Imports Tortenix.Xperios.Client.TortenixViewModels


Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

'Properties
Public Overrides Property Status As String
    Get
        ' A line's status comes from the base and cannot be assigned here.
        Return MyBase.Status
    End Get
    Set(value As String)
        Throw New System.Exception("Invalid attempt to set Status on DLInvoiceViewModel")
    End Set
End Property

''' <summary>
''' An invoice line's total is always goods plus tax. Assigning it shows a message instead of
''' throwing, unlike Status, TransNo, InvoiceTransID and TransDate, whose setters throw.
''' </summary>
Public Overrides Property TransValue() As Decimal
    Get
            Return GoodsValue + VATValue
        End Get
        Set(value As Decimal)
            BaseViewModel.DisplayMessage("Set TransValue", "You can't set the TransValue on an Invoice Line, set the GoodsValue and VATValue")
        End Set
End Property

    Public Overrides ReadOnly Property TransNoLineNo As String
        Get
            Return TransNo & "/" & TransLineNo
        End Get
    End Property

    Public ReadOnly Property TransValue_Formatted() As String
        Get
            ' The "c" format uses the current culture's currency symbol and decimal places.
            Return String.Format("{0:c}", TransValue)
        End Get
    End Property
    ' Properties of LedgerTransactionModel
    Public Overrides Property TransNo() As Integer
        Get
            Return MyBase.TransNo
        End Get
        Set(value As Integer)
            Throw New System.Exception("Invalid attempt to set TransNo on DLInvoiceLine")
        End Set
    End Property

    ''' <summary>
    ''' Taken from the parent invoice, so DLInvoiceViewModel must be set before this is read.
    ''' </summary>
    Public Overrides Property InvoiceTransID() As Guid
        Get
            Return DLInvoiceViewModel.InvoiceTransID
        End Get
        Set(value As Guid)
            Throw New System.Exception("Invalid attempt to set InvoiceTransID on DLInvoiceLine")
        End Set
    End Property
    Public Overrides Property TransDate As Date
        Get
            Return MyBase.TransDate
        End Get
        Set(value As Date)
            Throw New System.Exception("Invalid attempt to set TransDate on DLInvoiceLine")
        End Set
    End Property

#Region "Foreign Key View Models"
    'View Models
    Private m_DLInvoiceViewModel As DLInvoiceViewModel
    Public Property DLInvoiceViewModel() As DLInvoiceViewModel
        Get
            Return m_DLInvoiceViewModel
        End Get
        Set(value As DLInvoiceViewModel)
            If ChangePropertyValue(Of DLInvoiceViewModel)(m_DLInvoiceViewModel, value) Then RaisePropertyChanged("DLInvoiceViewModel")
        End Set
    End Property
#End Region

#Region "ViewModel Properties"

    Public Overrides ReadOnly Property Status_Formatted() As String
        Get
            ' Any status code not listed shows as blank.
            Select Case Status
                Case "D"
                    Return "Disputed"
                Case "N"
                    Return "Normal"
                Case "P"
                    Return "Pending"
                Case "R"
                    Return "Review"
                Case Else
                    Return ""
            End Select
        End Get
    End Property


    'Properties

    Public ReadOnly Property RemoveDiscountCode_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RemoveDiscountCode_ToolTip", "Remove the Discount Code")
        End Get
    End Property

    Public Property PerformCalculation As Boolean

    Public Overrides ReadOnly Property TransValue_Label() As String
        Get
            ' The authorise screen labels the total as the requested value. All other uses label
            ' it as the total value.
            If UseAs = UseAsEnum.DLAdjustmentAuthorise Then
                Return XperiosLanguage.GetLanguageString("RequestValue", "Request Value")
            Else
                Return XperiosLanguage.GetLanguageString("TransValue", "Total Value")
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property TransValue_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("TransValue_ToolTip", "Value of adjustment being raised")
        End Get
    End Property
    Public ReadOnly Property RefundDue_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundRequired_Label", "Refund Required : ")
        End Get
    End Property
    Public ReadOnly Property RefundDue_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "If the credit reduces the nett charge to below the sum of any receipts a refund is calculated")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransNo_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransNo_Label", "Invoice No : ")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransDate_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransDate_Label", "Invoice Date : ")
        End Get
    End Property
    Public ReadOnly Property InvoiceTransCost_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransCost_Label", "Invoice Cost : ")
        End Get
    End Property
    Public ReadOnly Property OrgTransValue_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("OrgTransValue_Label", "Orginal Value : ")
        End Get
    End Property
    Public ReadOnly Property OrgTransValue_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("OrgTransValue_ToolTip", "Value of the original invoice ")
        End Get
    End Property

    Public ReadOnly Property NettValue_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("NettValue", "Nett Value")
        End Get
    End Property
    Public ReadOnly Property NettValue_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("NettValue_ToolTip", "Value due after adjustment credits")
        End Get
    End Property

    ''' <summary>
    ''' Same sum as TransValue, kept under its own name for the nett value label and tooltip.
    ''' </summary>
    Public ReadOnly Property NettValue() As Decimal
        Get
            Return GoodsValue + VATValue
        End Get
    End Property

    Public ReadOnly Property NettValue_Formatted() As String
        Get
            Return String.Format("{0:c}", NettValue)
        End Get
    End Property

    Public ReadOnly Property Receipts_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Receipts_Label", "Receipts")
        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalReceiptValue_ToolTip", "Total value of receipts, refunds and journals applied to this invoice")
        End Get
    End Property

    Public ReadOnly Property DebtorBalance_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AccountBalance", "Account Balance")
        End Get
    End Property
    Public ReadOnly Property DebtorBalance_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DebtorBalance_ToolTip", "Balance of account before applying this credit")
        End Get
    End Property

    Public ReadOnly Property AvaliableRefundType_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundType", "Refund Type : ")
        End Get
    End Property
    Public ReadOnly Property AvaliableRefundType_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AvailableRefundType_ToolTip", "If the original invoice was paid by Card this will show the available refund type as being Card or Manual else just Manual")
        End Get
    End Property

    Public ReadOnly Property TotalCreditValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TotalCreditValue_Label", "Total Adjustments : ")
        End Get
    End Property

    Public ReadOnly Property NettCost_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NettCost_Label", "Nett Cost : ")
        End Get
    End Property

    Public ReadOnly Property NettCost_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("NettCost_ToolTip", "Value due after adjustments")
        End Get
    End Property

    Public ReadOnly Property LastScheduledPaymentStatus_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LastScheduledPaymentStatus_Label", "Last Sch'd Pm't Status : ")
        End Get
    End Property
    Public ReadOnly Property LastScheduledPaymentStatus_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("LastScheduledPaymentStatus_ToolTip", "Status of the last scheduled payment attempted")
        End Get
    End Property

    Private m_UseAs As UseAsEnum
    Public Property UseAs As UseAsEnum
        Get
            Return m_UseAs
        End Get
        Set(value As UseAsEnum)
            ' Work here runs only on a real change of mode. The visibility properties below depend
            ' on UseAs, so they are raised after every change, including for modes that set
            ' nothing in the Select.
            If ChangePropertyValue(Of UseAsEnum)(m_UseAs, value) Then
                RaisePropertyChanged("UseAs")
                Select Case value
                    Case UseAsEnum.DLAdjustmentAuthorise
                        Me.ViewModelUseDsc = XperiosLanguage.GetLanguageString("AuthoriseCreditRequest", "Authorise Credit Request")
                    Case UseAsEnum.DLCreditAdjustmentEntry
                        ' A credit adjustment entry may not pick a remission.
                        Me.AllowRemissionSelection = False
                    Case UseAsEnum.None
                    Case UseAsEnum.GroupMembershipInvoiceLine
                    Case UseAsEnum.TuitionApplicantInvoiceLine
                    Case UseAsEnum.DLInvoiceLine
                End Select
                RaisePropertyChanged("Bursary1Select_Visible")
                RaisePropertyChanged("Bursary2Select_Visible")
                RaisePropertyChanged("Bursary1Fixed_Visible")
                RaisePropertyChanged("Bursary2Fixed_Visible")
                RaisePropertyChanged("Remission_Visible")
                RaisePropertyChanged("Discount_Visible")
            End If
        End Set
    End Property


    Public Enum UseAsEnum
        None
        DLAdjustmentAuthorise
        GroupMembershipInvoiceLine
        TuitionApplicantInvoiceLine
        DLInvoiceLine
        DLCreditAdjustmentEntry
        DLDebitAdjustmentEntry
    End Enum

    ' The Action for the PostTransaction
    Public Property PostAction As System.Action(Of DLInvoiceLineViewModel)
    'Member Property PostTitle is only required for the Display of the Modal Screen
    Private m_PostTitle As String
    Public Property PostTitle As String
        Get
            Return m_PostTitle
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_PostTitle, value) Then RaisePropertyChanged("PostTitle")
        End Set
    End Property

    Public ReadOnly Property OrgGrossFee_Formatted() As String
        Get
            Return String.Format("{0:c}", OrgGrossFee)
        End Get
    End Property
    ''' <summary>
    ''' Receipts belong to the parent invoice, not the line. DLInvoiceViewModel must be set.
    ''' </summary>
    Public ReadOnly Property TotalReceiptValue() As Decimal
        Get
            Return DLInvoiceViewModel.Payments
        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue_Formatted() As String
        Get
            Return String.Format("{0:c}", TotalReceiptValue)
        End Get
    End Property

    Public ReadOnly Property VATRateDsc As String
        Get
            ' Blank when no tax code lookup is loaded.
            If Me.VATCode_VATCodeLK IsNot Nothing Then Return Me.VATCode_VATCodeLK.VATCodeDsc
            Return ""
        End Get
    End Property

    Public Property LKAcademicYearViewModel As LKAcademicYearViewModel

    Public Property LKActivityRateChargeModel As Global.Tortenix.Xperios.Models.LKActivityRateChargeModel

    Public Property LKActivityRateChargeModelList As List(Of Global.Tortenix.Xperios.Models.LKActivityRateChargeModel)

    'Pupil Contact if populated, a Pupil  Contact associated with this invoice
    Private m_LKPupilContactViewModel As LKContactViewModel
    Public Property LKPupilContactViewModel() As LKContactViewModel
        Get
            Return m_LKPupilContactViewModel
        End Get
        Set(value As LKContactViewModel)
            If ChangePropertyValue(Of LKContactViewModel)(m_LKPupilContactViewModel, value) Then
                RaisePropertyChanged("LKPupilContactViewModel")
                RaisePropertyChanged("PupilName")
                RaisePropertyChanged("PupilName_Visible")
            End If
        End Set
    End Property
    ' Returns the name of the PupilContactViewModel if model is populated
    Public ReadOnly Property PupilName() As String
        Get
            ' Returns "" until the pupil contact is loaded. While no contact is held and PupilID
            ' is set, every read starts a new background request. When a reply arrives, the
            ' LKPupilContactViewModel setter raises PupilName and PupilName_Visible, so bound
            ' views read the name again.
            If Me.LKPupilContactViewModel IsNot Nothing Then
                Return Me.LKPupilContactViewModel.FirstName & " " & LKPupilContactViewModel.LastName
            Else
                If PupilID IsNot Nothing Then
                    Task.Run(Async Function()
                                 Dim Reply = Await DataProxy.Execute_GetIDRequest(Of LKContactViewModel, Integer, LKContactModel)(PupilID, LKContactModel.CurrentVersion)
                                 Me.LKPupilContactViewModel = Reply.ResponseModel
                             End Function)
                End If

                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property PupilName_Visible() As Boolean
        Get
            ' Reads PupilName, so checking visibility can also start the background load of the
            ' pupil contact.
            Return PupilName <> ""
        End Get
    End Property

    Public ReadOnly Property PupilName_Label() As String
        Get
            Return "Pupil Name"
        End Get
    End Property

    Public Property PostTransactionViewModel As PostTransactionViewModel


    'Parent DL Invoice Line for current Credit Request Lines
    Private m_ParentDLInvoiceLineViewModel As DLInvoiceLineViewModel
    Public Property ParentDLInvoiceLineViewModel() As DLInvoiceLineViewModel
        Get
            Return m_ParentDLInvoiceLineViewModel
        End Get
        Set(value As DLInvoiceLineViewModel)
            If ChangePropertyValue(Of DLInvoiceLineViewModel)(m_ParentDLInvoiceLineViewModel, value) Then RaisePropertyChanged("ParentDLInvoiceLineViewModel")
        End Set
    End Property

    Public ReadOnly Property SubsidyDsc As String
        Get
            Return Subsidy_SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property AllowSubsidyValueEdit As Boolean
        Get
            ' The subsidy value can be edited only on a credit or debit adjustment entry, and only
            ' when a subsidy of type "V" is set.
            Return (UseAs = UseAsEnum.DLCreditAdjustmentEntry Or UseAs = UseAsEnum.DLDebitAdjustmentEntry) AndAlso Subsidy IsNot Nothing AndAlso Subsidy_SubsidyType = "V"
        End Get
    End Property
    Public ReadOnly Property RefundRequired_Formatted() As String
        Get
            ' A zero refund shows as "n/a" instead of a zero currency amount.
            If RefundRequired = Decimal.Zero Then Return "n/a"
            Return String.Format("{0:c}", RefundRequired)
        End Get
    End Property
    Public ReadOnly Property RefundRequired_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "The refund which will be created when the credit is authorised")
        End Get
    End Property
    ''' <summary>
    ''' Refund owed on the parent invoice. It starts from the invoice's Outstanding balance. When a
    ''' pending line is being authorised, this line's TransValue is added first, because that
    ''' adjustment is not yet in the balance. For example, Outstanding 50 and TransValue -80 give a
    ''' balance of -30, so the refund is 30. A balance of zero or more means no refund.
    ''' </summary>
    Public ReadOnly Property RefundRequired() As Decimal
        Get
            'Calculate refund required.
            Dim Balance As Decimal = DLInvoiceViewModel.Outstanding
            If Status = "P" AndAlso UseAs = UseAsEnum.DLAdjustmentAuthorise Then
                Balance = Balance + TransValue
            End If

            ' A balance at or above zero means the customer still owes, or is square, so the
            ' refund is zero rather than negative.
            If Balance >= Decimal.Zero Then Return Decimal.Zero

            Return -Balance
        End Get
    End Property

    Public Property AllowRemissionSelection As Boolean
        Get
            Return m_RemissionAllow
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_RemissionAllow, value) Then RaisePropertyChanged("RemissionAllow")
        End Set
    End Property

    Private m_RemissionAllow As Boolean

    Public ReadOnly Property AllowRemissionValueEdit As Boolean
        Get
            ' Same rule as the subsidy: only on an adjustment entry, and only for a remission of
            ' type "V".
            Return (UseAs = UseAsEnum.DLCreditAdjustmentEntry Or UseAs = UseAsEnum.DLDebitAdjustmentEntry) AndAlso Remission IsNot Nothing AndAlso Remission_RemissionType = "V"
        End Get
    End Property
    Public ReadOnly Property Bursary1Select_Visible() As Boolean
        Get
            ' On a credit adjustment entry the bursary cannot be chosen. A ticked bursary shows as
            ' fixed instead, so Select and Fixed are never both visible.
            Return UseAs <> UseAsEnum.DLCreditAdjustmentEntry AndAlso Bursary1_Visible
        End Get
    End Property

    Public ReadOnly Property Bursary1Fixed_Visible() As Boolean
        Get
            Return UseAs = UseAsEnum.DLCreditAdjustmentEntry AndAlso Bursary1_IsChecked
        End Get
    End Property

    Public ReadOnly Property Bursary2Select_Visible() As Boolean
        Get
            Return UseAs <> UseAsEnum.DLCreditAdjustmentEntry AndAlso Bursary2_Visible
        End Get
    End Property

    Public ReadOnly Property Bursary2Fixed_Visible() As Boolean
        Get
            Return UseAs = UseAsEnum.DLCreditAdjustmentEntry AndAlso Bursary2_IsChecked
        End Get
    End Property

    Public ReadOnly Property ResolvedDiscountDsc As String
        Get
            ' Falls back to a generic label when the discount has no description.
            If DiscountDsc <> "" Then Return DiscountDsc
            Return "Discount"
        End Get
    End Property
    Public ReadOnly Property PeriodDsc As String
        Get
            ' Returns Nothing when no parent invoice is set, instead of failing.
            Return Me.DLInvoiceViewModel?.AcademicYear_AcademicYearDsc
        End Get
    End Property

    ''' <summary>
    ''' Private, so its value can only be set from within this class.
    ''' </summary>
    Private Property ApplySiblingDiscount As Boolean

    'Property to hold the Source Pupil Activity ViewModel, used to reference the Pupil Status
    Public Property SourcePupilActivityViewModel As IPupilActivityViewModel
#End Region

    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        Await Task.CompletedTask
        Return Nothing

    End Function
#Region "Calculation"

    ''' <summary>
    ''' The base runs first so the change is recorded before any recalculation. Fees recalculate
    ''' only in EditMode, so loading or viewing a line never changes its values.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)

        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)

        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            Select Case PropertyName
                Case "VATCode"
                    ' Takes the rate from the tax code's lookup before recalculating, so the fee
                    ' uses the new code's rate.
                    VATRate = Me.VATCode_VATCodeLK.VATRate
                    CalculateFee()
                Case "Cost", "Discount", "Bursary1Amt", "Bursary2Amt", "VATRate",
                     "Remission", "RemissionAmt", "SubsidyAmt", "DiscountCodeAmt"
                    CalculateFee()
                Case "Bursary1"
                    ' Unticking a bursary zeroes its amount, so an unticked bursary never carries
                    ' a value into the fee.
                    If Bursary1_IsChecked = False Then
                        Bursary1Amt = 0D
                    End If
                Case "Bursary2"
                    If Bursary2_IsChecked = False Then
                        Bursary2Amt = 0D
                    End If
                Case "ServiceType"
                    RaisePropertyChanged("Remission_Visible")
                Case Else

            End Select
        End If

    End Sub

#End Region


    ' < Command Processing >

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        Return Await MyBase.ProcessCommandAsync(Param)


    End Function


    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base fills ToolBarItems. The two tools are then appended to that list, and the list
        ' is returned.
        MyBase.DefineMenuToolBar()

        ' Visibility is worked out by the lambda each time it is called, not fixed when the
        ' toolbar is built.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExitWindowAdjustment", "Exit Adjustment Authorise without confirming"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Exit")})
        'ToolBarXML tool for adding a post action which is fired as a task does not work.  Hard-code it.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Post", .ToolBarToolTip = XperiosLanguage.GetLanguageString("PostAdjustment", "Post Transaction"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Post")})

        Return ToolBarItems
    End Function


#Region "Property Label Overrides"

    ''' <summary>
    ''' Returns True only when a label is supplied here. False leaves the default label in place.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "TransDate"
                FormattedValue = XperiosLanguage.GetLanguageString("Date_Label", "Date : ")
                Return True
            Case "AdjReason"
                FormattedValue = XperiosLanguage.GetLanguageString("AdjReason", "Requested Reason : ")
                Return True
            Case "Enter AdjReason"
                FormattedValue = XperiosLanguage.GetLanguageString("Enter AdjReason", "Reason provided for the credit request")
                Return True
            Case "Narrative"
                FormattedValue = XperiosLanguage.GetLanguageString("Narrative", "Invoice Narrative : ")
                Return True
            Case "Cost"
                ' Cost is relabelled only for membership, tuition and adjustment entry uses. Any
                ' other use falls through to False and keeps the default label.
                If UseAs = UseAsEnum.GroupMembershipInvoiceLine Then
                    FormattedValue = "Membership Fee"
                    Return True
                End If
                If UseAs = UseAsEnum.TuitionApplicantInvoiceLine Then
                    FormattedValue = "Tuition Fee"
                    Return True
                End If
                If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                    FormattedValue = "Credit Amount"
                    Return True
                End If
                If UseAs = UseAsEnum.DLDebitAdjustmentEntry Then
                    FormattedValue = "Debit Adustment Amt"
                    Return True
                End If
                Return False
            Case "LedgerCode_LedgerCodeRef"
                FormattedValue = "Ledger Code Ref"
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region


End Class
