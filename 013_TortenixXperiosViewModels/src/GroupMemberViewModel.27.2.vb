' Exposes the fields of one invoice line as read-only properties on the group member view model.
' Each value getter reads Term3InvoiceLineID_DLInvoiceLineLK again on every call, returns fixed
' values in design mode, and falls back to 0 or Nothing when no line is found. Most fields also
' have a Label, which comes from the label hook or the language lookup, and a Visible property.
' Visible combines the UserCodeCheckVisibility result for the field's key with ViewMode and, for
' some fields, the field's own value. The currency amounts and the source type also have a
' Formatted property. Label, Formatted and Visible all call the value getter, so they always
' reflect the same line as the value.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.TortenixXperiosEnums

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel


#Region "Term3InvoiceLine"

#Region "Properties"

#Region "Term3InvoiceLine/MultiDiscountValue"
    ''' <summary>
    ''' Visibility of the MultiDiscountValue field, keyed by the string
    ''' "Term3InvoiceLineID_MultiDiscountValue". Only the DynamicallyHide branch looks at the data.
    ''' The allways and neverr results give a fixed answer without reading any value.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            ' The hook result picks one of three branches. A result of allways returns False and a
            ' result of neverr returns True, so the hook can override the value-based rule in
            ' either direction.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    ' Only continuous forms hide the field by its value. Single forms and
                    ' datasheets always show it under DynamicallyHide, even when the value is 0.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.continuous_form Then
                        ' A zero value hides the field in continuous forms. Because a missing
                        ' invoice line is read as 0, that case also hides it.
                        If Term3InvoiceLineID_MultiDiscountValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any other result from the visibility check falls through to here and hides the
            ' field.
            Return False
        End Get
    End Property


#End Region
#Region "Term3InvoiceLine/MultiDiscount"
    ''' <summary>
    ''' The attribute pairs this property with table "tblDLInvoiceLine" and column "MultiDiscount".
    ''' The other value properties in this file carry the same kind of pairing for their own
    ''' columns.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount As Decimal
        Get
            ' In design mode the invoice line is never read. A constant is returned so forms can
            ' be laid out without loading data.
            If Bootstrapper.IsDesignMode Then
                ' Because 1 is not zero, in design mode the Visible property under DynamicallyHide
                ' shows the field in continuous forms. Formatted renders it as, for example,
                ' "£1.00" under en-GB.
                Return CDec(1)
            Else
                ' The lookup is read again on every call and not cached, so the value follows
                ' whatever invoice line the lookup currently gives.
                Dim dl = Term3InvoiceLineID_DLInvoiceLineLK
                ' With no invoice line the amount reads as 0. The Formatted property then shows a
                ' zero currency amount, and the Visible property hides it in continuous forms.
                If dl Is Nothing Then Return 0
                ' The stored amount is passed through unchanged. Visible only tests for exactly 0,
                ' so a negative amount stays visible in continuous forms.
                Return dl.MultiDiscount
            End If

        End Get
    End Property
    ''' <summary>
    ''' Display text for the multi discount. The UserGetFormattedValue hook is asked first, and the
    ''' culture currency format is only a fallback.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Formatted As String
        Get
            ' ret1 starts as "". If the hook reports True, whatever ret1 holds after the call is
            ' returned, which is "" unless the hook wrote to it.
            Dim ret1 As String = ""
            ' The "c" format uses the current culture's currency pattern. For example, 12.5 gives
            ' "£12.50" under en-GB and "$12.50" under en-US.
            If UserGetFormattedValue("Term3InvoiceLineID_MultiDiscount", ret1) = False Then ret1 = $"{Term3InvoiceLineID_MultiDiscount:c}"
            ' The culture format rounds to the currency's decimal places. For example, 12.349
            ' shows as "£12.35" under en-GB, while the underlying Decimal keeps its full
            ' precision.
            Return ret1
        End Get
    End Property
    ''' <summary>
    ''' Caption for the multi discount field. The language key "MultiDiscount" differs from the
    ''' visibility and format key "Term3InvoiceLineID_MultiDiscount", so changing one does not
    ''' affect the other.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim ret1 As String = ""
            ' A label supplied by the hook takes priority. Otherwise the text comes from the
            ' language lookup by key, with the second argument as the default caption.
            If UserGetLabelDsc("Term3InvoiceLineID_MultiDiscount", ret1) = False Then ret1 = Xperios.ViewModels.XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            Return ret1
        End Get
    End Property

    ''' <summary>
    ''' Same three-way rule as the MultiDiscountValue visibility, but it tests this property's
    ''' amount. For example, 0.00 hides the field in continuous forms and 0.01 shows it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            ' The key passed here must match the one given to UserGetFormattedValue and
            ' UserGetLabelDsc, so the hook can treat all three consistently.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.continuous_form Then
                        If Term3InvoiceLineID_MultiDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns a value other than the three handled cases. The
            ' field is then hidden.
            Return False
        End Get
    End Property


