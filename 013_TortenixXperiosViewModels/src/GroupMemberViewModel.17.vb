' Exposes read-only display data for one invoice line, reached through
' Term1InvoiceLineID_DLInvoiceLineLK, so a view can bind each column's value, caption, visibility
' and, for amounts and the source code, a formatted string. Every getter asks a user hook first
' (UserCodeCheckVisibility, UserGetLabelDsc or UserGetFormattedValue) and uses its own default
' only when the hook declines. Value getters read the lookup with a null-conditional and coalesce
' to 0, Guid.Empty or byte 0, so a missing line reads like a zero line. Visibility getters call
' their value getter, and in View mode they hide zero or empty fields. In design mode the value
' getters return fixed sample values and never touch the lookup.
Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel


#Region "Term1InvoiceLineID_ DiscountCodeAmt"
    ''' <summary>
    ''' Three-way visibility rule, repeated for every field below: Hide gives False, Show gives
    ''' True, and Notspecified falls back to this property's own view-mode rule. The value property
    ''' it compares against is not declared in this file, so only the comparison with 0 is defined
    ''' here.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            ' The string key is the property name without the _Visible suffix, and a user hook
            ' matches on that key; renaming the property without renaming the key silently
            ' detaches any hook.
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' No override was given, so the field shows unless the form is in View mode with a
                ' zero amount; for example 0 in View mode hides it, while 0 in any other mode
                ' still shows it so it can be entered.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Select Case on a Boolean comparison acts as an If/Else: True (amount
                            ' is exactly 0) hides the field and False shows it. Negative amounts
                            ' are non-zero and therefore visible.
                            Select Case Term1InvoiceLineID_DiscountCodeAmt = 0
                                Case True
                                    Return False
                                Case False
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled ones hides the field, so a new
                ' CheckVisibilityEnum member defaults to hidden until it is handled here.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Term1InvoiceLineID_DiscountDsc"
''' <summary>
''' Binds this property to column DiscountDsc of tblDLInvoiceLine with a declared MaxLength of 255;
''' the property itself is read-only, so the length is metadata for whatever editor consumes the
''' attribute.
''' </summary>
<VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc As String
        Get
            ' In design mode a literal sample text is returned so the designer shows something
            ' non-empty, which also keeps the View-mode visibility check from hiding it.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"

            ' Returns Nothing, not an empty string, when the lookup is missing; callers that
            ' concatenate or measure the result must allow for Nothing.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' Caption resolution: a user-supplied label wins; only when UserGetLabelDsc returns False is
    ''' the language lookup called, with a key and a readable caption.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim sLabelDesc As String = ""
            ' sLabelDesc starts as an empty string, so if the hook returns True without filling it
            ' the caption is empty rather than falling back.
            If UserGetLabelDsc("Term1InvoiceLineID_DiscountDsc", sLabelDesc) = False Then
                sLabelDesc = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return sLabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the amount fields, but the View-mode test is on text emptiness
    ''' instead of a zero amount.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' In Visual Basic string comparison treats Nothing as equal to "", so
                            ' a missing lookup (which yields Nothing) also matches Case "" and
                            ' hides the field in View mode; a value of only spaces is not "" and
                            ' stays visible.
                            Select Case Term1InvoiceLineID_DiscountDsc
                                Case ""
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Term1InvoiceLineID_SiblingDiscount"
    ''' <summary>
    ''' Decimal column of tblDLInvoiceLine; in design mode it returns 1, so the View-mode rule below
    ''' sees a non-zero amount and keeps the field visible in the designer.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            ' The null-conditional yields a nullable Decimal; If(...,0D) turns a missing lookup
            ' into 0, so a missing line and a real zero discount look the same to every caller.
            Return If(Term1InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for display: a user hook may supply the string; otherwise the value is
    ''' rendered with the "c" currency format of the current culture, for example 12.5 becomes
    ''' "$12.50" under en-US and "£12.50" under en-GB.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Formatted As String
Get
Dim sFormatValue As String = ""
' When the hook returns True, whatever sFormatValue holds afterwards is returned, which is an
' empty string unless the hook filled it.
If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscount", sFormatValue) = False Then
	' String.Format without a format provider uses the thread's current culture, so the symbol,
	' separators and negative pattern change with the user's culture settings.
	sFormatValue = String.Format("{0:c}", Term1InvoiceLineID_SiblingDiscount)
End If
Return sFormatValue
End Get
End Property

    ''' <summary>
    ''' Same caption pattern as the other fields; the hook key matches the property name so one hook
    ''' can serve value, label, format and visibility by a shared prefix.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim sLabelDesc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscount", sLabelDesc) = False Then
                sLabelDesc = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return sLabelDesc
        End Get
    End Property

    ''' <summary>
    ''' A zero sibling discount, or a missing invoice line which reads as 0, hides this field in
    ''' View mode; any other mode shows it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Exact comparison with 0 on a Decimal: 0.00 equals 0, while a small
                            ' value such as 0.01 is non-zero and shows.
                            Select Case Term1InvoiceLineID_SiblingDiscount = 0
                                Case True
                                    Return False
                                Case False
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Term1InvoiceLineID_MultiDiscount"
    ''' <summary>
    ''' Another Decimal column of tblDLInvoiceLine following the same read, format, label and
    ''' visibility pattern as SiblingDiscount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            ' Missing lookup becomes 0D; in design mode the earlier return of 1 skips this line
            ' entirely.
            Return If(Term1InvoiceLineID_DLInvoiceLineLK?.MultiDiscount, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Formatting depends on the value getter, so in design mode the designer shows 1 rendered as
    ''' currency.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Formatted As String
Get
Dim sFormatValue As String = ""
If UserGetFormattedValue("Term1InvoiceLineID_MultiDiscount", sFormatValue) = False Then
	' Currency formatting rounds to the culture's currency decimal digits for display only; the
	' underlying Decimal is unchanged, so 3.456 shows as "$3.46" under en-US while comparisons
	' still use 3.456.
	sFormatValue = String.Format("{0:c}", Term1InvoiceLineID_MultiDiscount)
End If
Return sFormatValue
End Get
End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim sLabelDesc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscount", sLabelDesc) = False Then
                sLabelDesc = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return sLabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for this field reads the value getter each time it is evaluated, so it always
    ''' reflects the current lookup rather than a cached result.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A MultiDiscount of 0 in View mode gives True here and the field is
                            ' hidden.
                            Select Case Term1InvoiceLineID_MultiDiscount = 0
                                Case True
                                    Return False
                                Case False
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Term1InvoiceLineID_Discount"
    ''' <summary>
    ''' Decimal column Discount of tblDLInvoiceLine; value, formatted text, caption and visibility
    ''' are each separate read-only properties keyed by the same name.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term1InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            ' Coalescing to 0D means a line that has not loaded yet renders as a zero currency
            ' amount instead of failing.
            Return If(Term1InvoiceLineID_DLInvoiceLineLK?.Discount, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Hook key "Term1InvoiceLineID_Discount" is shared with the label and visibility getters,
    ''' distinguished only by which hook method receives it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Formatted As String
Get
Dim sFormatValue As String = ""
If UserGetFormattedValue("Term1InvoiceLineID_Discount", sFormatValue) = False Then
	' For example a discount of 0 formats as a zero currency string under the default, even though
	' the visibility rule would hide it in View mode.
	sFormatValue = String.Format("{0:c}", Term1InvoiceLineID_Discount)
End If
Return sFormatValue
End Get
End Property

    Public ReadOnly Property Term1InvoiceLineID_Discount_Label As String
        Get
            Dim sLabelDesc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Discount", sLabelDesc) = False Then
                ' Here the key and the readable caption are the same word, unlike the two-word
                ' captions used for the other fields.
                sLabelDesc = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return sLabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Visible in every mode except View, where a Discount of exactly 0 hides it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            Select Case Term1InvoiceLineID_Discount = 0
                                Case True
                                    Return False
                                Case False
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Term1InvoiceLineID_DeliveryCharge"
    ''' <summary>
    ''' Decimal column DeliveryCharge of tblDLInvoiceLine, handled with the same pattern as the
    ''' discount fields.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            ' A missing lookup gives 0D, which hides this field in View mode through the
            ' visibility rule below.
            Return If(Term1InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Currency rendering of the delivery charge; a hook returning True bypasses the culture
    ''' formatting completely.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Formatted As String
Get
Dim sFormatValue As String = ""
If UserGetFormattedValue("Term1InvoiceLineID_DeliveryCharge", sFormatValue) = False Then
	sFormatValue = String.Format("{0:c}", Term1InvoiceLineID_DeliveryCharge)
End If
Return sFormatValue
End Get
End Property

    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim sLabelDesc As String = ""
            ' Hook first, language lookup second, exactly as in the other caption getters.
            If UserGetLabelDsc("Term1InvoiceLineID_DeliveryCharge", sLabelDesc) = False Then
                sLabelDesc = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return sLabelDesc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Delivery charge of 0 in View mode gives True here, so the field is
                            ' hidden; any non-zero charge, positive or negative, shows.
                            Select Case Term1InvoiceLineID_DeliveryCharge = 0
                                Case True
                                    Return False
                                Case False
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Term1InvoiceLineID_GoodsValue"
    ''' <summary>
    ''' Decimal column GoodsValue of tblDLInvoiceLine, read through the same lookup object as the
    ''' other invoice-line fields.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            ' Every value getter here goes through the same lookup object, so a single missing
            ' lookup makes all of them return their defaults together.
            Return If(Term1InvoiceLineID_DLInvoiceLineLK?.GoodsValue, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Same currency format as the other amounts; to change how every amount looks, each Formatted
    ''' getter must be changed or a single UserGetFormattedValue hook supplied.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Formatted As String
Get
Dim sFormatValue As String = ""
If UserGetFormattedValue("Term1InvoiceLineID_GoodsValue", sFormatValue) = False Then
	sFormatValue = String.Format("{0:c}", Term1InvoiceLineID_GoodsValue)
End If
Return sFormatValue
End Get
End Property

    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Label As String
        Get
            Dim sLabelDesc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_GoodsValue", sLabelDesc) = False Then
                ' Key "GoodsValue" with caption "Goods Value" is the text used when no user label
                ' is supplied.
                sLabelDesc = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return sLabelDesc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Goods value of 0 in View mode hides the field; outside View mode it
                            ' is always shown.
                            Select Case Term1InvoiceLineID_GoodsValue = 0
                                Case True
                                    Return False
                                Case False
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Term1InvoiceLineID_VATValue"
    ''' <summary>
    ''' Decimal column VATValue of tblDLInvoiceLine, same pattern as the other amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term1InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1

            ' Missing lookup becomes 0D here as well.
            Return If(Term1InvoiceLineID_DLInvoiceLineLK?.VATValue, 0D)
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATValue_Formatted As String
Get
Dim sFormatValue As String = ""
If UserGetFormattedValue("Term1InvoiceLineID_VATValue", sFormatValue) = False Then
	' Currency format applies to VAT the same way as to goods and discounts, using the current
	' culture.
	sFormatValue = String.Format("{0:c}", Term1InvoiceLineID_VATValue)
End If
Return sFormatValue
End Get
End Property

    Public ReadOnly Property Term1InvoiceLineID_VATValue_Label As String
        Get
            Dim sLabelDesc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_VATValue", sLabelDesc) = False Then
                ' Unlike the other fields, the readable caption here is the key text itself, so
                ' without a translation or hook the caption shows "VATValue".
                sLabelDesc = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return sLabelDesc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' VAT of 0 in View mode hides the field.
                            Select Case Term1InvoiceLineID_VATValue = 0
                                Case True
                                    Return False
                                Case False
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Term1InvoiceLineID_Narrative"
''' <summary>
''' String column Narrative of tblDLInvoiceLine with a declared MaxLength of 1000, the longest text
''' field in this file.
''' </summary>
<VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term1InvoiceLineID_Narrative As String
        Get
            ' Design-mode placeholder text keeps the field visible and non-empty in the designer.
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"

            ' Returns Nothing for a missing lookup; there is no coalescing for strings as there is
            ' for the amounts.
            Return Term1InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property

    ''' <summary>
    ''' Caption getter for the narrative, using the shared hook-then-language pattern.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Label As String
        Get
            Dim sLabelDesc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Narrative", sLabelDesc) = False Then
                sLabelDesc = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return sLabelDesc
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' As with DiscountDsc, both Nothing and "" match Case "" in Visual
                            ' Basic, so a missing or empty narrative is hidden in View mode.
                            Select Case Term1InvoiceLineID_Narrative
                                Case ""
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Term1InvoiceLineID_LedgerCode"
    ''' <summary>
    ''' Guid column LedgerCode of tblDLInvoiceLine; it has no Formatted getter, so the raw Guid is
    ''' all this file offers for display.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode As Guid
        Get
            ' In design mode a fixed parsed Guid is returned without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A missing lookup yields Guid.Empty through the coalesce.
            Return If(Term1InvoiceLineID_DLInvoiceLineLK?.LedgerCode, Guid.Empty)
        End Get
    End Property

    ''' <summary>
    ''' Caption getter for the ledger code, same hook-then-language order.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Label As String
        Get
            Dim sLabelDesc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_LedgerCode", sLabelDesc) = False Then
                sLabelDesc = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return sLabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Unlike the amount and text fields, the View-mode rule never hides this Guid field, so an
    ''' empty Guid is still shown when no hook intervenes.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Select with only Case Else returns True for every ViewMode value; the
                    ' structure matches the other getters, but the mode has no effect here.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Term1InvoiceLineID_ServiceType"
    ''' <summary>
    ''' Guid column ServiceType of tblDLInvoiceLine, handled exactly like LedgerCode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Missing lookup yields Guid.Empty.
            Return If(Term1InvoiceLineID_DLInvoiceLineLK?.ServiceType, Guid.Empty)
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Label As String
        Get
            Dim sLabelDesc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_ServiceType", sLabelDesc) = False Then
                sLabelDesc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return sLabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless a user hook returns Hide or an unhandled enum value.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else exists, so ViewMode does not change the result.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region


#Region "Term1InvoiceLineID_SourceType"
    ''' <summary>
    ''' Byte column SourceType of tblDLInvoiceLine, a numeric code that the Formatted getter below
    ''' turns into a readable name.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term1InvoiceLineID_SourceType As Byte
        Get
            ' Design mode returns 0, which the formatter maps to "Manual", so the designer shows
            ' that name.
            If Bootstrapper.IsDesignMode Then Return 0

            ' CByte(0) keeps the If operator typed as Byte; a missing lookup therefore also reads
            ' as 0 and formats as "Manual", the same as a real manual line.
            Return If(Term1InvoiceLineID_DLInvoiceLineLK?.SourceType, CByte(0))
        End Get
    End Property

    ''' <summary>
    ''' Maps each known source code to a fixed English name unless a user hook supplies the text;
    ''' these names do not go through XperiosLanguage, so they are not translated here.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Formatted As String
Get
Dim sFormatValue As String = ""
' A hook returning True replaces the whole mapping, including the text for unknown codes.
If UserGetFormattedValue("Term1InvoiceLineID_SourceType", sFormatValue) = False Then
	' Cases are listed in text order, not numeric order, but each value is distinct so the order
	' does not change the result; for example a code of 12 matches only "Event Charge".
	Select Case Term1InvoiceLineID_SourceType
		Case 0 : sFormatValue = "Manual"
		Case 1 : sFormatValue = "Tuition Charge"
		Case 11 : sFormatValue = "Audition"
		Case 12 : sFormatValue = "Event Charge"
		Case 13 : sFormatValue = "Study Charge"
		Case 15 : sFormatValue = "Exam Session Charge"
		Case 16 : sFormatValue = "Group Membership Extra"
		Case 17 : sFormatValue = "Event Extra"
		Case 18 : sFormatValue = "Exam Session Accompanist"
		Case 19 : sFormatValue = "Delivery Charge"
		' Codes 0 to 6 and 11 to 13 and 15 to 21 are mapped; 7, 8, 9, 10 and 14, and anything
		' above 21, fall through to the empty string.
		Case 2 : sFormatValue = "Group Membership"
		Case 20 : sFormatValue = "Exam Certificate Cost"
		Case 21 : sFormatValue = "Resource Purchase"
		Case 3 : sFormatValue = "Hire Charge"
		Case 4 : sFormatValue = "School Contract"
		Case 5 : sFormatValue = "Tuition Subsidy"
		Case 6 : sFormatValue = "Hire Subsidy"
		' An unmapped code formats as an empty string rather than its number, so an unknown code
		' shows as a blank cell.
		Case Else : sFormatValue = ""
	End Select
End If
Return sFormatValue
End Get
End Property

    ''' <summary>
    ''' Caption getter for the source code, same hook-then-language order.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Label As String
        Get
            Dim sLabelDesc As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SourceType", sLabelDesc) = False Then
                sLabelDesc = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return sLabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the source code field as a whole; it ignores both the value and the view mode
    ''' under Notspecified.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Case Else exists, so every view mode shows the field when the hook has
                    ' no opinion.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for code 0; the key appends the option name without spaces to the
    ''' field name, so a hook can hide individual choices of the source code list.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook the option is shown; these per-option getters have no view-mode
                    ' or value rule at all.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for code 1, same pattern: only a hook returning Hide or an unhandled
    ''' enum value hides it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionCharge")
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
    ''' Per-option visibility for code 11, keyed "Term1InvoiceLineID_SourceType_Audition".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Audition")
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
    ''' Per-option visibility for code 12; the key drops the space from the name shown by the
    ''' formatter.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventCharge")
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
    ''' Per-option visibility for code 13.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_StudyCharge")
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
    ''' Per-option visibility for code 15.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionCharge")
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
    ''' Per-option visibility for code 16.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembershipExtra")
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
    ''' Per-option visibility for code 17.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventExtra")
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
    ''' Per-option visibility for code 18.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionAccompanist")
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
    ''' Per-option visibility for code 19; its key differs from the DeliveryCharge amount key by the
    ''' SourceType_ segment, so hooks for the two do not collide.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_DeliveryCharge")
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
    ''' Per-option visibility for code 2.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembership")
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
    ''' Per-option visibility for code 20.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamCertificateCost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamCertificateCost")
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
    ''' Per-option visibility for code 21, the highest code the formatter maps.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ResourcePurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ResourcePurchase")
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
    ''' Per-option visibility for code 3.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireCharge")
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
    ''' Per-option visibility for code 4.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_SchoolContract")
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
    ''' Per-option visibility for code 5.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionSubsidy")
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
    ''' Per-option visibility for code 6; codes with no name in the formatter have no per-option
    ''' getter here either.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireSubsidy")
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
#End Region


End Class
