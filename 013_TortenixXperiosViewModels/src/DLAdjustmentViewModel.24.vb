' Supplies the display side of a debtor-ledger adjustment (credit) line: captions, visibility
' flags and formatted values for the linked VAT code, a refund figure worked out against the
' linked invoice, a toolbar chosen by mode, and fee recalculation after edits. Captions first ask
' UserGetLabelDsc for a user override and fall back to a language string. Visibility asks
' UserCodeCheckVisibility, and when that returns Notspecified in view mode an empty or zero value
' is hidden. UseAs is the state the other members share: it sets the use description, picks the
' RefundDue formula and picks the toolbar buttons. PropertyModified reacts to edits in edit mode
' only, calling CalculateFee when a figure that feeds the fee changes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModel

    Public ReadOnly Property AuthorisedBy_Archive_Label As String
        Get
            ' Starts empty so the by-ref call can fill it. The language fallback is used only when
            ' UserGetLabelDsc returns False.
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("AuthorisedBy_Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuthorisedBy_Archive_Visible As Boolean
        Get
            ' A user setting of Hide or Show wins. Notspecified shows the archive field in every
            ' view mode. Any other enum value hides it.
            Select Case Me.UserCodeCheckVisibility("AuthorisedBy_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVATCode", "VATCodeDsc", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeDsc As String
        Get
            ' In design mode a fixed placeholder is returned so a layout tool can show something
            ' without loading a VAT code.
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeDsc Value)"
            Else
                ' With no VAT code lookup loaded, the null-conditional yields Nothing rather than
                ' throwing.
                Return Me.VATCode_VATCodeLK?.VATCodeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("VATCode_VATCodeDsc", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATCodeDsc", "VATCode")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeDsc_Visible As Boolean
        Get
            ' When the user setting is Notspecified, view mode hides an empty description. VB
            ' compares a Nothing string as equal to "", so a missing VAT lookup is also hidden.
            ' Edit mode always shows the field so it can be filled in.
            Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.VATCode_VATCodeDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVATCode", "VATRate")>
    Public ReadOnly Property VATCode_VATRate As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            Else
                ' With no lookup loaded, the rate falls back to 0. The visibility rule below then
                ' treats that the same as a zero-rated code.
                Return If(Me.VATCode_VATCodeLK?.VATRate, 0D)
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Formatted As String
        Get
            Dim FormattedValue As String = ""
            If Not Me.UserGetFormattedValue("VATCode_VATRate", FormattedValue) Then
                ' Plain "{0}" formatting gives the bare decimal, with no currency or percent sign.
                ' For example, a rate of 20 shows as "20". It is used only when no user format
                ' override exists.
                FormattedValue = String.Format("{0}", Me.VATCode_VATRate)
            End If
            Return FormattedValue
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("VATCode_VATRate", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATRate", "VATRate")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATRate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In view mode a rate of 0 hides the field, whether it comes from a zero-rated
                    ' code or from a missing lookup. In edit mode the field always stays visible.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.VATCode_VATRate = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
    Public ReadOnly Property VATCode_VATCodeRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(VATCodeRef Value)"
            Else
                ' Returns Nothing when no VAT code lookup is loaded. The visibility check below
                ' then treats it as empty.
                Return Me.VATCode_VATCodeLK?.VATCodeRef
            End If
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("VATCode_VATCodeRef", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_VATCodeRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("VATCode_VATCodeRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' A missing reference (Nothing) compares equal to "" here, so in view mode
                        ' the field is hidden both for a blank reference and for no lookup.
                        If Me.VATCode_VATCodeRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            If Not Me.UserGetLabelDsc("VATCode_Archive", LabelDsc) Then
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            ' Same rule as the authorised-by archive flag: Notspecified shows the field, and any
            ' value other than Hide or Show hides it.
            Select Case Me.UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The transaction value is never stored. It is always recomputed as goods plus VAT. For
    ''' example, 100.00 goods plus 20.00 VAT gives 120.00.
    ''' </summary>
    Public Overrides Property TransValue As Decimal
        Get
            Return Me.GoodsValue + Me.VATValue
        End Get
        Set(value As Decimal)
            ' Assigning to TransValue only shows a message. The value passed in is discarded, so
            ' callers must set GoodsValue and VATValue instead.
            BaseViewModel.DisplayMessage("Set TransValue", "You can't set the TransValue on an Credit Line, set the GoodsValue and VATValue")
        End Set
    End Property

    Public ReadOnly Property TransValue_Formatted As String
        Get
            ' "{0:c}" formats the value as currency using the current culture.
            Return String.Format("{0:c}", Me.TransValue)
        End Get
    End Property

    Public Overrides ReadOnly Property TransValue_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("TransValue_ToolTip", "Value of adjustment being raised")
        End Get
    End Property

    Public Overrides ReadOnly Property TransValue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
        End Get
    End Property

    Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
        Get
            ' Exposes the parent collection under the ledger collection type, converting
            ' ParentCollection to that type.
            Return Me.ParentCollection
        End Get
    End Property

    Public Property UseAs As UseAsEnum
        Get
            Return m_UseAs
        End Get
        Set(value As UseAsEnum)
            ' The rest of the setter runs only when ChangePropertyValue reports a change, so
            ' setting the same mode again does nothing.
            If Me.ChangePropertyValue(Of UseAsEnum)(m_UseAs, value, "") Then
                Me.RaisePropertyChanged("UseAs")
                ' Only the authorise mode changes ViewModelUseDsc. None and credit-entry mode
                ' leave whatever description was already there.
                Select Case value
                    Case UseAsEnum.None
                    Case UseAsEnum.DLCreditAdjustmentEntry
                    Case UseAsEnum.DLAdjustmentAuthorise
                        Me.ViewModelUseDsc = XperiosLanguage.GetLanguageString("AuthoriseCreditRequest", "Authorise Credit Request")
                End Select
            End If
        End Set
    End Property
    Private m_UseAs As UseAsEnum

    Public Property CommonTaskViewModel As TaskViewModel

    Public Property DLInvoiceViewModel As DLInvoiceViewModel
        Get
            Return m_DLInvoiceViewModel
        End Get
        Set(value As DLInvoiceViewModel)
            ' Change notification is raised only when the stored invoice actually changes.
            ' RefundDue reads this invoice, and in authorise mode it must be set before RefundDue
            ' is read.
            If Me.ChangePropertyValue(Of DLInvoiceViewModel)(m_DLInvoiceViewModel, value, "") Then
                Me.RaisePropertyChanged("DLInvoiceViewModel")
            End If
        End Set
    End Property
    Private m_DLInvoiceViewModel As DLInvoiceViewModel

    Public Property DLInvoiceLineViewModel As DLInvoiceLineViewModel
        Get
            Return m_DLInvoiceLineViewModel
        End Get
        Set(value As DLInvoiceLineViewModel)
            ' Raises a notification only when the referenced invoice line changes.
            If Me.ChangePropertyValue(Of DLInvoiceLineViewModel)(m_DLInvoiceLineViewModel, value, "") Then
                Me.RaisePropertyChanged("DLInvoiceLineViewModel")
            End If
        End Set
    End Property
    Private m_DLInvoiceLineViewModel As DLInvoiceLineViewModel

    Public ReadOnly Property RefundDue_Formatted As String
        Get
            ' RefundDue is read once into a local so the zero test and the formatted value use the
            ' same number.
            Dim Value = Me.RefundDue

            If Value = 0 Then
                Return "n/a"
            Else

                Return String.Format("{0:c}", Value)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Get calculated the refund due
    ''' Basically if the credit reduces the total charge - the sum of all
    ''' The receipts and refunds and these were by card then we may auto refund
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property RefundDue As Decimal
        Get
            ' In authorise mode, the pending credit has not yet been applied to the invoice, so it
            ' is added to the outstanding balance here. This branch dereferences
            ' DLInvoiceViewModel without a null check.
            If Me.UseAs = UseAsEnum.DLAdjustmentAuthorise Then

                ' TransValue is negative for a credit. For example, outstanding 50.00 with a
                ' credit of -80.00 gives -30.00, which is below zero, so the refund is 30.00.
                ' Outstanding 50.00 with a credit of -20.00 gives 30.00, so no refund is due.
                If Me.DLInvoiceViewModel.Outstanding + Me.TransValue >= 0 Then
                    Return 0
                Else
                    Return -(Me.DLInvoiceViewModel.Outstanding + Me.TransValue)
                End If
            Else
                ' In other modes only the invoice's own balance counts. For example, outstanding
                ' -20.00 gives a refund of 20.00. If no invoice is linked, the null-conditional
                ' comparison yields Nothing, which VB treats as False, so the result is 0.
                If Me.DLInvoiceViewModel?.Outstanding < 0 Then
                    Return -Me.DLInvoiceViewModel.Outstanding
                Else
                    Return 0
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property RefundDue_Visible As Boolean
        Get
            ' The refund row is shown only when RefundDue is non-zero. RefundDue never returns a
            ' negative value.
            If Me.RefundDue = 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Should we apply Sibling add discount calculations 
    ''' </summary>
    ''' <returns></returns>
    Public Property ApplySiblingDiscount As Boolean

    Public ReadOnly Property RemoveDiscountCode_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RemoveDiscountCode_ToolTip", "Remove the Discount Code")
        End Get
    End Property


    ''' <summary>
    ''' Indicates that the next update should result in a Cost - Discount calculation
    ''' This happens when the Sibling is checked. Really jsut a switch to prevent property 
    ''' processing (V.Slow) while CalculateFee is called. 
    ''' </summary>
    ''' <returns></returns>
    Public Property PerformCalculation As Boolean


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

    ''' <summary>
    ''' Uses the same goods-plus-VAT sum as TransValue, but without the setter that rejects writes.
    ''' </summary>
    Public ReadOnly Property NettValue As Decimal
        Get
            Return Me.GoodsValue + Me.VATValue
        End Get
    End Property

    Public ReadOnly Property NettValue_Formatted As String
        Get
            ' Currency formatting follows the current culture, the same way as
            ' TransValue_Formatted.
            Return String.Format("{0:c}", Me.NettValue)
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


    ''' <summary>
    ''' Action to be performed after entering the details of the credit
    ''' </summary>
    Public Property PostAction As Action(Of DLInvoiceLineViewModel)

    Public Property PostTitle As String
        Get
            Return m_PostTitle
        End Get
        Set(value As String)
            ' Notifies listeners only when the title actually changes.
            If Me.ChangePropertyValue(Of String)(m_PostTitle, value, "") Then
                Me.RaisePropertyChanged("PostTitle")
            End If
        End Set
    End Property
    Private m_PostTitle As String


    ''' <summary>
    ''' Get the VAT Code Dsc
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property VATRateDsc As String
        Get
            ' Explicit null test. With no VAT code loaded, the result is an empty string rather
            ' than Nothing.
            If Me.VATCode_VATCodeLK IsNot Nothing Then
                Return Me.VATCode_VATCodeLK.VATCodeDsc
            Else
                Return ""
            End If

        End Get
    End Property


    Public Property LKPupilContactViewModel As LKContactViewModel
        Get
            Return m_LKPupilContactViewModel
        End Get
        Set(value As LKContactViewModel)
            ' PupilName and its visibility are both derived from this lookup, so their
            ' notifications are raised here as well, keeping bound views in step.
            If Me.ChangePropertyValue(Of LKContactViewModel)(m_LKPupilContactViewModel, value, "") Then
                Me.RaisePropertyChanged("LKPupilContactViewModel")
                Me.RaisePropertyChanged("PupilName")
                Me.RaisePropertyChanged("PupilName_Visible")
            End If
        End Set
    End Property
    Private m_LKPupilContactViewModel As LKContactViewModel


    Public ReadOnly Property PupilName As String
        Get
            If LKPupilContactViewModel IsNot Nothing Then
                ' The name is built as first name, a space, then last name. If a part is Nothing,
                ' it concatenates as empty.
                Return Me.LKPupilContactViewModel.FirstName & " " & Me.LKPupilContactViewModel.LastName
            Else
                If Me.PupilID.HasValue Then
                    Task.Run(Async Function()
                             End Function)

                End If
                ' With no pupil lookup loaded, the name is empty, and that hides it through
                ' PupilName_Visible.
                Return ""
            End If
        End Get
    End Property

    Public ReadOnly Property PupilName_Visible As Boolean
        Get
            ' Visible only when PupilName produced a non-empty string.
            Return PupilName <> ""
        End Get
    End Property

    Public ReadOnly Property PupilName_Label As String
        Get
            Return "Pupil Name"
        End Get
    End Property

    Public Property PostTransactionViewModel As PostTransactionViewModel

    ''' <summary>
    ''' Shortcut to Subsidy DSC
    ''' </summary>
    Public ReadOnly Property SubsidyDsc As String
        Get
            ' Passes Subsidy_SubsidyDsc through unchanged.
            Return Me.Subsidy_SubsidyDsc
        End Get
    End Property


    Public ReadOnly Property AllowSubsidyValueEdit As Boolean
        Get
            ' The subsidy value may be edited only when a subsidy is chosen and its type code is
            ' "V". AndAlso stops Subsidy_SubsidyType from being read when there is no subsidy.
            Return Me.Subsidy IsNot Nothing AndAlso Me.Subsidy_SubsidyType = "V"
        End Get
    End Property

    Public ReadOnly Property RefundRequired_Formatted As String
        Get
            ' RefundRequired is read twice, once for the zero test and once for formatting. Zero
            ' shows as "n/a".
            Return If(Me.RefundRequired = 0, "n/a", String.Format("{0:c}", Me.RefundRequired))
        End Get
    End Property

    Public ReadOnly Property RefundRequired_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "The refund which will be created when the credit is authorised")
        End Get
    End Property


    ''' <summary>
    ''' Indicates that the remission list select UI should be shown
    ''' </summary>
    Public Property AllowRemissionSelection As Boolean
        Get
            Return m_RemissionAllow
        End Get
        Set(value As Boolean)
            ' Raises a change notification only when the flag actually changes.
            If Me.ChangePropertyValue(Of Boolean)(m_RemissionAllow, value, "") Then
                Me.RaisePropertyChanged("AllowRemissionSelection")
            End If
        End Set
    End Property
    Private m_RemissionAllow As Boolean


    Public ReadOnly Property AllowRemissionValueEdit As Boolean
        Get
            ' The remission value may be edited only when a remission is chosen and its type code
            ' is "V". AndAlso means the type is not read when there is no remission.
            Return Me.Remission IsNot Nothing AndAlso Me.Remission_RemissionType = "V"
        End Get
    End Property

    Public ReadOnly Property Bursary1Select_Visible As Boolean
        Get
            ' The bursary 1 selector follows the bursary 1 field's own visibility.
            Return Me.Bursary1_Visible
        End Get
    End Property

    Public ReadOnly Property Bursary1Fixed_Visible As Boolean
        Get
            ' The fixed bursary 1 display is shown only while bursary 1 is checked.
            Return Me.Bursary1_IsChecked
        End Get
    End Property

    Public ReadOnly Property Bursary2Select_Visible As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Bursary2Fixed_Visible As Boolean
        Get
            ' The fixed bursary 2 display follows whether bursary 2 is checked.
            Return Me.Bursary2_IsChecked
        End Get
    End Property


    ''' <summary>
    ''' Return a title for Discount if there is no DSC.
    ''' </summary>
    Public ReadOnly Property ResolvedDiscountDsc As String
        Get
            ' In VB a Nothing string is not different from "", so a missing description falls back
            ' to the "Discount" caption, just as an empty one does.
            If Me.DiscountDsc <> "" Then
                Return Me.DiscountDsc
            Else
                Return "Discount"
            End If
        End Get
    End Property

    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' The base toolbar is set up first, and the buttons for this mode are appended to
        ' Me.ToolBarItems after it returns.
        MyBase.DefineMenuToolBar()
        Select Case Me.UseAs
            Case UseAsEnum.DLAdjustmentAuthorise
                ' Authorise mode gets three buttons: exit without confirming, authorise and
                ' reject. Each visibility lambda calls ShowToolBarTool with its key when the
                ' toolbar asks, not once at build time.
                Me.ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "ExitWindow",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExitAdjustmentWindow", "Exit Adjustment Authorise without confirming"),
                    .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Exit")})
                Me.ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "Authorise",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("AuthoriseAdjustment", "Authorise Adjustment Request"),
                    .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Authorise")})
                Me.ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "Reject",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("RejectAdjustment", "Reject Adjustment Request"),
                    .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Reject")})
            Case Else
                ' Every other mode, including None and credit entry, gets only the exit button.
                Me.ToolBarItems.Add(New ToolBarItem With {
                    .ToolBarItemKey = "ExitWindow",
                    .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExitWindowAdjustment", "Exit Adjustment Authorise without confirming"),
                    .ToolBarItemVisibleAction = Function() Me.ShowToolBarTool("Exit")})
        End Select
        ' Returns the shared ToolBarItems list itself, not a copy built inside this method.
        Return Me.ToolBarItems
    End Function

    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base handling runs first, so its modified-state bookkeeping is done before any
        ' recalculation here.
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
        ' Recalculation happens only in edit mode. Changes made in view mode, or while loading,
        ' leave the stored fee figures as they are.
        If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            Select Case PropertyName
                Case "VATCode"
                    ' The new code's rate is copied into VATRate before the fee is recalculated,
                    ' so CalculateFee sees the matching rate. The VAT code lookup must be loaded
                    ' when VATCode changes, because it is dereferenced without a check.
                    Me.VATRate = Me.VATCode_VATCodeLK.VATRate
                    Me.CalculateFee()
                ' These are the fee inputs. A change to any of them recalculates the fee.
                Case "Cost", "Discount", "Bursary1Amt", "Bursary2Amt", "VATRate", "Remission", "RemissionAmt", "SubsidyAmt", "DiscountCodeAmt"
                    Me.CalculateFee()
                Case "Bursary1"
                    ' Unchecking a bursary zeroes its amount, so a stale amount is not left
                    ' behind. Checking one leaves the amount as it was.
                    If Not Me.Bursary1_IsChecked Then
                        Me.Bursary1Amt = 0
                    End If
                Case "Bursary2"
                    ' Same rule for bursary 2: its amount is cleared only when the box is
                    ' unchecked.
                    If Not Me.Bursary2_IsChecked Then
                        Me.Bursary2Amt = 0
                    End If
            End Select
        End If
    End Sub
End Class
