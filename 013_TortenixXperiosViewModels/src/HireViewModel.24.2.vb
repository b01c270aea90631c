' Exposes on the hire view model the read-only fields of one related invoice line, taken from the
' lookup object held in Term4InvoiceLineID_DLInvoiceLineLK. A view can bind to these fields:
' discount amounts and types, goods and VAT values, narrative, ledger and service identifiers, and
' source type. Most fields come as a family of a value getter plus _Formatted, _Label and _Visible
' companions. The value getter reads the lookup and falls back to a type default when it is
' Nothing, or to a fixed sample in design mode. Each companion first asks an overridable User*
' hook and computes its own default only when the hook declines. Nothing is cached, so every
' getter reads the lookup again and reflects its current state.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits Tortenix.Xperios.ViewModels.PupilActivityViewModel

    '--------------------------------------------------------------
    'START DCode

    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            ' Visibility is decided in two stages. The UserCodeCheckVisibility hook, keyed by this
            ' field's name string, can force the field Hidden or Visible outright. Only when it
            ' answers Automatic does the getter apply its own rule. Every _Visible property below
            ' repeats this shape with its own key string, so renaming a field means keeping that
            ' string in step with whatever the hook expects.
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                ' An explicit Visible wins even in View mode with a zero amount, so the hook can
                ' keep an empty field on screen.
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Under Automatic, any mode other than View always shows the field. View mode
                    ' hides it only when there is nothing to show, which for this decimal means
                    ' exactly 0D: 0.00 hides but 0.01 shows.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term4InvoiceLineID_DiscountCodeAmt = 0D Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled cases hides the field. A new member
                ' added to CheckVisibilityEnum would therefore default to hidden here until this
                ' Select is extended.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries the table name, the column name and a 255-character maximum length as
    ''' metadata for an editor. The property itself has no setter, so nothing here writes back to
    ''' the invoice line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc As String
        Get
            ' Design mode returns a readable placeholder without touching the lookup, so a
            ' designer surface shows text even though no record is loaded.
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            End If
            ' The lookup is read once into a local, so the Nothing test and the member access use
            ' the same instance. When no invoice line is linked, the property yields Nothing
            ' instead of throwing a null reference error.
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                Return Nothing
            End If
            Return lookup.DiscountDsc
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim result As String = ""
            ' The UserGetLabelDsc hook may supply the caption through result. Only when it returns
            ' False is XperiosLanguage asked for the DiscountDsc key together with the text
            ' "Discount". Every _Label property in this file uses this same two-step shape,
            ' differing only in key and text.
            If Not UserGetLabelDsc("Term4InvoiceLineID_DiscountDsc", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            ' The key passed here is the field name, not the column name, so hook code
            ' distinguishes these invoice-line fields from any other DiscountDsc column on the
            ' model.
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' VB string equality treats Nothing as equal to "". A missing lookup,
                        ' which makes the value Nothing, therefore hides the field in View mode
                        ' just as an empty description does, and the comparison never throws.
                        If Term4InvoiceLineID_DiscountDsc = "" Then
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
    ''' A MaxLength of 1 matches the single-letter codes that the _Formatted property below decodes.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType As String
        Get
            ' Returning "P" in design mode gives the formatted companion a known code, which it
            ' displays as "Percentage".
            If Bootstrapper.IsDesignMode Then
                Return "P"
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                Return Nothing
            End If
            Return lookup.SiblingDiscountType
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Formatted As String
        Get
            Dim result As String = ""
            ' The UserGetFormattedValue hook gets first chance to fill result. If it returns True,
            ' the default decoding is skipped entirely, even when the hook left result empty.
            If Not UserGetFormattedValue("Term4InvoiceLineID_SiblingDiscountType", result) Then
                ' The Nothing test runs first, so a missing lookup gives an empty string before
                ' the Select runs.
                If Term4InvoiceLineID_SiblingDiscountType Is Nothing Then
                    result = ""
                Else
                    ' The one-letter code maps to display text: "P" becomes "Percentage" and "V"
                    ' becomes "Value". Any other code becomes an empty string, including lowercase
                    ' "p" under the default Option Compare Binary.
                    Select Case Term4InvoiceLineID_SiblingDiscountType
                        Case "P"
                            result = "Percentage"
                        Case "V"
                            result = "Value"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_SiblingDiscountType", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Visible As Boolean
        Get
            ' In View mode an unknown code such as "X" still counts as present here, even though
            ' its formatted text is empty, because this test looks at the raw code, not the
            ' decoded one.
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term4InvoiceLineID_SiblingDiscountType = "" Then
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
    ''' Unlike the value-driven _Visible properties, this option ignores ViewMode and the current
    ''' code. Under Automatic it always shows, so only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Percentage_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountType_Percentage")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This follows the same rule as the Percentage option but has its own key, so the hook can
    ''' hide either option on its own.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountType_Value_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountType_Value")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This value is a Single, unlike the Decimal money amounts, so its formatted companion uses
    ''' general formatting instead of currency.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscountValue")>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode yields 1.0F, a non-zero sample that passes the View-mode zero test
                ' in the _Visible property.
                Return 1.0F
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                ' A missing lookup gives 0.0F, which the _Visible property treats as nothing to
                ' show in View mode.
                Return 0.0F
            End If
            Return lookup.SiblingDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Formatted As String
        Get
            Dim result As String = ""
            ' If the hook declines, the default formatting below runs.
            If Not UserGetFormattedValue("Term4InvoiceLineID_SiblingDiscountValue", result) Then
                ' General format "{0}" prints the Single in the current culture without currency
                ' symbol or fixed decimals. For example, 12.5F becomes "12.5" under an English
                ' culture and "12,5" under a German one.
                result = String.Format("{0}", Term4InvoiceLineID_SiblingDiscountValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_SiblingDiscountValue", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The zero test is an exact floating-point comparison. Only a stored value
                        ' of exactly 0 hides the field, while 0.0001F still counts as present and
                        ' shows.
                        If Term4InvoiceLineID_SiblingDiscountValue = 0.0F Then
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
    ''' This is a Decimal money amount, with the same defaults as the other decimal fields: 1D in
    ''' design mode and 0D when no invoice line is linked.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                Return 0D
            End If
            Return lookup.SiblingDiscount
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_SiblingDiscount", result) Then
                ' Currency format "{0:c}" takes the symbol and decimal places from the current
                ' culture, so 12.5D renders as "$12.50" under en-US. A missing lookup therefore
                ' formats as a zero amount rather than blank text, even though _Visible may hide
                ' it in View mode.
                result = String.Format("{0:c}", Term4InvoiceLineID_SiblingDiscount)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_SiblingDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Decimal comparison is exact, so 0.00D and 0D both equal zero and hide
                        ' the field in View mode regardless of their stored scale.
                        If Term4InvoiceLineID_SiblingDiscount = 0D Then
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
    ''' Unlike SiblingDiscountType, there is no _Formatted property for this code. Whatever
    ''' one-letter code the lookup holds is exposed only as the raw string.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountType", MaxLength:=1)>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode sample here is descriptive text rather than one of the codes.
                Return "(MultiDiscountType Value)"
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                Return Nothing
            End If
            Return lookup.MultiDiscountType
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_MultiDiscountType", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscountType", "Multi Discount Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_MultiDiscountType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A Nothing code from a missing lookup compares equal to "" here as well,
                        ' so View mode hides it.
                        If Term4InvoiceLineID_MultiDiscountType = "" Then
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
    ''' This is the Single counterpart of SiblingDiscountValue for the multi discount. It gets
    ''' general rather than currency formatting and exact-zero hiding in View mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscountValue")>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                Return 0.0F
            End If
            Return lookup.MultiDiscountValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_MultiDiscountValue", result) Then
                ' With general formatting, 5F prints as "5" with no trailing decimals, while 7.25F
                ' prints as "7.25" under an English culture.
                result = String.Format("{0}", Term4InvoiceLineID_MultiDiscountValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_MultiDiscountValue", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscountValue", "Multi Discount Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscountValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_MultiDiscountValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' As with the sibling value, only an exact 0.0F hides the field in View
                        ' mode.
                        If Term4InvoiceLineID_MultiDiscountValue = 0.0F Then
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
    ''' This is a Decimal amount that is formatted as currency and hidden at exactly zero in View
    ''' mode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                Return 0D
            End If
            Return lookup.MultiDiscount
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_MultiDiscount", result) Then
                ' Currency formatting shows 3D as "$3.00" under en-US. The hook can replace this
                ' text wholesale by returning True.
                result = String.Format("{0:c}", Term4InvoiceLineID_MultiDiscount)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_MultiDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term4InvoiceLineID_MultiDiscount = 0D Then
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
    ''' Discount is read straight from the lookup. No total is computed here from the sibling, multi
    ''' or code amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term4InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                Return 0D
            End If
            Return lookup.Discount
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Discount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_Discount", result) Then
                ' With no lookup the value is 0D, so this shows a zero currency amount such as
                ' "$0.00" under en-US.
                result = String.Format("{0:c}", Term4InvoiceLineID_Discount)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Discount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Discount", result) Then
                result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term4InvoiceLineID_Discount = 0D Then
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
    ''' GoodsValue is passed through unchanged from the lookup. This view model does no arithmetic
    ''' on it with Discount or VATValue.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                Return 0D
            End If
            Return lookup.GoodsValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_GoodsValue", result) Then
                ' This is the same culture-driven currency formatting as the discount amounts, so
                ' changing the thread culture changes both the symbol and the decimal separator.
                result = String.Format("{0:c}", Term4InvoiceLineID_GoodsValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_GoodsValue", result) Then
                result = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Term4InvoiceLineID_GoodsValue = 0D Then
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
    ''' VATValue is likewise a plain pass-through Decimal with the standard design-mode and
    ''' missing-lookup defaults.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term4InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1D
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                Return 0D
            End If
            Return lookup.VATValue
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATValue_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_VATValue", result) Then
                result = String.Format("{0:c}", Term4InvoiceLineID_VATValue)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATValue_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_VATValue", result) Then
                result = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' A zero VAT amount is hidden in View mode but stays visible while
                        ' editing, so an editor always has the field to show.
                        If Term4InvoiceLineID_VATValue = 0D Then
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
    ''' Narrative carries a 255-character limit in its metadata, the same as DiscountDsc.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=255)>
    Public ReadOnly Property Term4InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                Return Nothing
            End If
            Return lookup.Narrative
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Narrative_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Narrative", result) Then
                result = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An empty or missing narrative hides the field in View mode, relying on
                        ' VB treating Nothing as equal to "".
                        If Term4InvoiceLineID_Narrative = "" Then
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
    ''' The identifier fields return a Guid and have no _Formatted companion, so a view receives the
    ''' raw identifier.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term4InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode parses a fixed literal instead of reading the lookup.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                ' A missing lookup returns Guid.Empty rather than throwing.
                Return Guid.Empty
            End If
            Return lookup.LedgerCode
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_LedgerCode_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_LedgerCode", result) Then
                result = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Under Automatic, identifier fields always show, with no View-mode emptiness
                    ' test. A missing lookup therefore leaves the field visible, and only the hook
                    ' can hide it.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ServiceType follows the same Guid pattern as LedgerCode, with the same design-mode literal
    ''' and missing-lookup default.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term4InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                Return Guid.Empty
            End If
            Return lookup.ServiceType
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ServiceType_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_ServiceType", result) Then
                result = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    ' Like LedgerCode, this field is shown under Automatic whatever its value or
                    ' the current mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' SourceType is a Byte code decoded to text by the _Formatted property below. No _Visible
    ''' property is defined for it here.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term4InvoiceLineID_SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 0
            End If
            Dim lookup As LKDLInvoiceLineViewModel = Term4InvoiceLineID_DLInvoiceLineLK
            If lookup Is Nothing Then
                ' Design mode and a missing lookup both return 0, which _Formatted shows as
                ' "Manual". In the formatted text, an absent invoice line looks the same as a
                ' manual one.
                Return 0
            End If
            Return lookup.SourceType
        End Get
    End Property

    Public ReadOnly Property Term4InvoiceLineID_SourceType_Formatted As String
        Get
            Dim result As String = ""
            ' The formatting hook can replace the decoded name for any code, including ones the
            ' table below leaves blank.
            If Not UserGetFormattedValue("Term4InvoiceLineID_SourceType", result) Then
                ' Codes are decoded through an explicit table with gaps. Codes 0 to 6, 11 to 13
                ' and 15 to 19 have names, while 7 to 10, 14 and anything above 19 fall to Case
                ' Else and show an empty string. For example, 12 gives "Event Charge" and 14 gives
                ' "".
                Select Case Term4InvoiceLineID_SourceType
                    Case 0
                        result = "Manual"
                    Case 1
                        result = "Tuition Charge"
                    Case 2
                        result = "Group Membership"
                    Case 3
                        result = "Hire Charge"
                    Case 4
                        result = "School Contract"
                    Case 5
                        result = "Tuition Subsidy"
                    Case 6
                        result = "Hire Subsidy"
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
                    Case Else
                        result = ""
                End Select
            End If
            Return result
        End Get
    End Property
End Class
'END DCode
