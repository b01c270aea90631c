' Exposes the fields of one invoice line as read-only properties on HireViewModel for binding,
' reading them through the Term1InvoiceLineID_DLInvoiceLineLK lookup. Each field has a value
' getter, some have a _Formatted getter, each has a _Label getter, and all but SourceID have a
' _Visible getter, all keyed by one string such as "Term1InvoiceLineID_Discount". Label, format
' and visibility getters first ask the hooks UserGetLabelDsc, UserGetFormattedValue and
' UserCodeCheckVisibility, and use built-in text or rules only when the hook declines. Nothing is
' cached: value getters fetch the lookup again on every call, and the _Visible and _Formatted
' getters call the matching value getter each time.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Partial Public Class HireViewModel
    Inherits PupilActivityViewModel
    ''' <summary>
    ''' Builds the caption for MultiDiscountType. The key passed to the hook is the same one the
    ''' field's _Visible getter uses, so renaming a field means changing every getter that carries
    ''' the key.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Label() As String
        Get
            Dim outstring As String = ""
            ' outstring starts empty. When UserGetLabelDsc returns True, outstring is returned as
            ' it stands after the call, even if it is still empty, so an override can blank a
            ' caption.
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountType", outstring) = False Then
                ' The language lookup uses the bare field name, without the Term1InvoiceLineID_
                ' prefix that the hook receives, and passes the spaced English text as its second
                ' argument.
                outstring = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return outstring
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows a fixed precedence. An explicit Hide or Show from UserCodeCheckVisibility
    ''' wins outright, Unchanged applies the built-in rule below, and any other enum value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    ' The empty-value rule applies only in View mode. In every other ViewMode an
                    ' Unchanged field is shown even when blank.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB's = operator treats a Nothing string as equal to "", so both a blank
                        ' and a Nothing MultiDiscountType hide the field here.
                        If Term1InvoiceLineID_MultiDiscountType = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns 1 in design mode without touching the lookup. It returns 0 when the lookup yields
    ''' Nothing, and otherwise the line's MultiDiscountValue. The lookup is read once into vm so the
    ''' null check and the read use the same instance.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue() As System.Single
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim vm As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If vm Is Nothing Then Return 0
            Return vm.MultiDiscountValue
        End Get
    End Property
    ''' <summary>
    ''' This Single is formatted with plain "{0}" rather than the currency format used by the
    ''' Decimal fields. A value of 12.5 renders as 12.5 with the current culture's decimal separator
    ''' and no symbol, and a missing line shows 0.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Formatted() As String
        Get
            Dim outstring As String = ""
            ' A True result means the hook has already put the display text into outstring, so the
            ' built-in String.Format is skipped.
            If UserGetFormattedValue("Term1InvoiceLineID_MultiDiscountValue", outstring) = False Then
                outstring = String.Format("{0}", Term1InvoiceLineID_MultiDiscountValue)
            End If
            Return outstring
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Label() As String
        Get
            Dim outstring As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscountValue", outstring) = False Then
                outstring = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return outstring
        End Get
    End Property
    ''' <summary>
    ''' Zero counts as empty for numeric fields. In View mode a value of 0 hides the field,
    ''' including the 0 returned when no invoice line is found. Design mode returns 1, so the field
    ''' stays visible there.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscountValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term1InvoiceLineID_MultiDiscountValue = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Follows the same design-mode, missing-lookup and read order as MultiDiscountValue, giving 1,
    ''' 0 or the line's MultiDiscount. Here the type is Decimal, so the currency format below
    ''' applies.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount() As System.Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim vm As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If vm Is Nothing Then Return 0
            Return vm.MultiDiscount
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Formatted() As String
        Get
            Dim outstring As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_MultiDiscount", outstring) = False Then
                ' The "c" specifier formats as currency for the current culture. A value of 12.5
                ' becomes "£12.50" under en-GB or "$12.50" under en-US, and a missing line shows
                ' zero in that currency.
                outstring = String.Format("{0:c}", Term1InvoiceLineID_MultiDiscount)
            End If
            Return outstring
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Label() As String
        Get
            Dim outstring As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscount", outstring) = False Then
                outstring = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return outstring
        End Get
    End Property
    ''' <summary>
    ''' Same precedence as the other _Visible getters. With Unchanged in View mode, a MultiDiscount
    ''' of 0 hides the caption and value together.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Each call re-runs the value getter and so fetches the lookup again; the
                        ' result is not stored between calls.
                        If Term1InvoiceLineID_MultiDiscount = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Discount comes from its own column, separate from MultiDiscount and MultiDiscountValue. This
    ''' getter reads it as stored and does not combine it with them.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term1InvoiceLineID_Discount() As System.Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim vm As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If vm Is Nothing Then Return 0
            ' Read straight from the lookup view model on every call, so a change there shows on
            ' the next read. This getter raises no change notification of its own.
            Return vm.Discount
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Discount_Formatted() As String
        Get
            Dim outstring As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_Discount", outstring) = False Then
                ' Currency-formatted like the other Decimal fields when the hook does not supply
                ' text. For example, -5 under en-GB gives the culture's negative currency pattern
                ' rather than a plain minus number.
                outstring = String.Format("{0:c}", Term1InvoiceLineID_Discount)
            End If
            Return outstring
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Discount_Label() As String
        Get
            Dim outstring As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Discount", outstring) = False Then
                ' Here the language key and the English text are the same word.
                outstring = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return outstring
        End Get
    End Property
    ''' <summary>
    ''' With Unchanged, the field is hidden in View mode only when Discount is exactly 0. Any
    ''' non-zero amount, negative included, keeps it shown.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term1InvoiceLineID_Discount = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns 1 in design mode, 0 with no invoice line, and otherwise the line's GoodsValue as a
    ''' Decimal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue() As System.Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim vm As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If vm Is Nothing Then Return 0
            Return vm.GoodsValue
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Formatted() As String
        Get
            Dim outstring As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_GoodsValue", outstring) = False Then
                ' Currency text from the current culture, unless UserGetFormattedValue has already
                ' filled outstring.
                outstring = String.Format("{0:c}", Term1InvoiceLineID_GoodsValue)
            End If
            Return outstring
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Label() As String
        Get
            Dim outstring As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_GoodsValue", outstring) = False Then
                outstring = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return outstring
        End Get
    End Property
    ''' <summary>
    ''' Same precedence as the other _Visible getters: Hide, then Show, then the View-mode zero
    ''' rule.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Each field's rule looks only at its own value. A line with GoodsValue 0
                        ' but VATValue 20 hides GoodsValue in View mode while VATValue stays
                        ' visible.
                        If Term1InvoiceLineID_GoodsValue = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns 1 in design mode, 0 with no invoice line, and otherwise the line's VATValue.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term1InvoiceLineID_VATValue() As System.Decimal
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return 1
            End If
            Dim vm As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If vm Is Nothing Then Return 0
            Return vm.VATValue
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Formatted() As String
        Get
            Dim outstring As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_VATValue", outstring) = False Then
                ' Currency-formatted like GoodsValue, so both amounts use the same culture and
                ' symbol.
                outstring = String.Format("{0:c}", Term1InvoiceLineID_VATValue)
            End If
            Return outstring
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Label() As String
        Get
            Dim outstring As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_VATValue", outstring) = False Then
                outstring = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return outstring
        End Get
    End Property
    ''' <summary>
    ''' Hides a zero VATValue in View mode; in other modes it is shown whatever its value.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term1InvoiceLineID_VATValue = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Design mode returns the literal text shown in the Return. A missing invoice line returns
    ''' Nothing rather than "", so callers using string members on the result need a null check. The
    ''' attribute also passes MaxLength 255.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_Narrative() As System.String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return "(Narrative Value)"
            End If
            Dim vm As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            ' Returning Nothing here keeps a missing line distinct from a line whose narrative is
            ' an empty string.
            If vm Is Nothing Then Return Nothing
            Return vm.Narrative
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Label() As String
        Get
            Dim outstring As String = ""
            ' The language key and the English text are both "Narrative".
            If UserGetLabelDsc("Term1InvoiceLineID_Narrative", outstring) = False Then
                outstring = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return outstring
        End Get
    End Property
    ''' <summary>
    ''' Unlike the numeric fields, emptiness here is a string test rather than a zero test.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both compare equal to "" under VB's = operator, so a
                        ' blank narrative and a missing invoice line are both hidden in View mode.
                        If Term1InvoiceLineID_Narrative = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' For this Guid field, design mode returns the Guid parsed from the literal. Because Guid is a
    ''' structure, Return Nothing on a missing line yields the structure's default value rather than
    ''' a null.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode() As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim vm As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            ' Callers receive a Guid either way; nothing here marks whether the invoice line was
            ' found.
            If vm Is Nothing Then Return Nothing
            Return vm.LedgerCode
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Label() As String
        Get
            Dim outstring As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_LedgerCode", outstring) = False Then
                outstring = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return outstring
        End Get
    End Property
    ''' <summary>
    ''' With Unchanged the field is shown in every ViewMode, because the View-mode branch returns
    ''' nothing. The Guid value itself never affects visibility.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same shape as LedgerCode. A missing line also yields the default Guid here, and design mode
    ''' yields the parsed literal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType() As System.Guid
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim vm As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            ' Nothing converts to the default Guid, so this getter never returns a null.
            If vm Is Nothing Then Return Nothing
            Return vm.ServiceType
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Label() As String
        Get
            Dim outstring As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_ServiceType", outstring) = False Then
                outstring = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return outstring
        End Get
    End Property
    ''' <summary>
    ''' As with LedgerCode, Unchanged always shows ServiceType; only an explicit Hide or an
    ''' unexpected enum value hides it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Byte code that _Formatted maps to text. Design mode and a missing line both return 0, which
    ''' _Formatted renders as "Manual".
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term1InvoiceLineID_SourceType() As System.Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return 0
            End If
            Dim vm As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            ' Since a missing line also gives 0, callers cannot tell it from a real code of 0
            ' through this getter alone.
            If vm Is Nothing Then Return 0
            Return vm.SourceType
        End Get
    End Property
    ''' <summary>
    ''' Each built-in Case returns straight from inside the Select. outstring therefore reaches the
    ''' final Return only when UserGetFormattedValue supplied it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Formatted() As String
        Get
            Dim outstring As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_SourceType", outstring) = False Then
                ' Known codes are 0 to 6 and 11 to 19 except 14, listed out of numeric order. Any
                ' other code, such as 7 or 20, gives "". These texts are fixed English and are not
                ' passed through XperiosLanguage the way labels are.
                Select Case Term1InvoiceLineID_SourceType
                    Case 0 : Return "Manual"
                    Case 1 : Return "Tuition Charge"
                    Case 11 : Return "Audition"
                    Case 12 : Return "Event Charge"
                    Case 13 : Return "Study Charge"
                    Case 15 : Return "Exam Session Charge"
                    Case 16 : Return "Group Membership Extra"
                    Case 17 : Return "Event Extra"
                    Case 18 : Return "Exam Session Accompanist"
                    Case 19 : Return "Delivery Charge"
                    Case 2 : Return "Group Membership"
                    Case 3 : Return "Hire Charge"
                    Case 4 : Return "School Contract"
                    Case 5 : Return "Tuition Subsidy"
                    Case 6 : Return "Hire Subsidy"
                    ' An unknown code yields an empty display string rather than the number, so it
                    ' shows as blank.
                    Case Else : Return ""
                End Select
            End If
            Return outstring
        End Get
    End Property
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Label() As String
        Get
            Dim outstring As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SourceType", outstring) = False Then
                ' The hook key keeps the Term1InvoiceLineID_ prefix, while the language key drops
                ' it.
                outstring = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return outstring
        End Get
    End Property
    ''' <summary>
    ''' As with the Guid fields, Unchanged shows SourceType in every ViewMode, including code 0.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' One flag per SourceType option, keyed as Term1InvoiceLineID_SourceType_ plus the option's
    ''' text without spaces. With no override each option is shown, and no ViewMode rule applies.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Manual_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    ' Unchanged always means shown for option flags; only an explicit Hide or an
                    ' unexpected enum value hides an option.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 1 in _Formatted. Like every option flag, it ignores the line's current SourceType
    ''' value.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 11 in _Formatted. Its flag can be True while the line holds another code, because only
    ''' the hook decides it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Audition_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 12 in _Formatted; same hook-only rule.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 13 in _Formatted.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_StudyCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 15 in _Formatted. Code 14 has neither a text nor an option flag.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 16 in _Formatted.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembershipExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 17 in _Formatted.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_EventExtra_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_EventExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 18 in _Formatted.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_ExamSessionAccompanist_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_ExamSessionAccompanist")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 19, the highest code _Formatted maps.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_DeliveryCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 2 in _Formatted, listed after 19 there; the flags here follow that same order.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_GroupMembership_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 3 in _Formatted.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 4 in _Formatted.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_SchoolContract_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_SchoolContract")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 5 in _Formatted.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_TuitionSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_TuitionSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Code 6, the last option flag. Codes 7 to 10 have no text and no flag.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_HireSubsidy_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_HireSubsidy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Unchanged
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid: unlike LedgerCode and ServiceType, a missing line returns Nothing as a null
    ''' value that callers can detect with HasValue. Design mode returns a non-null Guid parsed from
    ''' the literal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceID")>
    Public ReadOnly Property Term1InvoiceLineID_SourceID() As System.Guid?
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode = True Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim vm As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If vm Is Nothing Then Return Nothing
            ' Whatever vm.SourceID holds is converted to Guid? on return.
            Return vm.SourceID
        End Get
    End Property
    ''' <summary>
    ''' SourceID gets only a label here. It follows the same order as the other labels: the hook
    ''' first with the prefixed key, then XperiosLanguage with the bare key "SourceID".
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceID_Label() As String
        Get
            Dim outstring As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SourceID", outstring) = False Then
                outstring = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("SourceID", "Source ID")
            End If
            Return outstring
        End Get
    End Property
End Class