#End Region
#Region "Term3InvoiceLine/Discount"
    ''' <summary>
    ''' Discount amount of the current invoice line, with the same design-mode and missing-line
    ''' rules as the multi discount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term3InvoiceLineID_Discount As Decimal
        Get
            ' Design mode returns 1 without touching the lookup, so the Visible and Formatted
            ' properties work without any data loaded.
            If Bootstrapper.IsDesignMode Then
                Return CDec(1)
            Else
                ' The lookup is read into a local once, so the null test and the member read below
                ' use the same object even if the lookup could change between reads.
                Dim dl = Term3InvoiceLineID_DLInvoiceLineLK
                If dl Is Nothing Then Return 0
                ' Any nonzero discount, positive or negative, keeps the field visible in
                ' continuous forms.
                Return dl.Discount
            End If

        End Get
    End Property
    ''' <summary>
    ''' Display text for the discount. For example, 2.5 gives "£2.50" under en-GB unless the hook
    ''' supplies its own text.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Discount_Formatted As String
        Get
            Dim ret1 As String = ""
            ' The hook is tried first, and the culture currency format is used only when the hook
            ' reports False.
            If UserGetFormattedValue("Term3InvoiceLineID_Discount", ret1) = False Then ret1 = $"{Term3InvoiceLineID_Discount:c}"
            Return ret1
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Discount_Label As String
        Get
            Dim ret1 As String = ""
            ' The language key and the default caption are both "Discount", so the default text is
            ' "Discount" when the language lookup has no entry for the key.
            If UserGetLabelDsc("Term3InvoiceLineID_Discount", ret1) = False Then ret1 = Xperios.ViewModels.XperiosLanguage.GetLanguageString("Discount", "Discount")
            Return ret1
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the discount. The hook result decides first, and only DynamicallyHide in a
    ''' continuous form looks at the amount.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.continuous_form Then
                        ' A zero discount hides the field in continuous forms, the same as a
                        ' missing invoice line.
                        If Term3InvoiceLineID_Discount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any hook result other than the three handled ones hides the discount.
            Return False
        End Get
    End Property


#End Region
#Region "Term3InvoiceLine/GoodsValue"
    ''' <summary>
    ''' Goods value of the current invoice line, read through the same lookup as the other amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term3InvoiceLineID_GoodsValue As Decimal
        Get
            ' In design mode 1 is returned, so the Goods Value field is laid out as visible and
            ' formatted.
            If Bootstrapper.IsDesignMode Then
                Return CDec(1)
            Else
                Dim dl = Term3InvoiceLineID_DLInvoiceLineLK
                If dl Is Nothing Then Return 0
                ' The stored goods value is returned as is. This getter does no calculation from
                ' the discount or VAT fields.
                Return dl.GoodsValue
            End If

        End Get
    End Property
    ''' <summary>
    ''' Display text for the goods value, with the hook first and the culture currency format as the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim ret1 As String = ""
            ' The fallback calls the value getter, so a missing invoice line is shown as the zero
            ' currency amount, such as "£0.00" under en-GB.
            If UserGetFormattedValue("Term3InvoiceLineID_GoodsValue", ret1) = False Then ret1 = $"{Term3InvoiceLineID_GoodsValue:c}"
            Return ret1
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Label As String
        Get
            Dim ret1 As String = ""
            ' With no hook label, the text comes from key "GoodsValue", or "Goods Value" if the
            ' key has no entry.
            If UserGetLabelDsc("Term3InvoiceLineID_GoodsValue", ret1) = False Then ret1 = Xperios.ViewModels.XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            Return ret1
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the goods value. It is hidden by value only under DynamicallyHide in a
    ''' continuous form.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.continuous_form Then
                        ' A goods value of 0 hides the field in continuous forms. Other view modes
                        ' show it.
                        If Term3InvoiceLineID_GoodsValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Unhandled hook results hide the goods value.
            Return False
        End Get
    End Property


