' Exposes the fields of the invoice line reached through Term5InvoiceLineID_DLInvoiceLineLK as
' read-only view-model properties, most with companion properties for display text, caption and
' visibility. Each value getter first checks Bootstrapper.IsDesignMode and returns a fixed
' placeholder there; otherwise it reads the matching member of the lookup through a
' null-conditional access. The _Formatted and _Label getters ask the UserGetFormattedValue and
' UserGetLabelDsc hooks first, and build a default text only when the hook returns False. The
' _Visible getters ask UserCodeCheckVisibility first and, when it leaves the choice open, may hide
' empty values while ViewMode is Search.
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

#Region "Term5 Invoice Line Properties"

    ''' <summary>
    ''' The attribute binds this property to the SiblingDiscount column of tblDLInvoiceLine. The
    ''' companion properties below pass the string key "Term5InvoiceLineID_SiblingDiscount" to the
    ''' hooks, so that key must stay in step with the property name if either changes.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount As Decimal
        Get
            ' No record is loaded in the designer, so a fixed 1 is returned instead. The Formatted
            ' and Visible companions read through this getter, so in design mode they also see 1:
            ' the formatted text is one unit of currency, and the value counts as non-zero.
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            ' The null-conditional access avoids dereferencing the lookup when no invoice line is
            ' attached. When the lookup is present, its SiblingDiscount value passes through
            ' unchanged.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property
    ''' <summary>
    ''' Display text for the sibling discount, with a per-screen override hook taking precedence
    ''' over the built-in currency format.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            ' Starts empty so that a defined string is in place before the hook is consulted.
            Dim result As String = ""
            ' The hook reports True when it has supplied the text itself. Only on False is the
            ' default built here.
            If Not UserGetFormattedValue("Term5InvoiceLineID_SiblingDiscount", result) Then
                ' The "c" specifier formats with the current culture's currency symbol and
                ' decimals. For example, 12.5 under a culture using pounds with two decimals
                ' becomes "£12.50".
                result = String.Format("{0:c}", Term5InvoiceLineID_SiblingDiscount)
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Caption for the sibling discount field. It follows the same hook-then-fallback pattern as
    ''' the formatted text.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim result As String = ""
            ' A caption supplied by UserGetLabelDsc wins, so per-user or per-screen wording needs
            ' no change here.
            If Not UserGetLabelDsc("Term5InvoiceLineID_SiblingDiscount", result) Then
                ' Falls back to the language table entry keyed "SiblingDiscount". The second
                ' argument is passed as the default wording, "Sibling Discount".
                result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Decides whether the sibling discount field is shown. An explicit Hide or Show from the hook
    ''' is final; only Notspecified brings in the view mode and the value.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            ' The hook is asked with the same key used for the formatted text and caption, so one
            ' key controls all three for this field.
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' The hook has no opinion, so the default rule applies: in Search view, hide a
                ' zero value; in every other view, show the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Search view filters on the value. Presumably an empty criterion there
                    ' adds nothing, while edit and display views keep the field regardless.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' A zero discount in Search view hides the field, for example 0 gives
                        ' False and 2.50 gives True. In design mode the placeholder 1 keeps it
                        ' visible.
                        If Term5InvoiceLineID_SiblingDiscount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field, so a new
                ' visibility state starts out hidden until it is given a branch.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the MultiDiscountType column with MaxLength 1, so the stored value holds at most
    ''' one character.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(MultiDiscountType Value)"
            End If
            ' A String member, so a missing lookup gives Nothing rather than a default value.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.MultiDiscountType
        End Get
    End Property
    ''' <summary>
    ''' This field has no _Formatted companion, so its raw string is what gets displayed. Only the
    ''' caption goes through a hook.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_MultiDiscountType", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same hook-first rule as the other fields, except that emptiness is tested as a string.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' VB string equality treats Nothing as equal to "", so in Search view the
                        ' field is hidden both when the type is blank and when no invoice line is
                        ' attached.
                        If Term5InvoiceLineID_MultiDiscountType = "" Then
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

    ''' <summary>
    ''' Stored as Single rather than Decimal, unlike the currency fields around it.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            End If
            ' The value is returned as the lookup's MultiDiscountValue member, with no rounding or
            ' scaling here.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.MultiDiscountValue
        End Get
    End Property
    ''' <summary>
    ''' Display text for the multi-discount value. Unlike the money fields, it is not formatted as
    ''' currency.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_MultiDiscountValue", result) Then
                ' The "{0}" pattern uses the Single's general format in the current culture, so
                ' 12.5 shows as "12.5" (or "12,5" where a comma is the decimal mark), with no
                ' currency symbol and no fixed decimals.
                result = String.Format("{0}", Term5InvoiceLineID_MultiDiscountValue)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_MultiDiscountValue", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the Single value. It is compared against 0.0F so that the check stays within
    ''' the Single type.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' Only an exact zero hides the field in Search view. Any small non-zero
                        ' Single, such as 0.01, still counts as a value and keeps it visible.
                        If Term5InvoiceLineID_MultiDiscountValue = 0.0F Then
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

    ''' <summary>
    ''' Bound to the MultiDiscount column and, like the other money fields, returned as Decimal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property
    ''' <summary>
    ''' The multi-discount amount in currency form, unless the formatting hook supplies its own
    ''' text.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_MultiDiscount", result) Then
                ' Formats the amount with the culture's currency pattern. A negative amount
                ' follows that culture's negative-currency convention, so it may appear in
                ' brackets rather than with a minus sign.
                result = String.Format("{0:c}", Term5InvoiceLineID_MultiDiscount)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_MultiDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Hides a zero multi-discount only in Search view. An explicit Show from the hook keeps it
    ''' visible even when the amount is zero.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Term5InvoiceLineID_MultiDiscount = 0 Then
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

    ''' <summary>
    ''' Bound to the Discount column of the same invoice line record as the other discount fields.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term5InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property
    ''' <summary>
    ''' Currency text for the discount. A custom format from UserGetFormattedValue replaces the "c"
    ''' pattern entirely.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Discount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_Discount", result) Then
                result = String.Format("{0:c}", Term5InvoiceLineID_Discount)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_Discount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Discount", result) Then
                result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other money fields: a zero discount is hidden in Search view unless the
    ''' hook decides otherwise.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Term5InvoiceLineID_Discount = 0 Then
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

    ''' <summary>
    ''' Bound to the DeliveryCharge column. This amount is separate from the "Delivery Charge" entry
    ''' of the SourceType codes further down.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_DeliveryCharge", result) Then
                ' A delivery charge of 7 under a two-decimal currency culture shows as 7.00 with
                ' the culture's currency symbol.
                result = String.Format("{0:c}", Term5InvoiceLineID_DeliveryCharge)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_DeliveryCharge", result) Then
                result = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In Search view a zero delivery charge is hidden. Outside Search view, the field always shows
    ''' unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Term5InvoiceLineID_DeliveryCharge = 0 Then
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

    ''' <summary>
    ''' Bound to the UnitCharge column; it is read only from the lookup and is not derived from
    ''' other fields here.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "UnitCharge")>
    Public ReadOnly Property Term5InvoiceLineID_UnitCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.UnitCharge
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_UnitCharge_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_UnitCharge", result) Then
                ' Currency text for the unit charge, built only when the formatting hook does not
                ' supply it.
                result = String.Format("{0:c}", Term5InvoiceLineID_UnitCharge)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_UnitCharge_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_UnitCharge", result) Then
                result = XperiosLanguage.GetLanguageString("UnitCharge", "Unit Charge")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the unit charge. In design mode the placeholder 1 makes it visible even in
    ''' Search view.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_UnitCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_UnitCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Term5InvoiceLineID_UnitCharge = 0 Then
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

    ''' <summary>
    ''' Bound to the GoodsValue column. It is read as stored; nothing here adds or checks it against
    ''' other amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_GoodsValue", result) Then
                result = String.Format("{0:c}", Term5InvoiceLineID_GoodsValue)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_GoodsValue", result) Then
                result = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Zero goods value in Search view hides the field; every other combination without a hook
    ''' decision shows it.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Term5InvoiceLineID_GoodsValue = 0 Then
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

    ''' <summary>
    ''' Bound to the VATValue column of tblDLInvoiceLine and read from the same lookup as the other
    ''' amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term5InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_VATValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term5InvoiceLineID_VATValue", result) Then
                result = String.Format("{0:c}", Term5InvoiceLineID_VATValue)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_VATValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_VATValue", result) Then
                ' Unlike the other captions, the fallback wording is the unspaced key "VATValue",
                ' so without a language-table entry the caption reads exactly that.
                result = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same zero-in-Search rule as the other amounts. The comparison is against the Decimal value,
    ''' not its formatted text.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        If Term5InvoiceLineID_VATValue = 0 Then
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

    ''' <summary>
    ''' Bound to the Narrative column with MaxLength 255. The getter itself does not trim or cut the
    ''' text to that length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term5InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            End If
            ' Returns the stored narrative, or Nothing when no invoice line is attached. Since
            ' there is no _Formatted companion, binding shows the raw text.
            Return Term5InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property
    ''' <summary>
    ''' Caption for the narrative, with the language key "Narrative" also used as its default
    ''' wording.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Narrative_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_Narrative", result) Then
                result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Text-field visibility: in Search view, an empty narrative hides the field.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        ' As with MultiDiscountType, this test is true for both "" and Nothing, so
                        ' a missing invoice line also hides the narrative in Search view.
                        If Term5InvoiceLineID_Narrative = "" Then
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

    ''' <summary>
    ''' Bound to the LedgerCode column and typed as Guid, so it holds a key rather than a display
    ''' code.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder is a fixed Guid parsed from a literal rather than
                ' read from the lookup.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.LedgerCode
        End Get
    End Property
    ''' <summary>
    ''' Caption only: there is no _Formatted companion for this Guid, so how it is displayed is left
    ''' to the binding.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_LedgerCode", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the ledger code does not depend on its value.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with no hook decision the ledger code is shown
                    ' in every view mode, including Search.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the ServiceType column and, like LedgerCode, typed as Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term5InvoiceLineID_ServiceType As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' The same fixed parsed Guid as the ledger code serves as the designer value.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_ServiceType", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' With no hook decision, the service type is always visible; unlike the amounts, no value test
    ''' is applied.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Search view and other views give the same result here, so only Hide or an
                    ' unhandled enum value can hide the field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Bound to the SourceType column as a Byte code, which the formatted companion below turns
    ''' into a readable name.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term5InvoiceLineID_SourceType As Byte
        Get
            ' The design-time value is 0, which the formatted companion renders as "Manual".
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            Return Term5InvoiceLineID_DLInvoiceLineLK?.SourceType
        End Get
    End Property
    ''' <summary>
    ''' Maps the numeric source type to a fixed English name unless the formatting hook supplies its
    ''' own text. These names are literals and do not go through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Formatted As String
        Get
            Dim result As String = ""
            ' The mapping below runs only when the hook returns False, so a hook can also rename
            ' or translate the codes.
            If Not UserGetFormattedValue("Term5InvoiceLineID_SourceType", result) Then
                ' Each Case tests a single constant, so their order (with 19 listed before 2) does
                ' not affect the result. For example, 19 gives "Delivery Charge" and 3 gives "Hire
                ' Charge".
                Select Case Term5InvoiceLineID_SourceType
                    Case 0
                        result = "Manual"
                    Case 1
                        result = "Tuition Charge"
                    Case 11
                        result = "Audition"
                    Case 12
                        result = "Event Charge"
                    Case 13
                        result = "Study Charge"
                    Case 15
                        result = "Exam Session Charge"
                    Case 16
                        result = "Group Membership Extra"
                    Case 17
                        result = "Event Extra"
                    Case 18
                        result = "Exam Session Accompanist"
                    Case 19
                        result = "Delivery Charge"
                    Case 2
                        result = "Group Membership"
                    Case 20
                        result = "Exam Certificate Cost"
                    Case 21
                        result = "Resource Purchase"
                    Case 3
                        result = "Hire Charge"
                    Case 4
                        result = "School Contract"
                    Case 5
                        result = "Tuition Subsidy"
                    Case 6
                        result = "Hire Subsidy"
                    ' Any code without a Case, such as 7 through 10 or 14, gives an empty string
                    ' rather than the number.
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Caption for the source type field as a whole. The per-code properties below only control
    ''' visibility.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term5InvoiceLineID_SourceType", result) Then
                result = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' With no hook decision, the source type is always visible; the value 0 is a real code
    ''' ("Manual"), so it is not treated as empty.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches give True, so Search view does not hide this field even when
                    ' the code is 0.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Search Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Manual" (code 0) option of the source type, asked of the hook under its
    ''' own key with "_Manual" appended to the field key.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' The option-level properties have no view-mode branch: without a hook decision
                ' the option is simply shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Tuition Charge" option (code 1), controlled only through its own hook
    ''' key.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_TuitionCharge")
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
    ''' Visibility of the "Audition" option (code 11). Hide from the hook removes only this option,
    ''' not the whole source type field.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_Audition")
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
    ''' Visibility of the "Event Charge" option (code 12), following the same three-state rule as
    ''' the other options.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventCharge")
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
    ''' Visibility of the "Study Charge" option (code 13). It is shown unless the hook returns Hide
    ''' or an unhandled value.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_StudyCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_StudyCharge")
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
    ''' Visibility of the "Exam Session Charge" option (code 15), checked under the key ending
    ''' "_ExamSessionCharge".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionCharge")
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
    ''' Visibility of the "Group Membership Extra" option (code 16). Its key is separate from the
    ''' one for plain Group Membership (code 2).
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_GroupMembershipExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_GroupMembershipExtra")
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
    ''' Visibility of the "Event Extra" option (code 17), independent of the Event Charge option's
    ''' key.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_EventExtra_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_EventExtra")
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
    ''' Visibility of the "Exam Session Accompanist" option (code 18), using the same hook-first,
    ''' default-visible rule.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_ExamSessionAccompanist_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_ExamSessionAccompanist")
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
    ''' Visibility of the "Delivery Charge" option (code 19) of the source type. It is separate from
    ''' the DeliveryCharge amount field's own visibility key.
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_DeliveryCharge")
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
    ''' Visibility of the "Group Membership" option (code 2), asked under the key ending
    ''' "_GroupMembership".
    ''' </summary>
    Public ReadOnly Property Term5InvoiceLineID_SourceType_GroupMembership_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term5InvoiceLineID_SourceType_GroupMembership")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook decision the option is shown. As in every getter here, an
                    ' unrecognised enum value hides it instead.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

End Class
