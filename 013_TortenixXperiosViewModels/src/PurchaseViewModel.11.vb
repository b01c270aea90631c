' Exposes the fields of the invoice line reached through Term1InvoiceLineID_DLInvoiceLineLK as
' read-only properties of the purchase view model. Each field comes as a family of getters: a
' value, and where present a formatted text, a label and a visibility flag. Value getters return a
' fixed placeholder in design mode, the type's default when the lookup is absent, and otherwise
' the matching field of the lookup view model. The formatted, label and visibility getters first
' ask the User* hooks, using a key of the form Term1InvoiceLineID_<field>, and use their built-in
' result only when the hook gives no answer. Visibility fallbacks read ViewMode, and for most
' fields they read the value property again to hide empty values in Display mode.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.PurchaseViewModel

Partial Public Class PurchaseViewModel

    ''' <summary>
    ''' Visibility is decided in two stages. A Hide or Show answer from UserCodeCheckVisibility wins
    ''' outright. Only Notspecified falls through to the ViewMode rule, and any other enum value
    ''' hides the field. In Display mode the discount code is hidden when
    ''' Term1InvoiceLineID_DiscountCodeID Is Nothing, so a read-only form leaves out an unset code;
    ''' every other view mode shows it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is consulted only here, after the hook has expressed no preference,
                    ' so a hook answer overrides the mode-based rule in every mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.Display
                            If Term1InvoiceLineID_DiscountCodeID Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Reached only by an enum value other than the three tested above; such an answer
                ' hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The amount is read from the invoice line lookup on every call, and nothing is cached in this
    ''' getter, so it always reflects what Term1InvoiceLineID_DLInvoiceLineLK returns at that
    ''' moment. In design mode the lookup is never touched and 1 is returned, which gives the
    ''' designer a non-zero amount to lay out.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The lookup property is read once into a local, so the null test and the field read
            ' below use the same instance even if the property would return something different on
            ' a second read.
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                ' Nothing converted to Decimal is 0, so an absent invoice line reads as a zero
                ' amount instead of raising an error. Callers therefore cannot tell a missing line
                ' from a stored zero.
                Return Nothing
            Else
                Return sDLInvoiceLineLK.DiscountCodeAmt
            End If
        End Get
    End Property

    ''' <summary>
    ''' UserGetFormattedValue gets the first say: when it returns True, the string it filled is
    ''' shown as is. Otherwise the amount is formatted with the "c" currency specifier of the
    ''' current culture, so 12.5 shows as £12.50 under en-GB and $12.50 under en-US. An absent line
    ''' shows the currency form of 0.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim formatString As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_DiscountCodeAmt", formatString) = True Then Return formatString
            Return String.Format("{0:c}", Term1InvoiceLineID_DiscountCodeAmt)
        End Get
    End Property

    ''' <summary>
    ''' A caption supplied by UserGetLabelDsc overrides the default. Otherwise the text comes from
    ''' XperiosLanguage.GetLanguageString, given the bare column name DiscountCodeAmt and the
    ''' English text Discount Code Amt. The hook key carries the Term1InvoiceLineID_ prefix but the
    ''' language key does not.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_DiscountCodeAmt", outString) Then Return outString
            Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
       End Get
    End Property

    ''' <summary>
    ''' In Display mode the amount is hidden when it equals 0. This also covers an absent invoice
    ''' line, because the value getter turns that case into 0. For example, a line whose
    ''' DiscountCodeAmt is 0 is hidden on a Display form but shown in any other view mode.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.Display
                            If Term1InvoiceLineID_DiscountCodeAmt = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The getter itself does not enforce the 255 limit named in the attribute; it returns the
    ''' lookup's text unchanged. Design mode returns a bracketed placeholder, and an absent lookup
    ''' returns Nothing rather than a blank string.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                Return Nothing
            Else
                Return sDLInvoiceLineLK.DiscountDsc
            End If
        End Get
    End Property

    ''' <summary>
    ''' The default English caption is Discount rather than the column name. This is the same
    ''' default text used by Term1InvoiceLineID_Discount_Label, so both fields show the same caption
    ''' unless a hook or translation tells them apart.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_DiscountDsc", outString) Then Return outString
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
       End Get
    End Property

    ''' <summary>
    ''' Follows the same hook-then-ViewMode order as the amount fields, but the Display-mode test
    ''' here is a string comparison instead of a zero test.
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
                        Case TortenixCoreEnums.FormViewModeEnum.Display
                            ' VB string equality treats Nothing and a zero-length string as equal.
                            ' So both a missing invoice line and a blank description hide the
                            ' field in Display mode.
                            If Term1InvoiceLineID_DiscountDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same lookup pattern as the other amounts: placeholder 1 in design mode, 0 when
    ''' there is no invoice line, and otherwise the lookup's SiblingDiscount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                Return Nothing
            Else
                Return sDLInvoiceLineLK.SiblingDiscount
            End If
        End Get
    End Property

    ''' <summary>
    ''' When no hook override is given, a sibling discount of 7.25 shows as £7.25 under en-GB. The
    ''' currency symbol and separators follow the current culture, not the invoice.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim formatString As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_SiblingDiscount", formatString) = True Then Return formatString
            Return String.Format("{0:c}", Term1InvoiceLineID_SiblingDiscount)
        End Get
    End Property

    ''' <summary>
    ''' The language key SiblingDiscount is looked up only after the hook declines, so a per-form
    ''' hook caption takes precedence over any translation.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SiblingDiscount", outString) Then Return outString
            Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
       End Get
    End Property

    ''' <summary>
    ''' The hook key Term1InvoiceLineID_SiblingDiscount must match the string used here exactly. A
    ''' hook registered under another spelling gets no match, so the property falls back to the
    ''' ViewMode rule.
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
                        Case TortenixCoreEnums.FormViewModeEnum.Display
                            ' Only an exact 0 hides the value in Display mode. Any non-zero value,
                            ' including a negative one, is shown.
                            If Term1InvoiceLineID_SiblingDiscount = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read on every call from the lookup with no local copy kept, so a change in the lookup is
    ''' seen the next time the property is read.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                ' This yields Decimal 0, which the Display-mode check in
                ' Term1InvoiceLineID_MultiDiscount_Visible treats exactly like a stored zero.
                Return Nothing
            Else
                Return sDLInvoiceLineLK.MultiDiscount
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to "{0:c}" only when UserGetFormattedValue does not return True. A hook that
    ''' returns True with an empty string therefore shows nothing, rather than the currency form.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim formatString As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_MultiDiscount", formatString) = True Then Return formatString
            Return String.Format("{0:c}", Term1InvoiceLineID_MultiDiscount)
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_MultiDiscount", outString) Then Return outString
            Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
       End Get
    End Property

    ''' <summary>
    ''' The result depends on the current values of both ViewMode and the multi discount, so a
    ''' binding must be refreshed after either one changes for the flag to follow.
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
                        Case TortenixCoreEnums.FormViewModeEnum.Display
                            If Term1InvoiceLineID_MultiDiscount = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns the lookup's Discount field. Its caption default is shared with the discount
    ''' description, see Term1InvoiceLineID_DiscountDsc_Label.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term1InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                Return Nothing
            Else
                Return sDLInvoiceLineLK.Discount
            End If
        End Get
    End Property

    ''' <summary>
    ''' For example, with a Discount of 10 and no hook override, en-US shows $10.00. With no invoice
    ''' line the same path shows the currency form of 0.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Discount_Formatted As String
        Get
            Dim formatString As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_Discount", formatString) = True Then Return formatString
            Return String.Format("{0:c}", Term1InvoiceLineID_Discount)
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_Discount_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Discount", outString) Then Return outString
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
       End Get
    End Property

    ''' <summary>
    ''' In Display mode the flag is False when the discount is 0, which includes the case where no
    ''' invoice line is loaded. In every other view mode it is True unless the hook hides it.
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
                        Case TortenixCoreEnums.FormViewModeEnum.Display
                            If Term1InvoiceLineID_Discount = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1 and an absent lookup returns 0, so a delivery charge of 0 in Display
    ''' mode cannot be told apart from a missing line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                Return Nothing
            Else
                Return sDLInvoiceLineLK.DeliveryCharge
            End If
        End Get
    End Property

    ''' <summary>
    ''' A charge of 3.5 with no hook override shows as £3.50 under en-GB.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim formatString As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_DeliveryCharge", formatString) = True Then Return formatString
            Return String.Format("{0:c}", Term1InvoiceLineID_DeliveryCharge)
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_DeliveryCharge", outString) Then Return outString
            ' The default English caption Delivery Charge is the same text that
            ' Term1InvoiceLineID_SourceType_Formatted shows for source code 19.
            Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
       End Get
    End Property

    ''' <summary>
    ''' The Display-mode test reads Term1InvoiceLineID_DeliveryCharge, so it goes through the lookup
    ''' again each time the flag is asked for.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.Display
                            If Term1InvoiceLineID_DeliveryCharge = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Goods value follows the common pattern: placeholder, then zero for a missing line, then the
    ''' lookup field.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                Return Nothing
            Else
                Return sDLInvoiceLineLK.GoodsValue
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook key Term1InvoiceLineID_GoodsValue is shared with the label and visibility hooks.
    ''' Each hook call uses the same key, and the method called tells the three requests apart.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim formatString As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_GoodsValue", formatString) = True Then Return formatString
            Return String.Format("{0:c}", Term1InvoiceLineID_GoodsValue)
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_GoodsValue", outString) Then Return outString
            Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
       End Get
    End Property

    ''' <summary>
    ''' A goods value of 0 hides the field in Display mode; a value of 0.01 shows it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.Display
                            If Term1InvoiceLineID_GoodsValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The returned VAT value is the lookup's stored field. It is not derived here from the goods
    ''' value or any rate.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term1InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                Return Nothing
            Else
                Return sDLInvoiceLineLK.VATValue
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATValue_Formatted As String
        Get
            Dim formatString As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_VATValue", formatString) = True Then Return formatString
            ' Uses the same currency formatting as the other amounts: 1.2 shows as £1.20 under
            ' en-GB.
            Return String.Format("{0:c}", Term1InvoiceLineID_VATValue)
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_VATValue_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_VATValue", outString) Then Return outString
            ' The default English text VATValue has no space, unlike the spaced captions of the
            ' other fields, so the fallback caption reads as the bare column name.
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
       End Get
    End Property

    ''' <summary>
    ''' A VAT value of 0, or a missing invoice line, hides the field in Display mode. The hook can
    ''' still force it to show with Show.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.Display
                            If Term1InvoiceLineID_VATValue = 0 Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' As with the discount description, MaxLength 1000 is not applied by this getter. A missing
    ''' lookup gives Nothing, and design mode gives a bracketed placeholder.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term1InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Narrative Value)"
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                Return Nothing
            Else
                Return sDLInvoiceLineLK.Narrative
            End If
        End Get
    End Property

    ''' <summary>
    ''' The language key and the English default are both Narrative, so the fallback caption is the
    ''' same whether or not a translation exists for that key.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_Narrative", outString) Then Return outString
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
       End Get
    End Property

    ''' <summary>
    ''' A Display form hides the narrative when it is Nothing or zero-length, because VB string
    ''' equality treats the two as equal. Whitespace-only text is not equal to "" and is shown.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.FormViewModeEnum.Display
                            If Term1InvoiceLineID_Narrative = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Design mode returns a fixed parsed GUID placeholder. An absent lookup returns Nothing, which
    ''' for the Guid structure means its default value, not a null reference, so callers always
    ''' receive a Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                Return Nothing
            Else
                Return sDLInvoiceLineLK.LedgerCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only the label and visibility are offered for this field; there is no formatted text
    ''' property here for the GUID.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_LedgerCode", outString) Then Return outString
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
       End Get
    End Property

    ''' <summary>
    ''' The Notspecified branch holds only Case Else. So, unlike the amount and text fields, the
    ''' ledger code is visible in every view mode, Display included, even when no invoice line is
    ''' loaded.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' Uses the same Guid handling as the ledger code: a placeholder in design mode, and the Guid
    ''' default for a missing lookup.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                Return Nothing
            Else
                Return sDLInvoiceLineLK.ServiceType
            End If
        End Get
    End Property

    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_ServiceType", outString) Then Return outString
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
       End Get
    End Property

    ''' <summary>
    ''' Has no Display-mode emptiness test. When the hook returns Notspecified, the service type
    ''' shows in every view mode.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' Returns 0 explicitly when the lookup is absent, and also in design mode.
    ''' Term1InvoiceLineID_SourceType_Formatted maps 0 to Manual, so both cases display as Manual.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term1InvoiceLineID_SourceType As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 0
            Dim sDLInvoiceLineLK As LKDLInvoiceLineViewModel = Term1InvoiceLineID_DLInvoiceLineLK
            If sDLInvoiceLineLK Is Nothing Then
                Return 0
            Else
                Return sDLInvoiceLineLK.SourceType
            End If
        End Get
    End Property

    ''' <summary>
    ''' The cases are listed in the text-sorted order of their codes, so 11 comes before 2. Select
    ''' Case compares the Byte numerically and the first matching Case wins, so the listing order
    ''' has no effect: 2 yields Group Membership and 20 yields Exam Certificate Cost. Codes with no
    ''' Case, such as 7 or 14, reach Case Else and show blank text. Unlike the labels, these texts
    ''' are not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Formatted As String
        Get
            Dim formatString As String = ""
            If UserGetFormattedValue("Term1InvoiceLineID_SourceType", formatString) = True Then Return formatString
            Select Case Term1InvoiceLineID_SourceType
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
                Case Else
                    Return ""
            End Select
       End Get
    End Property

    ''' <summary>
    ''' The caption for the source type comes from the hook, or otherwise from the SourceType
    ''' language key with the English text Source Type.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Label As String
        Get
            Dim outString As String = ""
            If UserGetLabelDsc("Term1InvoiceLineID_SourceType", outString) Then Return outString
            Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")
       End Get
    End Property

    ''' <summary>
    ''' As with the ledger code, the Notspecified answer shows the field in every view mode. A
    ''' stored 0 is not hidden in Display mode, since 0 carries the meaning Manual.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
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
    ''' Visibility for the Manual option asks the user hook under its own key, and ignores both
    ''' ViewMode and the current source type value. Notspecified shows the option, and any
    ''' unrecognised answer hides it.
    ''' </summary>
    Public ReadOnly Property Term1InvoiceLineID_SourceType_Manual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term1InvoiceLineID_SourceType_Manual")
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
    ''' Uses the same rule as the Manual option, under the key
    ''' Term1InvoiceLineID_SourceType_TuitionCharge. Hiding this option through the hook does not
    ''' change the field-level Term1InvoiceLineID_SourceType_Visible flag, which uses a different
    ''' key.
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
    ''' Its key suffix matches the text shown for code 11. When the hook gives Notspecified the
    ''' option is shown.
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
    ''' Its key suffix matches the text for code 12. Only a Hide answer, or an answer outside the
    ''' three known values, hides it.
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
    ''' Its key suffix matches the text for code 13. There is no ViewMode branch, so Display and
    ''' other modes are treated alike.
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
    ''' Its key suffix matches the text for code 15. The hook is asked on every read; no answer is
    ''' stored.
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
    ''' Its key suffix matches the text for code 16. Its visibility does not depend on whether an
    ''' invoice line is loaded.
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
    ''' Its key suffix matches the text for code 17. When the hook answers Show or Notspecified, the
    ''' option is visible.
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
    ''' Its key suffix matches the text for code 18. The option stays visible by default unless the
    ''' hook hides it.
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
    ''' Its key suffix matches the text for code 19. This key is separate from
    ''' Term1InvoiceLineID_DeliveryCharge, so hiding the delivery charge amount does not hide this
    ''' option, and hiding this option does not hide the amount.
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
    ''' Its key suffix matches the text for code 2. Because the key is the full suffix, the hook
    ''' answer for GroupMembership does not apply to GroupMembershipExtra.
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
    ''' Its key suffix matches the text for code 20. When the hook does not specify, the option is
    ''' shown.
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
    ''' Its key suffix matches the text for code 21, the highest code that
    ''' Term1InvoiceLineID_SourceType_Formatted names. The same hook-only rule applies as for the
    ''' other options.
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

End Class
