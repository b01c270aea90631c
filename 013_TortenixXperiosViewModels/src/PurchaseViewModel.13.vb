' Exposes the columns of the second term's invoice line, read through
' Term2InvoiceLineID_DLInvoiceLineLK, as read-only properties that a view binds to. Each column
' gets a group of properties: the value, a Label and a Visible flag, plus Formatted text for money
' amounts and the source type. Each value getter returns a fixed value in designer mode. Otherwise
' it reads the lookup with a null-conditional and a typed default, so a missing line yields 0,
' Guid.Empty or Nothing instead of throwing. Label, Formatted and Visible first ask user hooks
' keyed by the property name as a string, and fall back to language strings, culture currency
' formatting or ViewMode rules only when the hook gives no answer.
Imports Microsoft.Extensions.Logging
Imports Tortenix.BIDS.Account.StoredDataAPI
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Proxy
Imports Tortenix.Xperios.Proxy.Impl

Partial Public Class PurchaseViewModel

    '    ' --- Bursary2Amt ---

    ''' <summary>
    ''' Term2Bursary2Amt Visibility
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            ' Every *_Visible getter in this class decides visibility the same way. An explicit
            ' Hide or Show from UserCodeCheckVisibility wins, any enum value not listed hides, and
            ' Notspecified defers to ViewMode. The string key equals the property name, so
            ' renaming the property without changing this literal would move it to a different
            ' hook key.
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Read mode applies the empty-value test. For example, Read mode with
                    ' Bursary2Amt equal to 0 returns False, while any other mode with the same 0
                    ' falls through to Return True below.
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_Bursary2Amt = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            ' Reached from Notspecified whenever the Read-mode test did not return, that is in a
            ' non-Read mode or with a non-zero amount.
            Return True
        End Get
    End Property


    '    ' --- Remission ---

    ''' <summary>
    ''' Term2Remission
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term2InvoiceLineID_Remission As Guid?
        Get
            ' In designer mode it returns a fixed parsed Guid without reading the lookup, so bound
            ' controls still receive a value.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional makes the result Nothing when the term 2 lookup is absent, and
            ' the Visible getter below tests for exactly that with Is Nothing.
            Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Remission_Label As String
        Get
            Dim _parame As String = ""
            ' The hook is asked first. When it returns True, whatever it left in _parame is
            ' returned unchanged and the language lookup is skipped.
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_Remission", _parame)) Then
                ' Fallback label: the language table is queried with key Remission, with the
                ' display text passed as the second argument.
                _parame = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' This nullable Guid is tested with Is Nothing rather than against zero. In Read mode, an
    ''' absent lookup or an unset Remission therefore hides the field.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_Remission Is Nothing Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- RemissionAmt ---

    ''' <summary>
    ''' Term2RemissionAmt
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt As Decimal
        Get
            ' Designer mode returns 1. Because that is non-zero, the Read-mode zero test in the
            ' matching Visible getter leaves the field shown at design time.
            If (Bootstrapper.IsDesignMode) Then Return 1D
            ' When the lookup is Nothing, If() takes its second operand, so the property always
            ' yields a Decimal. For example, no term 2 line gives 0D, which formats as a zero
            ' currency amount and hides in Read mode.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.RemissionAmt, 0D)
        End Get
    End Property

    ''' <summary>
    ''' Formatted text is taken from UserGetFormattedValue when that hook returns True; otherwise
    ''' the amount is rendered as currency.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetFormattedValue("Term2InvoiceLineID_RemissionAmt", _parame)) Then
                ' The {0:c} specifier uses the current culture's currency format. For example,
                ' 1234.5 becomes $1,234.50 under en-US, with the symbol and separators changing by
                ' culture.
                _parame = String.Format("{0:c}", Term2InvoiceLineID_RemissionAmt)
            End If
            Return _parame

        End Get
    End Property

    ''' <summary>
    ''' Label lookup with key RemissionAmt; the second argument carries the spaced display text used
    ''' alongside that key.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_RemissionAmt", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' Same rules as the other amount fields: explicit Show or Hide wins, otherwise a zero
    ''' RemissionAmt is hidden only in Read mode.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_RemissionAmt = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- DiscountCodeID ---

    ''' <summary>
    ''' Term2DiscountCodeID
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID As Guid?
        Get
            ' Like Remission, the designer branch returns a fixed parsed Guid, and runtime reads
            ' pass a nullable Guid straight from the lookup.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing results when the lookup is missing, because no default is substituted for
            ' this nullable column.
            Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeID", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' The nullable DiscountCodeID is tested with Is Nothing, so in Read mode a line without a
    ''' discount code hides this field.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_DiscountCodeID Is Nothing Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- DiscountCodeAmt ---

    ''' <summary>
    ''' Term2DiscountCodeAmt
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            ' The designer value of 1 keeps the zero test in DiscountCodeAmt_Visible from hiding
            ' the field at design time.
            If (Bootstrapper.IsDesignMode) Then Return 1D
            ' A missing lookup gives 0D, which DiscountCodeAmt_Visible treats as empty in Read
            ' mode.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetFormattedValue("Term2InvoiceLineID_DiscountCodeAmt", _parame)) Then
                ' Used only when the format hook declines; renders the discount amount with the
                ' culture's currency pattern.
                _parame = String.Format("{0:c}", Term2InvoiceLineID_DiscountCodeAmt)
            End If
            Return _parame

        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_DiscountCodeAmt", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' Explicit hook answers win; under Notspecified a zero discount amount is hidden only in Read
    ''' mode.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_DiscountCodeAmt = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- DiscountDsc ---

    ''' <summary>
    ''' Term2DiscountDsc
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc As String
        Get
            ' Designer mode returns a fixed literal naming the column, so text-bound controls show
            ' something readable.
            If (Bootstrapper.IsDesignMode) Then Return "(DiscountDsc Value)"
            ' Returns Nothing when the lookup is absent. Unlike the numeric columns, no default
            ' string is substituted.
            Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_DiscountDsc", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' Read-mode rule for a text column: the value is compared with an empty string rather than
    ''' zero.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        ' VB's string = operator treats Nothing as equal to "", so both an absent
                        ' lookup and an empty description hide the field in Read mode.
                        If Term2InvoiceLineID_DiscountDsc = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- SiblingDiscount ---

    ''' <summary>
    ''' Term2SiblingDiscount
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount As Decimal
        Get
            ' A fixed designer value of 1 keeps the Read-mode zero test from hiding Sibling
            ' Discount in the designer.
            If (Bootstrapper.IsDesignMode) Then Return 1D
            ' A missing lookup collapses to 0D, so the Formatted and Visible getters never see
            ' Nothing.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetFormattedValue("Term2InvoiceLineID_SiblingDiscount", _parame)) Then
                ' Currency fallback used only when UserGetFormattedValue returns False.
                _parame = String.Format("{0:c}", Term2InvoiceLineID_SiblingDiscount)
            End If
            Return _parame

        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_SiblingDiscount", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' Sibling Discount is hidden in Read mode only when the value is 0, including the 0 produced
    ''' by a missing lookup.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_SiblingDiscount = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- MultiDiscount ---

    ''' <summary>
    ''' Term2MultiDiscount
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount As Decimal
        Get
            ' Designer mode returns 1; at runtime the lookup value is used, defaulting to 0D.
            If (Bootstrapper.IsDesignMode) Then Return 1D
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.MultiDiscount, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetFormattedValue("Term2InvoiceLineID_MultiDiscount", _parame)) Then
                ' Culture currency rendering of MultiDiscount, used when no hook override is
                ' supplied.
                _parame = String.Format("{0:c}", Term2InvoiceLineID_MultiDiscount)
            End If
            Return _parame

        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_MultiDiscount", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' Multi Discount follows the shared rule: a zero amount is hidden only under Notspecified in
    ''' Read mode.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_MultiDiscount = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- Discount ---

    ''' <summary>
    ''' Term2Discount
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term2InvoiceLineID_Discount As Decimal
        Get
            ' The same designer and runtime pattern as the other Decimal columns; an absent lookup
            ' yields 0D.
            If (Bootstrapper.IsDesignMode) Then Return 1D
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.Discount, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Discount_Formatted As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetFormattedValue("Term2InvoiceLineID_Discount", _parame)) Then
                ' Currency text for Discount, for example 0 renders as the culture's zero amount
                ' such as $0.00 under en-US.
                _parame = String.Format("{0:c}", Term2InvoiceLineID_Discount)
            End If
            Return _parame

        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_Discount_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_Discount", _parame)) Then
                ' The key and the display text are both Discount, the same text that
                ' DiscountDsc_Label passes as its second argument.
                _parame = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' A zero Discount is hidden in Read mode; in Add or Edit the field still shows so it can be
    ''' displayed even when zero.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_Discount = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- DeliveryCharge ---

    ''' <summary>
    ''' Term2DeliveryCharge
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge As Decimal
        Get
            ' Designer mode returns 1 so the Read-mode zero test does not hide Delivery Charge at
            ' design time.
            If (Bootstrapper.IsDesignMode) Then Return 1D
            ' No lookup means 0D, which the Visible getter below treats as empty in Read mode.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetFormattedValue("Term2InvoiceLineID_DeliveryCharge", _parame)) Then
                ' Fallback formatting of the delivery charge in the current culture's currency
                ' pattern.
                _parame = String.Format("{0:c}", Term2InvoiceLineID_DeliveryCharge)
            End If
            Return _parame

        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_DeliveryCharge", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' Standard amount visibility: explicit hook answers win, otherwise hidden only for 0 in Read
    ''' mode.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_DeliveryCharge = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- GoodsValue ---

    ''' <summary>
    ''' Term2GoodsValue
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue As Decimal
        Get
            If (Bootstrapper.IsDesignMode) Then Return 1D
            ' The goods value defaults to 0D when the line lookup is missing.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.GoodsValue, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetFormattedValue("Term2InvoiceLineID_GoodsValue", _parame)) Then
                ' Culture currency format applies only when the format hook returns False.
                _parame = String.Format("{0:c}", Term2InvoiceLineID_GoodsValue)
            End If
            Return _parame

        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_GoodsValue", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' Goods Value is hidden in Read mode when it is 0, and shown in every other mode under
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_GoodsValue = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- VATValue ---

    ''' <summary>
    ''' Term2VATValue
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term2InvoiceLineID_VATValue As Decimal
        Get
            ' As with the other amounts, a designer value of 1 and a runtime default of 0D.
            If (Bootstrapper.IsDesignMode) Then Return 1D
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.VATValue, 0D)
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATValue_Formatted As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetFormattedValue("Term2InvoiceLineID_VATValue", _parame)) Then
                ' VAT is rendered with the culture currency pattern when no override is supplied.
                _parame = String.Format("{0:c}", Term2InvoiceLineID_VATValue)
            End If
            Return _parame

        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_VATValue_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_VATValue", _parame)) Then
                ' Both the key and the text passed are VATValue, so the fallback label shows the
                ' unspaced column name.
                _parame = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' A zero VAT amount is hidden only in Read mode under Notspecified.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_VATValue = 0 Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- Narrative ---

    ''' <summary>
    ''' Term2Narrative
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term2InvoiceLineID_Narrative As String
        Get
            ' Designer mode returns a fixed literal naming the column; runtime reads return
            ' Nothing when the lookup is absent.
            If (Bootstrapper.IsDesignMode) Then Return "(Narrative Value)"
            ' Nothing is passed through unchanged, with no empty-string default.
            Return Me.Term2InvoiceLineID_DLInvoiceLineLK?.Narrative
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_Narrative_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_Narrative", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("Narrative", "Narrative")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' The Read-mode test compares with an empty string, which VB also treats as matching Nothing,
    ''' so an absent narrative hides the field.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                        If Term2InvoiceLineID_Narrative = "" Then Return False
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- LedgerCode ---

    ''' <summary>
    ''' Term2LedgerCode
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode As Guid
        Get
            ' Designer mode returns a fixed parsed Guid for this non-nullable column.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' LedgerCode is a plain Guid, so a missing lookup becomes Guid.Empty and callers
            ' cannot tell it apart from a stored Guid.Empty.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.LedgerCode, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_LedgerCode", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the Read-mode branch contains no test, so every view mode reaches Return
    ''' True. Only Hide, or an enum value not listed, hides Ledger Code.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If (Me.ViewMode = EViewMode.Read) Then
                    End If
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    '    ' --- ServiceType ---

    ''' <summary>
    ''' ServiceType
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term2InvoiceLineID_ServiceType As Guid
        Get
            ' Like LedgerCode, a fixed parsed Guid in designer mode and Guid.Empty when the lookup
            ' is missing.
            If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.ServiceType, Guid.Empty)
        End Get
    End Property
    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_ServiceType", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' Every ViewMode arm of the inner Select is empty, so Notspecified always ends at Return True.
    ''' Only an explicit Hide, or an unlisted enum value, hides Service Type.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EViewMode.Read
                        Case EViewMode.Add
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' SourceType
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term2InvoiceLineID_SourceType As Byte
        Get
            ' Designer mode returns 0, which the Formatted getter renders as Manual.
            If (Bootstrapper.IsDesignMode) Then Return 0
            ' CByte(0) keeps the If() result typed as Byte. A missing lookup gives 0, which also
            ' formats as Manual.
            Return If(Me.Term2InvoiceLineID_DLInvoiceLineLK?.SourceType, CByte(0))
        End Get
    End Property

    ''' <summary>
    ''' Friendly rendering of property Term2SourceType.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Formatted As String
        Get
            Dim _parame As String = ""
            ' The built-in labels are used only when the hook returns False. Each listed code then
            ' returns its text directly from inside the Select, so _parame is returned only when
            ' the hook supplied the text.
            If (Not Me.UserGetFormattedValue("Term2InvoiceLineID_SourceType", _parame)) Then
                ' Cases appear in text order (0, 1, 11, 12 and so on, with 2 after 19) rather than
                ' numeric order. This has no effect, because Select matches by value; for example,
                ' 19 gives Delivery Charge and 2 gives Group Membership.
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
                    ' Any code without a case, such as 7 through 10, 14, or anything above 21,
                    ' yields an empty string.
                    Case Else
                        Return ""
                End Select
            End If
            Return _parame
        End Get
    End Property

    Public ReadOnly Property Term2InvoiceLineID_SourceType_Label As String
        Get
            Dim _parame As String = ""
            If (Not Me.UserGetLabelDsc("Term2InvoiceLineID_SourceType", _parame)) Then
                _parame = XperiosLanguage.GetLanguageString("SourceType", "Source Type")
            End If
            Return _parame
        End Get
    End Property

    ''' <summary>
    ''' As with ServiceType, every ViewMode arm is empty, so Notspecified shows Source Type in every
    ''' mode.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case EViewMode.Read
                        Case EViewMode.Add
                        Case Else
                    End Select
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the Manual choice, independent of the current SourceType value.
    ''' Notspecified has no body and falls through to Return True, so only Hide or an unlisted enum
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_Manual")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule for Tuition Charge: the hook key is the property name, and the option
    ''' is shown unless the hook answers Hide or returns an unlisted value.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_TuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_TuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The Audition option is visible by default and is hidden only through the hook.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_Audition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_Audition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            Return True
        End Get
    End Property

    ''' <summary>
    ''' The Event Charge option follows the same hook-only rule as the other per-option getters.
    ''' </summary>
    Public ReadOnly Property Term2InvoiceLineID_SourceType_EventCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2InvoiceLineID_SourceType_EventCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Case Else
                    Return False
            End Select
            ' Reached for Notspecified, so by default the Event Charge option is shown.
            Return True
        End Get
    End Property

    '    ' --- SourceID --- Removed as cannot be rendered on all types i.e. 1000000000 for resource purchase.

End Class
