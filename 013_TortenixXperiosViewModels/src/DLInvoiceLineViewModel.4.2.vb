' Adapts one invoice line view model to the screen it serves, selected through UseAs, which drives
' its labels, bursary and remission visibility, and whether subsidy and remission values can be
' edited. Setting UseAs raises change notifications for the derived visibility properties, so
' bindings re-read them even though they have no backing fields. RefundRequired works out a refund
' from DLInvoiceViewModel.Outstanding, plus this line's TransValue when an authorise screen shows
' a line with Status "P". Label and tooltip text come from XperiosLanguage, using the given
' English text as the fallback. The toolbar and label overrides add screen-specific items and
' captions on top of the base class.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.ComponentModel
Imports Tortenix.Xperios.Client.TortenixViewModels


Public Partial Class DLInvoiceLineViewModel






#Region "Foreign Key View Models"
#End Region

#Region "ViewModel Properties"



    'Properties


    Public Property PerformCalculation As Boolean


    Public ReadOnly Property RefundDue_Label() As String
        Get
            ' The lookup key is RefundRequired_Label, not the property name, so a translation is
            ' found only under that key.
            Return XperiosLanguage.GetLanguageString("RefundRequired_Label", "Refund Required : ")
        End Get
    End Property
    Public ReadOnly Property RefundDue_ToolTip() As String
        Get
            ' Shares the RefundRequired_ToolTip key with RefundRequired_ToolTip below, so a stored
            ' translation makes both show the same text. Their different defaults appear only when
            ' no translation exists.
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "If the credit reduces the nett charge to below the sum of any receipts a refund is calculated")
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
            ' Uses the shared AccountBalance key, so any translation stored under it also changes
            ' this label.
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
    ''' Starts as None, the enum's first member, until a screen assigns UseAs.
    ''' </summary>
    Private m_UseAs As UseAsEnum
    Public Property UseAs As UseAsEnum
        Get
            Return m_UseAs
        End Get
        Set(value As UseAsEnum)
            ' Notification and the per-screen side effects run only when ChangePropertyValue
            ' returns True. Assigning the current value again therefore does nothing.
            If ChangePropertyValue(Of UseAsEnum)(m_UseAs, value) Then
                RaisePropertyChanged("UseAs")
                Select Case value
                    Case UseAsEnum.DLAdjustmentAuthorise
                        ' On the authorise screen the view model's use description becomes the
                        ' localised "Authorise Credit Request" header.
                        Me.ViewModelUseDsc = XperiosLanguage.GetLanguageString("AuthoriseCreditRequest", "Authorise Credit Request")
                    Case UseAsEnum.DLCreditAdjustmentEntry
                        ' On credit adjustment entry, remission cannot be selected. No other case
                        ' sets AllowRemissionSelection back, so it keeps that value if UseAs
                        ' changes later.
                        Me.AllowRemissionSelection = False
                    Case UseAsEnum.None
                    Case UseAsEnum.GroupMembershipInvoiceLine
                    Case UseAsEnum.TuitionApplicantInvoiceLine
                    Case UseAsEnum.DLInvoiceLine
                End Select
                ' These properties are computed from UseAs, so they must be announced here or
                ' bound controls keep stale visibility.
                RaisePropertyChanged("Bursary1Select_Visible")
                RaisePropertyChanged("Bursary2Select_Visible")
                RaisePropertyChanged("Bursary1Fixed_Visible")
                RaisePropertyChanged("Bursary2Fixed_Visible")
                RaisePropertyChanged("Remission_Visible")
                RaisePropertyChanged("Discount_Visible")
            End If
        End Set
    End Property


    ''' <summary>
    ''' DLDebitAdjustmentEntry has no case in the UseAs setter. It affects only the edit permissions
    ''' and the Cost label.
    ''' </summary>
    Public Enum UseAsEnum
        None
        DLAdjustmentAuthorise
        GroupMembershipInvoiceLine
        TuitionApplicantInvoiceLine
        DLInvoiceLine
        DLCreditAdjustmentEntry
        DLDebitAdjustmentEntry
    End Enum





    Public Property LKAcademicYearViewModel As LKAcademicYearViewModel










    ''' <summary>
    ''' A subsidy value can be edited only on credit or debit adjustment entry, only when a Subsidy
    ''' is set, and only when its type code is "V".
    ''' </summary>
    Public ReadOnly Property AllowSubsidyValueEdit As Boolean
        Get
            Return (UseAs = UseAsEnum.DLCreditAdjustmentEntry Or UseAs = UseAsEnum.DLDebitAdjustmentEntry) AndAlso Subsidy IsNot Nothing AndAlso Subsidy_SubsidyType = "V"
        End Get
    End Property
    Public ReadOnly Property RefundRequired_Formatted() As String
        Get
            ' A zero refund shows as "n/a" instead of a currency amount of zero.
            If RefundRequired = Decimal.Zero Then Return "n/a"
            ' The {0:c} format uses the current culture's currency symbol and decimal places.
            Return String.Format("{0:c}", RefundRequired)
        End Get
    End Property
    Public ReadOnly Property RefundRequired_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("RefundRequired_ToolTip", "The refund which will be created when the credit is authorised")
        End Get
    End Property
    Public ReadOnly Property RefundRequired() As Decimal
        Get
            'Calculate refund required.
            Dim Balance As Decimal = DLInvoiceViewModel.Outstanding
            ' When a line with Status "P" is being authorised, its TransValue is added to the
            ' outstanding balance. For example, Outstanding -20 with TransValue 50 gives a balance
            ' of 30.
            If Status = "P" AndAlso UseAs = UseAsEnum.DLAdjustmentAuthorise Then
                Balance = Balance + TransValue
            End If

            ' A balance of zero or more means nothing is owed back, so the refund is zero. The
            ' example above (balance 30) gives 0.
            If Balance >= Decimal.Zero Then Return Decimal.Zero

            ' A negative balance becomes a positive refund. Outstanding -20 on any other screen
            ' gives a refund of 20.
            Return -Balance
        End Get
    End Property



    Public ReadOnly Property AllowRemissionValueEdit As Boolean
        Get
            ' Same rule as the subsidy edit, applied to Remission and its type code "V".
            Return (UseAs = UseAsEnum.DLCreditAdjustmentEntry Or UseAs = UseAsEnum.DLDebitAdjustmentEntry) AndAlso Remission IsNot Nothing AndAlso Remission_RemissionType = "V"
        End Get
    End Property
    Public ReadOnly Property Bursary1Select_Visible() As Boolean
        Get
            ' The selectable bursary control appears on every screen except credit adjustment
            ' entry, and only when Bursary1_Visible also allows it.
            Return UseAs <> UseAsEnum.DLCreditAdjustmentEntry AndAlso Bursary1_Visible
        End Get
    End Property

    Public ReadOnly Property Bursary1Fixed_Visible() As Boolean
        Get
            ' On credit adjustment entry, only a fixed display appears, and only when the bursary
            ' is already checked. This pairs with Bursary1Select_Visible.
            Return UseAs = UseAsEnum.DLCreditAdjustmentEntry AndAlso Bursary1_IsChecked
        End Get
    End Property

    Public ReadOnly Property Bursary2Select_Visible() As Boolean
        Get
            ' Mirrors Bursary1Select_Visible for the second bursary.
            Return UseAs <> UseAsEnum.DLCreditAdjustmentEntry AndAlso Bursary2_Visible
        End Get
    End Property

    Public ReadOnly Property Bursary2Fixed_Visible() As Boolean
        Get
            ' Mirrors Bursary1Fixed_Visible for the second bursary.
            Return UseAs = UseAsEnum.DLCreditAdjustmentEntry AndAlso Bursary2_IsChecked
        End Get
    End Property


    Private Property ApplySiblingDiscount As Boolean

    'Property to hold the Source Pupil Activity ViewModel, used to reference the Pupil Status
    Public Property SourcePupilActivityViewModel As IPupilActivityViewModel
