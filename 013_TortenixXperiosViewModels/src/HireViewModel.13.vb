' Exposes, as read-only properties, the fields of the term 2 invoice line reached through
' Term2InvoiceLineID_DLInvoiceLineLK: discount code and amounts, delivery charge, goods and VAT
' values, narrative, ledger code, service type and source type. Each field follows the same
' pattern. A value property reads the lookup, or returns fixed sample values in design mode.
' Optional _Formatted and _Label properties and a _Visible property build on that value property.
' Formatting, labels and visibility first ask a user-code hook keyed by a string that repeats the
' property name, and fall back to built-in behaviour only when the hook declines. Renaming a
' property without its key string changes the key the hook sees.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports HtmlAgilityPack

Partial Public Class HireViewModel

#Region "Term 2 Invoice Line"

    ''' <summary>
    ''' The discount code is a nullable Guid. The null-conditional read yields Nothing when the
    ''' lookup object is Nothing, and the Visible property below tests for that with Is Nothing
    ''' rather than comparing to a value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID As Guid?
        Get
            ' Design mode is checked first, so the designer never touches the lookup and gets a
            ' fixed Guid literal instead.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property

    ''' <summary>
    ''' A hook-supplied label is used as it stands. Otherwise the label is read from the language
    ''' table by column name, with English fallback text.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim lbl = ""
            ' UserGetLabelDsc fills lbl only when it returns True. On False, GetLanguageString is
            ' keyed by the bare column name "DiscountCodeID" with "Discount Code ID" as the
            ' default text.
            If UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeID", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' The visibility decision has three tiers: an explicit Hide or Show from the user-code hook
    ''' wins outright; with no preference, the view mode decides; in Details mode an empty value
    ''' hides the field.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified means the hook left the decision to the generated rule, so the
                ' result depends on ViewMode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            ' In Details mode an invoice line with no discount code, or no loaded
                            ' lookup at all, hides the field so read-only pages skip empty rows.
                            If Term2InvoiceLineID_DiscountCodeID Is Nothing Then
                                Return False
                            End If
                            Return True
                        ' Every view mode other than Details shows the field even when it is
                        ' empty.
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value other than Hide, Show or Notspecified;
            ' such a result hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The amount comes straight from the lookup's DiscountCodeAmt. Design mode returns 1 so
    ''' currency formatting has something to render.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
        End Get
    End Property

    ''' <summary>
    ''' A hook-supplied string replaces the default formatting entirely. Otherwise the amount is
    ''' formatted as currency.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Formatted() As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("Term2InvoiceLineID_DiscountCodeAmt", formatted) = False Then
                ' The "c" format uses the current culture, so 1234.5 becomes "£1,234.50" under
                ' en-GB and "$1,234.50" under en-US, with the culture's default two decimals.
                formatted = String.Format("{0:c}", Term2InvoiceLineID_DiscountCodeAmt)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeAmt", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Same three-tier rule as the discount code, but in Details mode the test is numeric zero.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            ' Decimal equality is numeric, so 0 and 0.00 both count as zero. A
                            ' discount of 0.01 is shown.
                            If Term2InvoiceLineID_DiscountCodeAmt = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records table tblDLInvoiceLine, column DiscountDsc and a maximum length of 255
    ''' for the editor.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            End If
            ' The null-conditional operator returns Nothing when the lookup is missing, so the
            ' description can be Nothing as well as empty.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_DiscountDsc", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            ' VB string equality treats Nothing as equal to "". A missing lookup
                            ' and an empty description therefore both hide the field in Details
                            ' mode.
                            If Term2InvoiceLineID_DiscountDsc = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The sibling discount has the same shape as DiscountCodeAmt: a Decimal from the lookup, with
    ''' 1 in design mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property

    ''' <summary>
    ''' The hook key here is "Term2InvoiceLineID_SiblingDiscount"; without a hook result the value
    ''' is formatted as currency.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Formatted() As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscount", formatted) = False Then
                formatted = String.Format("{0:c}", Term2InvoiceLineID_SiblingDiscount)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscount", lbl) = False Then
                ' The language key is the column name "SiblingDiscount", shared with any other
                ' property that uses the same column key.
                lbl = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            ' A zero sibling discount is hidden in Details mode, so a line with no
                            ' sibling reduction shows no sibling row.
                            If Term2InvoiceLineID_SiblingDiscount = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Multi discount is read from the lookup's MultiDiscount column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Formatted() As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("Term2InvoiceLineID_MultiDiscount", formatted) = False Then
                ' Currency formatting applies only when UserGetFormattedValue returns False.
                formatted = String.Format("{0:c}", Term2InvoiceLineID_MultiDiscount)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_MultiDiscount", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            ' A zero multi discount hides the field in Details mode only; edit and
                            ' other modes still show it.
                            If Term2InvoiceLineID_MultiDiscount = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Discount is read from the lookup's Discount column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term2InvoiceLineID_Discount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Discount_Formatted() As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("Term2InvoiceLineID_Discount", formatted) = False Then
                formatted = String.Format("{0:c}", Term2InvoiceLineID_Discount)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Discount_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Discount", lbl) = False Then
                ' Key and default text are both "Discount". That is the same default text as
                ' DiscountDsc's label, so the two labels read alike unless the language table or
                ' the hook tells them apart.
                lbl = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            ' A zero discount is hidden in Details mode.
                            If Term2InvoiceLineID_Discount = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The delivery charge is read from the lookup's DeliveryCharge column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Formatted() As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("Term2InvoiceLineID_DeliveryCharge", formatted) = False Then
                ' Formats as currency, so a charge of 5 shows as "£5.00" under en-GB.
                formatted = String.Format("{0:c}", Term2InvoiceLineID_DeliveryCharge)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_DeliveryCharge", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            ' A line with no delivery charge hides this field in Details mode.
                            If Term2InvoiceLineID_DeliveryCharge = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The goods value is read from the lookup's GoodsValue column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Formatted() As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("Term2InvoiceLineID_GoodsValue", formatted) = False Then
                formatted = String.Format("{0:c}", Term2InvoiceLineID_GoodsValue)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_GoodsValue", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            ' A goods value of zero hides the field in Details mode, even on a
                            ' line that carries only VAT or a charge.
                            If Term2InvoiceLineID_GoodsValue = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VAT value is read from the lookup's VATValue column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term2InvoiceLineID_VATValue() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATValue_Formatted() As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("Term2InvoiceLineID_VATValue", formatted) = False Then
                formatted = String.Format("{0:c}", Term2InvoiceLineID_VATValue)
            End If
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATValue_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_VATValue", lbl) = False Then
                ' The default text "VATValue" has no space, unlike the other defaults, and appears
                ' as written when the language table has no entry for the key.
                lbl = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            ' Zero VAT hides the field in Details mode, so zero-rated lines show
                            ' no VAT row.
                            If Term2InvoiceLineID_VATValue = 0 Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute allows up to 1000 characters here, longer than the 255 allowed for
    ''' DiscountDsc.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term2InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Narrative_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_Narrative", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return lbl
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            ' As with DiscountDsc, Nothing and "" compare equal, so a missing
                            ' narrative or a missing lookup hides the field in Details mode.
                            If Term2InvoiceLineID_Narrative = "" Then
                                Return False
                            End If
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' LedgerCode is declared as a non-nullable Guid, unlike DiscountCodeID.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.LedgerCode
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_LedgerCode", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' There is no emptiness test: both view-mode branches return True. Unless the hook says Hide,
    ''' the ledger code is always shown.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' ServiceType is a non-nullable Guid read from the lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term2InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.ServiceType
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_ServiceType", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' As with LedgerCode, Notspecified always shows the field whatever the view mode or value.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' SourceType is a Byte code. Design mode returns 0, which the formatter below renders as
    ''' "Manual".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term2InvoiceLineID_SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            Return Term2InvoiceLineID_DLInvoiceLineLK?.SourceType
        End Get
    End Property

    ''' <summary>
    ''' A hook result wins. Otherwise each numeric code maps to a fixed English name; these names
    ''' are not passed through the language table.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Formatted() As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("Term2InvoiceLineID_SourceType", formatted) = False Then
                ' Select Case compares the Byte numerically, so the text-like order of the cases
                ' (1, 11, 12, … 2, 20) has no effect. For example, 19 returns "Delivery Charge"
                ' and 3 returns "Hire Charge".
                Select Case Term2InvoiceLineID_SourceType
                    Case 0
                        Return "Manual"
                    Case 1
                        Return "Tuition Charge"
                    Case 11
                        Return "Audition"
                    Case 12
                        Return "Event Charge"
                    Case 13
                        Return "Study Charge"
                    Case 15
                        Return "Exam Session Charge"
                    Case 16
                        Return "Group Membership Extra"
                    Case 17
                        Return "Event Extra"
                    Case 18
                        Return "Exam Session Accompanist"
                    Case 19
                        Return "Delivery Charge"
                    Case 2
                        Return "Group Membership"
                    Case 20
                        Return "Exam Certificate Cost"
                    Case 21
                        Return "Resource Purchase"
                    Case 3
                        Return "Hire Charge"
                    Case 4
                        Return "School Contract"
                    Case 5
                        Return "Tuition Subsidy"
                    Case 6
                        Return "Hire Subsidy"
                End Select
                ' Codes with no case return an empty string: 7 to 10, 14, and anything above 21.
                Return ""
            End If
            ' Only reached when the hook returned True, so formatted holds the hook's text.
            Return formatted
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_Label As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("Term2InvoiceLineID_SourceType", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Like LedgerCode, an unspecified hook result always shows the source type, with no value
    ''' check.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ModelViewMode.Details
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The per-option visibility properties ignore ViewMode and the current value. Each one only
    ''' lets the hook hide or show a single source type option by its key; this one is code 0,
    ''' "Manual".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True

            End Select
            ' Only a hook result outside the three handled values reaches here.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The option for code 1, "Tuition Charge", is shown unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The option for code 11, "Audition".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The option for code 12, "Event Charge".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The option for code 13, "Study Charge".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The option for code 15, "Exam Session Charge".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The option for code 16, "Group Membership Extra".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The option for code 17, "Event Extra".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The option for code 18, "Exam Session Accompanist".
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The option for code 19, "Delivery Charge". It uses a different hook key from the
    ''' DeliveryCharge amount field, so each can be hidden on its own.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The option for code 2, "Group Membership". It follows the same Hide, Show, otherwise show
    ''' rule as the other options.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

End Class