#End Region
#Region "Term3InvoiceLine/VATValue"
    ''' <summary>
    ''' VAT value of the current invoice line, following the same pattern as the other three
    ''' amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term3InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode value of 1 makes the VAT field visible and formatted while forms
                ' are laid out.
                Return CDec(1)
            Else
                Dim dl = Term3InvoiceLineID_DLInvoiceLineLK
                If dl Is Nothing Then Return 0
                ' The stored VAT value is returned without any rounding or recalculation.
                Return dl.VATValue
            End If

        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_VATValue_Formatted As String
        Get
            Dim ret1 As String = ""
            ' The fallback text uses the culture currency format. For example, 3.2 gives "$3.20"
            ' under en-US.
            If UserGetFormattedValue("Term3InvoiceLineID_VATValue", ret1) = False Then ret1 = $"{Term3InvoiceLineID_VATValue:c}"
            Return ret1
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_VATValue_Label As String
        Get
            Dim ret1 As String = ""
            ' Unlike the other amounts, the default caption has no space, so the label reads
            ' "VATValue" when the language lookup has no entry.
            If UserGetLabelDsc("Term3InvoiceLineID_VATValue", ret1) = False Then ret1 = Xperios.ViewModels.XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            Return ret1
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the VAT value, using the same hook-then-value rule as the other amounts.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.continuous_form Then
                        ' A VAT value of 0 hides the field in continuous forms, including when
                        ' there is no invoice line.
                        If Term3InvoiceLineID_VATValue = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Term3InvoiceLine/Narrative"
    ''' <summary>
    ''' Narrative text of the invoice line. The attribute also carries a MaxLength of 255 for the
    ''' column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term3InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode text is not empty, so the Visible property keeps the narrative
                ' shown in continuous forms while laying out.
                Return "(Narrative Value)"
            Else
                Dim dl = Term3InvoiceLineID_DLInvoiceLineLK
                ' A missing line gives Nothing rather than "". Callers that concatenate or measure
                ' the text must allow for Nothing.
                If dl Is Nothing Then Return Nothing
                ' A stored narrative that is an empty string hides the field in continuous forms,
                ' just like a missing line.
                Return dl.Narrative
            End If

        End Get
    End Property
    ''' <summary>
    ''' The narrative has a label and a visibility rule but no Formatted property. The raw text is
    ''' what gets displayed.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Narrative_Label As String
        Get
            Dim ret1 As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Narrative", ret1) = False Then ret1 = Xperios.ViewModels.XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            Return ret1
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the narrative. Under DynamicallyHide in a continuous form it depends on
    ''' whether the text is empty.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.continuous_form Then
                        ' In VB, string equality treats Nothing as equal to "". A missing line,
                        ' which returns Nothing, and an empty narrative both hide the field in
                        ' continuous forms.
                        If Term3InvoiceLineID_Narrative = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Term3InvoiceLine/LedgerCode"
    ''' <summary>
    ''' Ledger code of the invoice line as a non-nullable Guid, so callers always receive a Guid
    ''' value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term3InvoiceLineID_LedgerCode As Guid
        Get
            ' Design mode returns a fixed Guid parsed from a constant string, without reading the
            ' lookup.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim dl = Term3InvoiceLineID_DLInvoiceLineLK
                ' Returning Nothing from a Guid property gives the default Guid, so a missing
                ' invoice line and a line whose ledger code is empty look the same to callers.
                If dl Is Nothing Then Return Nothing
                ' The stored ledger code is returned unchanged. This property has no Formatted
                ' property and does no lookup of a ledger name.
                Return dl.LedgerCode
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the ledger code, taken from the hook or from the language key "LedgerCode".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_LedgerCode_Label As String
        Get
            Dim ret1 As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_LedgerCode", ret1) = False Then ret1 = Xperios.ViewModels.XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            Return ret1
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the ledger code. Only the hook result can hide it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    ' Every view mode returns True, so under DynamicallyHide the ledger code is
                    ' never hidden by its value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.single_form
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.continuous_form
                            Return True 'Same all the time
                        Case TortenixCoreEnums.ViewModeEnum.datasheet
                            Return True 'Same all the time
                        ' Any view mode outside the three listed ones also shows the field.
                        Case Else
                            Return True
                    End Select
            End Select
            ' This line is reached only when the hook result is not allways, neverr or
            ' DynamicallyHide.
            Return False
        End Get
    End Property


#End Region
#Region "Term3InvoiceLine/ServiceType"
    ''' <summary>
    ''' Service type of the invoice line as a non-nullable Guid, with the same design-mode and
    ''' missing-line handling as the ledger code.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term3InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode value is a fixed parsed Guid, so layout never depends on loaded
                ' data.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim dl = Term3InvoiceLineID_DLInvoiceLineLK
                ' As with the ledger code, Nothing here becomes the default Guid, so a missing
                ' line cannot be told apart from an empty service type.
                If dl Is Nothing Then Return Nothing
                ' The stored service type is returned unchanged.
                Return dl.ServiceType
            End If

        End Get
    End Property
    ''' <summary>
    ''' Caption for the service type, from the hook or from the language key "ServiceType" with the
    ''' default "Service Type".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_ServiceType_Label As String
        Get
            Dim ret1 As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_ServiceType", ret1) = False Then ret1 = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            Return ret1
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the service type. As with the ledger code, DynamicallyHide never hides it.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    ' Every view mode returns True, so the service type is shown whatever its
                    ' value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.single_form
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.continuous_form
                            Return True 'Same all the time
                        Case TortenixCoreEnums.ViewModeEnum.datasheet
                            Return True 'Same all the time
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Term3InvoiceLine/SourceType"
    ''' <summary>
    ''' Source type stored as a Byte, so it holds values from 0 to 255. The Formatted property maps
    ''' it to a caption.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term3InvoiceLineID_SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 0, which takes the same formatting path as a missing invoice
                ' line.
                Return 0
            Else
                Dim dl = Term3InvoiceLineID_DLInvoiceLineLK
                ' A missing invoice line gives 0, the same as a stored source type of 0.
                If dl Is Nothing Then Return 0
                ' The raw byte is returned. Formatted turns it into a caption, and Visible never
                ' tests it.
                Return dl.SourceType
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the source type value. The hook is asked first, and then the byte is matched
    ''' against the xInvoiceLineSourceType members.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceType_Formatted As String
        Get
            Dim ret1 As String = ""
            ' When the hook reports True, ret1 is returned as it stands. Otherwise each case
            ' returns directly, so ret1 is only used for text supplied by the hook.
            If UserGetFormattedValue("Term3InvoiceLineID_SourceType", ret1) = False Then
                ' A missing invoice line gives a source type of 0. It is shown as the member with
                ' value 0, or as "" if no member has that value.
                Select Case Term3InvoiceLineID_SourceType
                    Case xInvoiceLineSourceType.Manual
                        ' These captions are fixed English text. Unlike the label, they do not go
                        ' through XperiosLanguage, so they are not translated.
                        Return "Manual"
                    ' Cases are tested in order and the first match wins. If two members shared a
                    ' value, the earlier caption in this list would be used.
                    Case xInvoiceLineSourceType.TuitionCharge
                        Return "Tuition Charge"
                    Case xInvoiceLineSourceType.Audition
                        Return "Audition"
                    Case xInvoiceLineSourceType.EventCharge
                        Return "Event Charge"
                    Case xInvoiceLineSourceType.StudyCharge
                        Return "Study Charge"
                    Case xInvoiceLineSourceType.ExamSessionCharge
                        Return "Exam Session Charge"
                    Case xInvoiceLineSourceType.GroupMembershipExtra
                        Return "Group Membership Extra"
                    Case xInvoiceLineSourceType.EventExtra
                        Return "Event Extra"
                    Case xInvoiceLineSourceType.ExamSessionAccompanist
                        Return "Exam Session Accompanist"
                    Case xInvoiceLineSourceType.DeliveryCharge
                        Return "Delivery Charge"
                    Case xInvoiceLineSourceType.GroupMembership
                        Return "Group Membership"
                    Case xInvoiceLineSourceType.HireCharge
                        Return "Hire Charge"
                    Case xInvoiceLineSourceType.SchoolContract
                        Return "School Contract"
                    Case xInvoiceLineSourceType.TuitionSubsidy
                        Return "Tuition Subsidy"
                    Case xInvoiceLineSourceType.HireSubsidy
                        Return "Hire Subsidy"
                    ' A byte with no matching member is shown as empty text rather than as the raw
                    ' number.
                    Case Else
                        Return ""
                End Select
            End If
            ' Reached only when the hook reported True, because every branch of the Select returns
            ' directly.
            Return ret1
        End Get
    End Property
    ''' <summary>
    ''' Field caption for the source type, which is separate from the per-value captions in the
    ''' Formatted property.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceType_Label As String
        Get
            Dim ret1 As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SourceType", ret1) = False Then ret1 = Xperios.ViewModels.XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            Return ret1
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the source type field as a whole. The per-option properties below are checked
    ''' under their own keys.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    ' Every view mode returns True, so under DynamicallyHide the source type is
                    ' never hidden by its value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.single_form
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.continuous_form
                            Return True 'Same all the time
                        Case TortenixCoreEnums.ViewModeEnum.datasheet
                            Return True 'Same all the time
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Each source type option has its own visibility key, so single options can be controlled
    ''' separately from the source type field.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    ' DynamicallyHide shows each option without testing any value. Only the
                    ' visibility check can hide it.
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility for TuitionCharge, keyed by "Term3InvoiceLineID_SourceType_TuitionCharge",
    ''' with the same three-way mapping as the Manual option.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            ' Unhandled hook results hide the option, as with every option property here.
            Return False
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility for ExamSessionCharge. It does not depend on the current source type value
    ''' or on the view mode.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility for DeliveryCharge, decided only by the hook result for its own key.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SourceType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility for SchoolContract, using the same allways/neverr/DynamicallyHide mapping
    ''' as the other options.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceType_SchoolContract_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SourceType_TuitionSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Option visibility for HireSubsidy, the last option. Each option's key is the field key
    ''' followed by the member name.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceType_HireSubsidy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region
