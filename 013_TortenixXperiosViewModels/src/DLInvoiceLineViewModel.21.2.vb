Imports Tortenix.Core
Imports Tortenix.Core.DataProxy
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.XperiosCommandProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

    <ModelMember>
    Public Property DLInvoiceViewModel As DLInvoiceViewModel
        Get
            Return m_DLInvoiceViewModel
        End Get
        Set(value As DLInvoiceViewModel)
            ' Property changed is raised only when ChangePropertyValue reports that the value
            ' changed.
            If ChangePropertyValue(Of DLInvoiceViewModel)(m_DLInvoiceViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property Status_Formatted As String
        Get
            ' Unrecognised status codes give an empty string.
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

    Public ReadOnly Property RemoveDiscountCode_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RemoveDiscountCode_ToolTip", "Remove the Discount Code")
        End Get
    End Property

    Public Property PerformCalculation As Boolean

    Public Overrides ReadOnly Property TransValue_Label As String
        Get
            ' When authorising, the value is shown as the requested amount rather than the total.
            If UseAs = UseAsEnum.DLAdjustmentAuthorise Then
                Return XperiosLanguage.GetLanguageString("RequestValue", "Request Value")
            Else
                Return XperiosLanguage.GetLanguageString("TransValue", "Total Value")
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property TransValue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("TransValue_ToolTip", "Value of adjustment being raised")
        End Get
    End Property

    Public ReadOnly Property RefundDue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundRequired_Label", "Refund Required : ")
        End Get
    End Property

    Public ReadOnly Property RefundDue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "If the credit reduces the nett charge to below the sum of any receipts a refund is calculated")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransNo_Label", "Invoice No : ")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransDate_Label", "Invoice Date : ")
        End Get
    End Property

    Public ReadOnly Property InvoiceTransCost_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("InvoiceTransCost_Label", "Invoice Cost : ")
        End Get
    End Property

    Public ReadOnly Property OrgTransValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("OrgTransValue_Label", "Orginal Value : ")
        End Get
    End Property

    Public ReadOnly Property OrgTransValue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("OrgTransValue_ToolTip", "Value of the original invoice ")
        End Get
    End Property

    Public ReadOnly Property NettValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("NettValue", "Nett Value")
        End Get
    End Property

    Public ReadOnly Property NettValue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("NettValue_ToolTip", "Value due after adjustment credits")
        End Get
    End Property

    Public ReadOnly Property NettValue As Decimal
        Get
            ' For example, GoodsValue 100 with VATValue 20 gives a NettValue of 120.
            Return GoodsValue + VATValue
        End Get
    End Property

    Public ReadOnly Property NettValue_Formatted As String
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


    Public Property UseAs As UseAsEnum
        Get
            Return m_UseAs
        End Get
        Set(value As UseAsEnum)
            If ChangePropertyValue(Of UseAsEnum)(m_UseAs, value) Then
                RaisePropertyChanged()
                ' Credit adjustment entry turns off remission selection, and authorising sets the
                ' screen description. Other modes leave both unchanged.
                Select Case value
                    Case DLInvoiceLineViewModel.UseAsEnum.DLCreditAdjustmentEntry
                        AllowRemissionSelection = False
                    Case DLInvoiceLineViewModel.UseAsEnum.DLAdjustmentAuthorise
                        ViewModelUseDsc = XperiosLanguage.GetLanguageString("AuthoriseCreditRequest", "Authorise Credit Request")
                End Select
                ' These visibility properties depend on UseAs, so they are raised again after
                ' every change.
                RaisePropertyChanged("Bursary1Select_Visible")
                RaisePropertyChanged("Bursary2Select_Visible")
                RaisePropertyChanged("Bursary1Fixed_Visible")
                RaisePropertyChanged("Bursary2Fixed_Visible")
                RaisePropertyChanged("Remission_Visible")
                RaisePropertyChanged("Discount_Visible")
            End If
        End Set
    End Property

    Public Property PostAction As Action(Of DLInvoiceLineViewModel)

    Public Property PostTitle As String
        Get
            Return m_PostTitle
        End Get
        Set(value As String)
            If ChangePropertyValue(Of String)(m_PostTitle, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property


    Public ReadOnly Property OrgGrossFee_Formatted As String
        Get
            Return String.Format("{0:c}", OrgGrossFee)
        End Get
    End Property

    Public ReadOnly Property OutstandingAmount_Formatted As String
        Get
            ' Needs DLInvoiceViewModel to be set. For example, TransValue 500 with PaidValue 200
            ' shows 300.
            Return String.Format("{0:c}", DLInvoiceViewModel.TransValue - DLInvoiceViewModel.PaidValue)
        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue As Decimal
        Get
            ' Needs DLInvoiceViewModel to be set.
            Return DLInvoiceViewModel.Payments
        End Get
    End Property

    Public ReadOnly Property TotalReceiptValue_Formatted As String
        Get
            Return String.Format("{0:c}", TotalReceiptValue)

        End Get
    End Property
    Public ReadOnly Property VATRateDsc As String
        Get
            ' Gives an empty string until a VAT code lookup is resolved.
            If VATCode_VATCodeLK Is Nothing Then
                Return ""
            End If
            Return VATCode_VATCodeLK.VATCodeDsc
        End Get
    End Property

    Public Property LKAcademicYearViewModel As LKAcademicYearViewModel
        Get
            Return _LKAcademicYearViewModel
        End Get
        Set(value As LKAcademicYearViewModel)
            _LKAcademicYearViewModel = value
        End Set
    End Property

    Public Property LKActivityRateChargeModel As LKActivityRateChargeModel
        Get
            Return _LKActivityRateChargeModel
        End Get
        Set(value As LKActivityRateChargeModel)
            _LKActivityRateChargeModel = value
        End Set
    End Property

    Public Property LKActivityRateChargeModelList As List(Of LKActivityRateChargeModel)
        Get
            Return _LKActivityRateChargeModelList
        End Get
        Set(value As List(Of LKActivityRateChargeModel))
            _LKActivityRateChargeModelList = value
        End Set
    End Property

    Public Property LKPupilContactViewModel As LKContactViewModel
        Get
            Return m_LKPupilContactViewModel
        End Get
        Set(value As LKContactViewModel)
            If ChangePropertyValue(Of LKContactViewModel)(m_LKPupilContactViewModel, value) Then
                RaisePropertyChanged()
                RaisePropertyChanged("PupilName")
                RaisePropertyChanged("PupilName_Visible")
            End If
        End Set
    End Property

    Public ReadOnly Property PupilName As String
        Get
            If LKPupilContactViewModel IsNot Nothing Then
                Return LKPupilContactViewModel.FirstName & " " & LKPupilContactViewModel.LastName
            Else
                ' When the contact has not been loaded but a PupilID exists, a background load
                ' starts and "" is returned for now. Once the contact is loaded, PupilName is
                ' raised again. Each read made before the contact arrives starts another load.
                If PupilID.HasValue Then

                    Task.Run(Async Function()

                                 'Ensure the webclient is setup
                                 Await BaseViewModel.WebClient.EnsureLoginAsync()

                                 'Load the pupil contact viewmodel
                                 LKPupilContactViewModel = Await BaseViewModel.WebClient.GetLKContactWithPupilApplicantIDAsync(PupilID)

                                 'Raise the change notifications
                                 RaisePropertyChanged("PupilName")

                             End Function)

                End If
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property PupilName_Visible As Boolean
        Get
            ' Reading PupilName here can start the background contact load.
            If PupilName = "" Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public ReadOnly Property PupilName_Label As String
        Get
            Return "Pupil Name"
        End Get
    End Property

    Public Property PostTransactionViewModel As PostTransactionViewModel
        Get
            Return _PostTransactionViewModel
        End Get
        Set(value As PostTransactionViewModel)
            _PostTransactionViewModel = value
        End Set
    End Property

    Public Property ParentDLInvoiceLineViewModel As DLInvoiceLineViewModel
        Get
            Return m_ParentDLInvoiceLineViewModel
        End Get
        Set(value As DLInvoiceLineViewModel)
            If ChangePropertyValue(Of DLInvoiceLineViewModel)(m_ParentDLInvoiceLineViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property SubsidyDsc As String
        Get
            Return Subsidy_SubsidyDsc
        End Get
    End Property

    Public ReadOnly Property AllowSubsidyValueEdit As Boolean
        Get
            ' Editing the subsidy value is allowed only in credit or debit adjustment entry, only
            ' with a subsidy chosen, and only when its type is "V".
            If (UseAs = UseAsEnum.DLCreditAdjustmentEntry OrElse UseAs = UseAsEnum.DLDebitAdjustmentEntry) AndAlso Subsidy.HasValue Then
                Return Subsidy_SubsidyType = "V"
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property RefundRequired_Formatted As String
        Get
            ' A zero refund shows "n/a" rather than a zero currency amount.
            If RefundRequired <> 0 Then
                Return String.Format("{0:c}", RefundRequired)
            End If
            Return "n/a"
        End Get
    End Property

    Public ReadOnly Property RefundRequired_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "The refund which will be created when the credit is authorised")
        End Get
    End Property


    ''' <summary>
    ''' Positive or zero outstanding means no refund; only a negative figure is returned, as a
    ''' positive amount. Needs DLInvoiceViewModel to be set.
    ''' </summary>
    Public ReadOnly Property RefundRequired As Decimal
        Get
            Dim Outstanding As Decimal
            Outstanding = DLInvoiceViewModel.Outstanding
            ' A pending line being authorised adds its own TransValue to the invoice outstanding.
            ' For example, outstanding 20 with TransValue -50 gives -30, so a refund of 30 is
            ' reported.
            If Status = "P" AndAlso UseAs = UseAsEnum.DLAdjustmentAuthorise Then
                Outstanding += TransValue
            End If
            If Outstanding < 0 Then
                Return -Outstanding
            End If
            Return 0
        End Get
    End Property

    Public Property AllowRemissionSelection As Boolean
        Get
            Return m_RemissionAllow
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(Of Boolean)(m_RemissionAllow, value) Then
                RaisePropertyChanged("RemissionAllow")
            End If
        End Set
    End Property

    Public ReadOnly Property AllowRemissionValueEdit As Boolean
        Get
            ' The same rule applies to remission: adjustment entry modes only, with a remission
            ' chosen and type "V".
            If (UseAs = UseAsEnum.DLCreditAdjustmentEntry OrElse UseAs = UseAsEnum.DLDebitAdjustmentEntry) AndAlso Remission.HasValue Then
                Return Remission_RemissionType = "V"
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Bursary1Select_Visible As Boolean
        Get
            ' During credit adjustment entry bursaries cannot be picked. The fixed display shows
            ' instead, and only for a bursary that is already ticked.
            If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                Return False
            End If
            Return Bursary1_Visible
        End Get
    End Property

    Public ReadOnly Property Bursary1Fixed_Visible As Boolean
        Get
            ' Outside credit adjustment entry, the fixed bursary display is always hidden.
            If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                Return Bursary1_IsChecked
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Bursary2Select_Visible As Boolean
        Get
            If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                Return False
            End If
            Return Bursary2_Visible
        End Get
    End Property

    Public ReadOnly Property Bursary2Fixed_Visible As Boolean
        Get
            If UseAs = UseAsEnum.DLCreditAdjustmentEntry Then
                Return Bursary2_IsChecked
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property ResolvedDiscountDsc As String
        Get
            'Returns the discount description if set, if one has not been set
            'it just defaults to discount
            If Me.DiscountDsc = "" Then
                Return "Discount"
            End If
            Return DiscountDsc
        End Get
    End Property

    Public ReadOnly Property PeriodDsc As String
        Get
            'Returns the academic year from the invoice as the invoice line academic year may not
            'have been set depending on how it was accessed, annoyingly all things need to be
            'Set but within the viewmodel it may have been accessed from several places
            'and will not be populated in all cases
            Return DLInvoiceViewModel?.AcademicYear_AcademicYearDsc
        End Get
    End Property

    Public ReadOnly Property InvoiceTransDate_Formatted As String
        Get
            ' With no parent invoice the date argument is Nothing, which String.Format writes as
            ' an empty string.
            Return String.Format("{0:dd-MMM-yy}", DLInvoiceViewModel?.TransDate)

        End Get
    End Property

    Public ReadOnly Property InvoiceTransNo_Formatted As String
        Get
            ' Without a parent invoice the invoice number is blank.
            If DLInvoiceViewModel Is Nothing Then
                Return ""
            End If
            Return CStr(DLInvoiceViewModel.TransNo)

        End Get
    End Property

    Private Property ApplySiblingDiscount As Boolean
        Get
            Return _ApplySiblingDiscount
        End Get
        Set(value As Boolean)
            _ApplySiblingDiscount = value
        End Set
    End Property

    <ModelMember>
    Public Property SourcePupilActivityViewModel As IPupilActivityViewModel
        Get
            Return m_SourcePupilActivityViewModel
        End Get
        Set(value As IPupilActivityViewModel)
            If ChangePropertyValue(Of IPupilActivityViewModel)(m_SourcePupilActivityViewModel, value) Then
                RaisePropertyChanged()
            End If
        End Set
    End Property

    Public Overrides Async Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
        'Ensure that we really have the dlinvoicelineid and that we do not have the viewmodelid
        'in this case it is the invoice item ID
        Dim Reply As ServerReplyContext
        ' Runs only when ID holds a value and DLInvoiceLineID is empty or zero. ID is moved into
        ' DLInvoiceLineID and reset to 0 before loading, so the load goes by the line ID. In all
        ' other cases the method returns success without loading anything.
        If ID.HasValue AndAlso (DLInvoiceLineID Is Nothing OrElse DLInvoiceLineID = 0) Then
            DLInvoiceLineID = ID.Value
            ID = 0
            Reply = Await EnsureLoadedAsync()
            ' A successful load with TransValue 0 is still reported as success, but the message
            ' explains that no invoice was found.
            If Reply.Success AndAlso TransValue = 0 Then
                Reply.SuccessMessage = "No Invoice was found associated with this adjustment, either it is currently unallocated or it fell outside the bounds of the currently selected period"
            End If
            Return Reply
        End If

        Return New ServerReplyContext With {.Success = True}

    End Function


    Public Overrides Sub ModifiedChanged()
        ' Only credit adjustment entry and plain invoice lines pass their modified flag to the
        ' hosting post transaction.
        Select Case UseAs
            Case UseAsEnum.DLCreditAdjustmentEntry, UseAsEnum.DLInvoiceLine
                If PostTransactionViewModel IsNot Nothing Then
                    PostTransactionViewModel.Modified = Modified
                End If
        End Select
    End Sub


#Disable Warning BC42105
#Disable Warning BC42106

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base call runs first, so the change is recorded even outside Edit mode. Fee
        ' recalculation happens only in Edit mode.
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
        If ViewMode <> ViewModeEnum.Edit Then
            Exit Sub
        End If
        Select Case PropertyName
            Case "VATCode"
                ' The rate is copied from the chosen VAT code before CalculateFee runs, so the fee
                ' uses the new rate.
                VATRate = VATCode_VATCodeLK.VATRate
                CalculateFee()
            Case "Cost", "Discount", "Bursary1Amt", "Bursary2Amt", "VATRate", "Remission", "RemissionAmt", "SubsidyAmt", "DiscountCodeAmt", "Cost"
                CalculateFee()
            Case "Bursary1"
                ' Unticking a bursary sets its amount back to 0 so it no longer counts towards the
                ' fee.
                If Bursary1_IsChecked = False Then
                    Bursary1Amt = 0
                End If
            Case "Bursary2"
                If Bursary2_IsChecked = False Then
                    Bursary2Amt = 0
                End If
            Case "ServiceType"
                ' Remission visibility depends on the service type, so the UI is told to check it
                ' again.
                RaisePropertyChanged("Remission_Visible")


        End Select
    End Sub

#Enable Warning BC42105
#Enable Warning BC42106
    Public Overrides Function SetDefaults() As Boolean
        ' Each lookup list is checked in turn. At the first empty list the method returns False,
        ' and any defaults already set stay in place.
        If AvailableVATCodeLK.Count = 0 Then
            DisplayErrorMessage("Add New Invoice", "Before creating an invoice you must first create at least one VAT Code")
            Return False
        End If
        ' The first entry of each lookup list becomes the default.
        VATCode = AvailableVATCodeLK.FirstOrDefault.ID
        VATRate = AvailableVATCodeLK.FirstOrDefault.VATRate
        ' The notification names the lookup property rather than VATCode, so bindings on the
        ' looked-up item refresh too.
        RaisePropertyChanged("VATCode_VATCodeLK")

        If AvailableServiceTypeLK.Count = 0 Then
            DisplayErrorMessage("Add New Invoice", "Before creating an invoice you must first create at least one Service Type")
            Return False
        End If

        ServiceType = AvailableServiceTypeLK.FirstOrDefault.ID
        RaisePropertyChanged("ServiceType_ServiceTypeLK")

        If AvailableLedgerCodeLK.Count = 0 Then
            DisplayErrorMessage("Add New Invoice", "Before creating an invoice you must first create at least one Ledger Code")
            Return False
        End If

        LedgerCode = AvailableLedgerCodeLK.FirstOrDefault.ID
        RaisePropertyChanged("LedgerCode_LedgerCodeLK")

        Return True
    End Function

    Public Overrides Async Function ProcessCommandAsync(Param As Object) As Task(Of CommandReplyContext)
        'Handles command requests
        Select Case Param
            Case "RemoveDiscountCode"
                ' All four discount fields are cleared together, then the fee is recalculated
                ' without the discount.
                Me.Discount = Nothing
                Me.DiscountSiblingRef = Nothing
                Me.DiscountDsc = ""
                Me.DiscountCode = Nothing
                CalculateFee()
                Return New CommandReplyContext With {.Success = True}
            Case Else
                ' Any other command sets the state to BeingCreated before the base class handles
                ' it.
                ViewModelState = ViewModelStateEnum.BeingCreated
                Return Await MyBase.ProcessCommandAsync(Param)
        End Select
    End Function

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        MyBase.DefineMenuToolBar()
        ' These items are added after the base toolbar items. Whether they show is decided when
        ' ShowToolBarTool runs, not here.
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExitWindowAdjustment", "Exit Adjustment Authorise without confirming"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Exit")})
        ToolBarItems.Add(New ToolBarItem With {.ToolBarItemKey = "Post", .ToolBarToolTip = XperiosLanguage.GetLanguageString("PostAdjustment", "Post Transaction"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Post")})
        Return ToolBarItems
    End Function

    Public Overrides Sub RefreshToolBar(Optional ForceRefresh As Boolean = False)
        Select Case UseAs
            Case UseAsEnum.DLAdjustmentAuthorise
                MyBase.RefreshToolBar(ForceRefresh)
            ' In the entry modes the toolbar belongs to the hosting PostTransactionViewModel.
            ' Nothing is refreshed when that view model is not set.
            Case UseAsEnum.DLInvoiceLine, UseAsEnum.DLDebitAdjustmentEntry, UseAsEnum.DLCreditAdjustmentEntry
                If PostTransactionViewModel IsNot Nothing Then
                    PostTransactionViewModel.RefreshToolBar(ForceRefresh)
                End If
            Case UseAsEnum.GroupMembershipInvoiceLine
                MyBase.RefreshToolBar(ForceRefresh)
            ' Tuition applicant lines refresh no toolbar, and neither does any mode not listed
            ' here.
            Case UseAsEnum.TuitionApplicantInvoiceLine

        End Select
    End Sub

End Class
