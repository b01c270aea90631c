' Exposes, as read-only properties of GroupMemberViewModel, the fields of the invoice line held in
' Term2InvoiceLineID_DLInvoiceLineLK, each as a value, a label, a visibility flag and, for amounts
' and the source type, a formatted string. Every value getter first checks
' BootStrapper.IsDesignMode and returns a fixed value, otherwise it reads the field through
' null-conditional access and falls back to 0, Guid.Empty or Nothing when the lookup object is
' missing. Label, formatted and visibility getters first call a user hook keyed by a string
' literal equal to the property's base name, and use built-in defaults only when the hook
' declines. Nothing is cached, so every read recomputes from the current lookup object and view
' mode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class GroupMemberViewModel


#Region "Term2InvoiceLineID_DLInvoiceLineLK"
    ''' <summary>
    ''' Visibility resolves in three stages: a hook answer of Hide or Show wins outright;
    ''' Notspecified shows the field everywhere except dashboard view, where an empty value hides
    ''' it; any other enum value hides it. Every _Visible property below follows this shape and
    ''' differs only in its key and its emptiness test.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Remission_Visible As Boolean
        Get
            ' The hook receives this literal rather than the property name, so renaming the
            ' property without changing the literal to match leaves the hook answering for a key
            ' that no longer corresponds to it.
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' Dashboard emptiness here is a Nothing test on
                        ' Term2InvoiceLineID_Remission, so any non-Nothing value, even a
                        ' zero-valued one, keeps the field visible.
                        Return Term2InvoiceLineID_Remission IsNot Nothing
                    End If
                    Return True
            End Select
            ' Reached only when the hook returns an enum value outside the three handled cases,
            ' and then the field is hidden.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute pairs this property with the RemissionAmt column of tblDLInvoiceLine, and
    ''' every value property below carries the same kind of pairing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt As Decimal
        Get
            ' At design time this returns 1 without touching the lookup, so the dashboard non-zero
            ' test passes and the formatted text shows one unit of currency.
            If BootStrapper.IsDesignMode Then Return 1
            ' With no lookup object the null-conditional yields Nothing and the two-argument If
            ' substitutes 0D, so callers never see a null amount; a missing line and a real zero
            ' amount read the same.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.RemissionAmt, 0D)
        End Get
    End Property
    ''' <summary>
    ''' The hook may supply the whole display text; only when it returns False is the default
    ''' currency formatting used.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim bRet As String = ""
            ' bRet starts as an empty string, and when the hook does not return False, bRet is
            ' returned as the hook left it.
            If UserGetFormattedValue("Term2InvoiceLineID_RemissionAmt", bRet) = False Then
                ' "{0:c}" uses the current culture's currency format, so 12.5 renders as "£12.50"
                ' under en-GB and as "$12.50" under en-US, with rounding to that culture's
                ' currency digits.
                bRet = String.Format("{0:c}", Term2InvoiceLineID_RemissionAmt)
            End If
            Return bRet
        End Get
    End Property
    ''' <summary>
    ''' The label comes from the hook keyed by the prefixed property name, or else from the language
    ''' table keyed by the bare column name, RemissionAmt, with "Remission Amt" as the default text.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_RemissionAmt", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' A decimal compare against 0 treats 0.00D as empty, so a zero remission
                        ' is hidden on the dashboard, while 0.01 or any negative amount is shown.
                        Return Not (Term2InvoiceLineID_RemissionAmt = 0)
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other Guid properties in this region, this one is nullable and has no fallback
    ''' value.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID As Guid?
        Get
            If BootStrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Yields Nothing both when the lookup object is missing and when the line carries no
            ' discount code.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeID", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' Only Nothing counts as empty; the test does not compare against
                        ' Guid.Empty.
                        Return Term2InvoiceLineID_DiscountCodeID IsNot Nothing
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same read path as RemissionAmt: 1 at design time, otherwise the line's DiscountCodeAmt or 0
    ''' when there is no lookup object.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If BootStrapper.IsDesignMode Then Return 1
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt, 0D)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim bRet As String = ""
            ' The hook gets first say; the currency default applies only when it returns False.
            If UserGetFormattedValue("Term2InvoiceLineID_DiscountCodeAmt", bRet) = False Then
                bRet = String.Format("{0:c}", Term2InvoiceLineID_DiscountCodeAmt)
            End If
            Return bRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim sRet As String = ""
            ' The language key is DiscountCodeAmt, with "Discount Code Amt" as the default text
            ' when no translation or hook label exists.
            If Me.UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeAmt", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' A zero discount code amount hides the field in dashboard view; in any
                        ' other view it still shows.
                        Return Not (Term2InvoiceLineID_DiscountCodeAmt = 0)
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=255 is only declared on the attribute; this getter returns the stored text
    ''' unchanged and does not truncate it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc As String
        Get
            If BootStrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            ' Returns Nothing when the lookup object is missing, since there is no If fallback as
            ' there is for the numeric fields.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_DiscountDsc", sRet) = False Then
                ' The default text "Discount" matches the default of the Discount label below, but
                ' the language keys differ (DiscountDsc versus Discount), so the two labels can be
                ' translated separately.
                sRet = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' VB's string = operator treats Nothing as equal to a zero-length string,
                        ' so a missing lookup object and a blank description both hide the field
                        ' on the dashboard.
                        Return Not (Term2InvoiceLineID_DiscountDsc = "")
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' SiblingDiscount follows the amount pattern: a design-time 1, else the line's value or 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount As Decimal
        Get
            If BootStrapper.IsDesignMode Then Return 1
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount, 0D)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim bRet As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscount", bRet) = False Then
                ' Currency formatting again depends on the current culture; for example, 5 becomes
                ' "£5.00" under en-GB.
                bRet = String.Format("{0:c}", Term2InvoiceLineID_SiblingDiscount)
            End If
            Return bRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscount", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' On the dashboard a sibling discount of exactly 0 hides the field; any
                        ' non-zero value, positive or negative, shows it.
                        Return Not (Term2InvoiceLineID_SiblingDiscount = 0)
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MultiDiscount uses the same column-to-property pairing and the same design-time and null
    ''' fallbacks as the other amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount As Decimal
        Get
            If BootStrapper.IsDesignMode Then Return 1
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.MultiDiscount, 0D)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim bRet As String = ""
            ' The formatted text comes from the hook when it supplies one; otherwise MultiDiscount
            ' is formatted as currency.
            If UserGetFormattedValue("Term2InvoiceLineID_MultiDiscount", bRet) = False Then
                bRet = String.Format("{0:c}", Term2InvoiceLineID_MultiDiscount)
            End If
            Return bRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_MultiDiscount", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' The emptiness test compares the decimal value to 0 and does not consider
                        ' the view's other discount fields.
                        Return Not (Term2InvoiceLineID_MultiDiscount = 0)
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Discount is read independently of the other discount properties here; this getter does not
    ''' sum or derive anything from them.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term2InvoiceLineID_Discount As Decimal
        Get
            If BootStrapper.IsDesignMode Then Return 1
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.Discount, 0D)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Discount_Formatted As String
        Get
            Dim bRet As String = ""
            ' Same hook-then-currency rule as the other _Formatted properties.
            If UserGetFormattedValue("Term2InvoiceLineID_Discount", bRet) = False Then
                bRet = String.Format("{0:c}", Term2InvoiceLineID_Discount)
            End If
            Return bRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Discount_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_Discount", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' A Discount of 0 hides the field on the dashboard, so a line whose only
                        ' value is in another discount field still hides this one.
                        Return Not (Term2InvoiceLineID_Discount = 0)
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge As Decimal
        Get
            If BootStrapper.IsDesignMode Then Return 1
            ' With no lookup object, the delivery charge reads as 0 and is then hidden on the
            ' dashboard by the visibility test below.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge, 0D)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim bRet As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_DeliveryCharge", bRet) = False Then
                ' Culture-dependent currency text; under en-GB, 3.5 would appear as "£3.50".
                bRet = String.Format("{0:c}", Term2InvoiceLineID_DeliveryCharge)
            End If
            Return bRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_DeliveryCharge", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' Only an exact zero is treated as empty; small non-zero values such as
                        ' 0.001 still show.
                        Return Not (Term2InvoiceLineID_DeliveryCharge = 0)
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue As Decimal
        Get
            If BootStrapper.IsDesignMode Then Return 1
            ' GoodsValue uses the same null-to-zero fallback, so goods value and VAT value both
            ' read as 0 when no invoice line is loaded.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.GoodsValue, 0D)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim bRet As String = ""
            ' If the hook does not return False, its text is shown as-is, even when it differs
            ' from the underlying amount.
            If UserGetFormattedValue("Term2InvoiceLineID_GoodsValue", bRet) = False Then
                bRet = String.Format("{0:c}", Term2InvoiceLineID_GoodsValue)
            End If
            Return bRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_GoodsValue", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' Hidden on the dashboard only when the goods value is exactly 0.
                        Return Not (Term2InvoiceLineID_GoodsValue = 0)
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term2InvoiceLineID_VATValue As Decimal
        Get
            If BootStrapper.IsDesignMode Then Return 1
            ' VATValue is read directly from the line; nothing here computes it from GoodsValue.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.VATValue, 0D)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATValue_Formatted As String
        Get
            Dim bRet As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_VATValue", bRet) = False Then
                bRet = String.Format("{0:c}", Term2InvoiceLineID_VATValue)
            End If
            Return bRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATValue_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_VATValue", sRet) = False Then
                ' The fallback text is "VATValue" without a space, so this label shows that form
                ' unless a translation or the hook supplies another.
                sRet = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' A zero VAT value hides the field on the dashboard; in other views it
                        ' still shows.
                        Return Not (Term2InvoiceLineID_VATValue = 0)
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute declares MaxLength:=1000, and the getter passes the stored narrative through
    ''' unchanged.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term2InvoiceLineID_Narrative As String
        Get
            If BootStrapper.IsDesignMode Then Return "(Narrative Value)"
            ' Returns Nothing when there is no lookup object; labels and visibility still resolve
            ' independently of that.
            Return Term2InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Narrative_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_Narrative", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' As with DiscountDsc, Nothing and a zero-length narrative compare equal
                        ' here, so both hide the field on the dashboard.
                        Return Not (Term2InvoiceLineID_Narrative = "")
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is a non-nullable Guid, so a missing lookup object surfaces as Guid.Empty, not as
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode As Guid
        Get
            If BootStrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The If fallback Guid.Empty keeps the result type a plain Guid.
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.LedgerCode, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_LedgerCode", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With a non-nullable Guid there is no emptiness test, so both branches return
                    ' True and the field shows in every view unless the hook hides it.
                    If ViewMode = ViewModeEnum.DashboardView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ServiceType follows the LedgerCode shape: a non-nullable Guid with Guid.Empty as the
    ''' fallback.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term2InvoiceLineID_ServiceType As Guid
        Get
            If BootStrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.ServiceType, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_ServiceType", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with LedgerCode, dashboard and other views both return True when the hook
                    ' leaves the choice unspecified.
                    If ViewMode = ViewModeEnum.DashboardView Then
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' SourceType is a Byte code whose display text is chosen in the _Formatted property below.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term2InvoiceLineID_SourceType As Byte
        Get
            ' At design time this returns 0, which the formatted property below renders as
            ' "Manual".
            If BootStrapper.IsDesignMode Then Return 0
            ' CByte(0) keeps the If expression typed as Byte; with no lookup object the code is 0
            ' and therefore displays as "Manual".
            Return If(Term2InvoiceLineID_DLInvoiceLineLK?.SourceType, CByte(0))
        End Get
    End Property
    ''' <summary>
    ''' When the hook declines, the code is mapped to fixed English text. These strings do not pass
    ''' through XperiosLanguage as labels do.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Formatted As String
        Get
            Dim bRet As String = ""
            If UserGetFormattedValue("Term2InvoiceLineID_SourceType", bRet) = False Then
                ' Select Case matches on value, so the unsorted order of the cases has no effect.
                ' For example, 19 gives "Delivery Charge", 2 gives "Group Membership", and 7 or 14
                ' falls to Case Else.
                Select Case Term2InvoiceLineID_SourceType
                    Case 0 : bRet = "Manual"
                    Case 1 : bRet = "Tuition Charge"
                    Case 11 : bRet = "Audition"
                    Case 12 : bRet = "Event Charge"
                    Case 13 : bRet = "Study Charge"
                    Case 15 : bRet = "Exam Session Charge"
                    Case 16 : bRet = "Group Membership Extra"
                    Case 17 : bRet = "Event Extra"
                    Case 18 : bRet = "Exam Session Accompanist"
                    Case 19 : bRet = "Delivery Charge"
                    Case 2 : bRet = "Group Membership"
                    Case 20 : bRet = "Exam Certificate Cost"
                    Case 21 : bRet = "Resource Purchase"
                    Case 3 : bRet = "Hire Charge"
                    Case 4 : bRet = "School Contract"
                    Case 5 : bRet = "Tuition Subsidy"
                    Case 6 : bRet = "Hire Subsidy"
                    ' Any code without a case, such as 7 to 10, 14, or anything above 21, gives an
                    ' empty string, so an unmapped code displays as blank.
                    Case Else : bRet = ""
                End Select
            End If
            Return bRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Label As String
        Get
            Dim sRet As String = ""
            If Me.UserGetLabelDsc("Term2InvoiceLineID_SourceType", sRet) = False Then
                sRet = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return sRet
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.DashboardView Then
                        ' There is no emptiness test for the Byte code, so the field shows in
                        ' every view unless the hook returns Hide or an unhandled value.
                        Return True
                    End If
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' This per-option flag uses the field key plus an option suffix as its hook key. It has no
    ''' view-mode branch, so Notspecified always shows the option and only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same shape for the TuitionCharge option: hidden only by a Hide answer or by an enum value
    ''' outside the three cases.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Audition option flag, keyed "Term2InvoiceLineID_SourceType_Audition"; the suffix must stay
    ''' in step with the property name for the hook to match.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' EventCharge option flag; it ignores ViewMode, unlike the field-level _Visible properties.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' StudyCharge option flag, resolved purely from the hook answer, with Notspecified meaning
    ''' visible.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_StudyCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' ExamSessionCharge option flag, following the same three-way hook resolution with a False
    ''' fallthrough.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_ExamSessionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' GroupMembershipExtra option flag; as with the others, an unrecognised hook answer reaches
    ''' the final Return False and hides the option.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_GroupMembershipExtra")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


#End Region

End Class