#Region "Term3InvoiceLine/SourceID"
    ''' <summary>
    ''' Source ID of the invoice line as a nullable Guid, so a missing value stays distinguishable
    ''' from any real Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term3InvoiceLineID_SourceID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a value rather than Nothing, so the Visible property keeps
                ' Source ID shown in continuous forms while laying out.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim dl = Term3InvoiceLineID_DLInvoiceLineLK
                ' SourceID is nullable, so a missing invoice line gives Nothing rather than a
                ' default Guid.
                If dl Is Nothing Then Return Nothing
                ' A line whose SourceID is itself Nothing also gives Nothing, and Visible treats
                ' it the same as a missing line.
                Return dl.SourceID
            End If

        End Get
    End Property


    ''' <summary>
    ''' Caption for the source ID field. It has no Formatted property, so the Guid is displayed as
    ''' it stands.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceID_Label As String
        Get
            Dim ret1 As String = ""
            ' The hook's label comes first. The language lookup with key "SourceID" is used only
            ' when the hook reports False.
            If UserGetLabelDsc("Term3InvoiceLineID_SourceID", ret1) = False Then ret1 = Xperios.ViewModels.XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            Return ret1
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the source ID. It is the only Guid field here that can be hidden by its value,
    ''' because it is nullable.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.allways
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.neverr
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.DynamicallyHide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.continuous_form Then
                        ' The field is hidden only when SourceID is Nothing. Any Guid value, from
                        ' a line that exists, keeps it visible in continuous forms.
                        If Term3InvoiceLineID_SourceID Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Any hook result other than the three handled ones hides the source ID.
            Return False
        End Get
    End Property


#End Region
#Region "Term3InvoiceLine/ActivityRate"
    ''' <summary>
    ''' Activity rate of the invoice line as a nullable Guid, read through the same lookup as the
    ''' other fields.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ActivityRate")>
    Public ReadOnly Property Term3InvoiceLineID_ActivityRate As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid rather than Nothing.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim dl = Term3InvoiceLineID_DLInvoiceLineLK
                ' ActivityRate is nullable, so a missing invoice line gives Nothing.
                If dl Is Nothing Then Return Nothing
                ' The stored value is returned as is, including Nothing when the line has no
                ' activity rate.
                Return dl.ActivityRate
            End If

        End Get
    End Property


    ''' <summary>
    ''' Caption for the activity rate, from the hook or from the language key "ActivityRate" with
    ''' the default "Activity Rate".
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_ActivityRate_Label As String
        Get
            Dim ret1 As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_ActivityRate", ret1) = False Then ret1 = Xperios.ViewModels.XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            Return ret1
        End Get
    End Property

#End Region

#End Region


#End Region
End Class