#End Region

#Region "Calculation"


#End Region


    ' < Command Processing >



    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' Called first so the base class fills ToolBarItems. Its return value is ignored because
        ' the list is extended in place.
        MyBase.DefineMenuToolBar()

        ' The visibility lambda is stored, not run, so ShowToolBarTool is checked each time the
        ' toolbar evaluates it.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ExitWindow", .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExitWindowAdjustment", "Exit Adjustment Authorise without confirming"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Exit")})
        'ToolBarXML tool for adding a post action which is fired as a task does not work.  Hard-code it.
        Me.ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Post", .ToolBarToolTip = XperiosLanguage.GetLanguageString("PostAdjustment", "Post Transaction"), .ToolBarItemVisibleAction = Function() ShowToolBarTool("Post")})

        ' Returns the same list the base call filled, with the two items added at its end.
        Return ToolBarItems
    End Function


#Region "Property Label Overrides"

    ''' <summary>
    ''' Returns True once FormattedValue holds an override caption. False leaves the ByRef value
    ''' unchanged, so the caller keeps its own caption.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "TransDate"
                FormattedValue = XperiosLanguage.GetLanguageString("Date_Label", "Date : ")
                Return True
            Case "AdjReason"
                FormattedValue = XperiosLanguage.GetLanguageString("AdjReason", "Requested Reason : ")
                Return True
            ' This property name contains a space, so it matches only a caller that passes exactly
            ' "Enter AdjReason".
            Case "Enter AdjReason"
                FormattedValue = XperiosLanguage.GetLanguageString("Enter AdjReason", "Reason provided for the credit request")
                Return True
            Case "Narrative"
                FormattedValue = XperiosLanguage.GetLanguageString("Narrative", "Invoice Narrative : ")
                Return True
            Case "Cost"
                ' The Cost caption depends on UseAs. None, DLInvoiceLine and DLAdjustmentAuthorise
                ' fall through to False and keep the default caption.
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
                ' Unlike the other cases, this caption is a fixed string and is not looked up
                ' through XperiosLanguage.
                FormattedValue = "Ledger Code Ref"
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region


End Class
