' Exposes the fields of the linked invoice line, held in Term3InvoiceLineID_DLInvoiceLineLK, as
' read-only view-model properties. Each field has a value getter and some of a _Formatted, _Label
' and _Visible companion. Value getters return fixed placeholders when Bootstrapper.IsDesignMode
' is set. Otherwise they read the linked line, and fall back to the type's default when no line is
' linked. Each companion first asks a user hook keyed by the full property name
' (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) and uses built-in behaviour
' only when the hook declines. Built-in visibility depends on ViewMode: Detail hides empty values
' and every other mode shows them.
Option Explicit On
Imports Tortenix.Xperios.Core
Partial Public Class HireViewModel


#Region "Term3InvoiceLineID_DBTableColumnProperties"
    ''' <summary>
    ''' Decides whether Bursary1Amt is shown. A user-code verdict wins outright; otherwise the
    ''' Detail view hides a zero amount and every other view shows the field.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            ' Any hook result other than Hide or Show matches neither Case and falls through to
            ' the ViewMode rules, so the hook only has to answer for fields it wants to force one
            ' way.
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    ' Zero counts as no data here. An amount of 0 hides the field on the detail
                    ' form, and any other value shows it, negatives included. Example: 0 gives
                    ' False and -5.00 gives True.
                    Return If(Term3InvoiceLineID_Bursary1Amt = 0, False, True)

                ' Grid and every mode other than Detail show the column whatever its value, zero
                ' included.
                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Bursary2Amt of the linked invoice line. The attribute records the table and column this
    ''' property maps to; the getter itself reads only the in-memory line object.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt As Decimal
        Get
            ' In design mode the constant 1 is returned without touching the linked line. Because
            ' 1 is non-zero, the Detail visibility rule evaluates to shown.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' With no linked line, Nothing converts to the Decimal default 0. The Detail
                ' visibility rule treats that 0 as empty, so an unlinked line and a real zero
                ' amount look the same.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.Bursary2Amt)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for Bursary2Amt: a hook-supplied string if the hook accepts, otherwise currency
    ''' formatting of the raw amount.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim fmtReturn As String = ""
            ' The hook receives the property name and fills fmtReturn by reference. A True return
            ' makes that string final; on False, whatever it wrote is discarded by falling
            ' through.
            If UserGetFormattedValue("Term3InvoiceLineID_Bursary2Amt", fmtReturn) Then Return fmtReturn
            ' The fallback uses the current culture's currency format, so 1234.5 renders with that
            ' culture's symbol, grouping and decimal places. An unlinked line renders the
            ' culture's form of 0.
            Return String.Format("{0:c}", Term3InvoiceLineID_Bursary2Amt)
        End Get
    End Property
    ''' <summary>
    ''' Caption for Bursary2Amt, resolved from a user override first and the language table second.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim LabelReturn As String = ""
            ' The override key is the prefixed property name, so a custom caption can target this
            ' term's column without affecting others.
            If UserGetLabelDsc("Term3InvoiceLineID_Bursary2Amt", LabelReturn) Then Return LabelReturn
            ' The language lookup is keyed by the bare column name, not the prefixed property
            ' name, and the second argument supplies the readable default text.
            Return XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Bursary2Amt, following the same hook-then-ViewMode order as Bursary1Amt.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    ' Example: an amount of 12.50 gives True in Detail, while an unlinked line
                    ' reads as 0 and gives False.
                    Return If(Term3InvoiceLineID_Bursary2Amt = 0, False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Remission is a nullable Guid, unlike LedgerCode and ServiceType below, so "no value" stays
    ''' distinct from any actual Guid.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term3InvoiceLineID_Remission As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Because the If expression is typed Nullable(Of Guid), Nothing here produces an
                ' empty nullable, not a default Guid, when no line is linked.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.Remission)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for Remission. There is no _Formatted companion, so views bind the raw Guid or
    ''' resolve it themselves.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Remission_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Remission", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("Remission", "Remission")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Remission. The emptiness test here is presence, not zero, because the value
    ''' is a nullable reference.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_Remission_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    ' Detail hides the field only when the nullable has no value. Any Guid the
                    ' nullable holds counts as present and shows it.
                    Return If(Term3InvoiceLineID_Remission Is Nothing, False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' RemissionAmt of the linked line, with the same design-mode constant and zero fallback as the
    ''' other amounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' An unlinked line yields 0, which the _Formatted getter renders as a zero
                ' currency amount instead of a blank.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.RemissionAmt)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for RemissionAmt, hook first, then culture currency format.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim fmtReturn As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_RemissionAmt", fmtReturn) Then Return fmtReturn
            ' Example: 75 renders as the current culture's currency form of 75, and the hook can
            ' replace it entirely, for instance with an empty string.
            Return String.Format("{0:c}", Term3InvoiceLineID_RemissionAmt)
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_RemissionAmt", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for RemissionAmt. In Detail, a zero remission hides the row.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    ' A negative remission amount is non-zero and therefore shown.
                    Return If(Term3InvoiceLineID_RemissionAmt = 0, False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DiscountCodeID of the linked line, held as a nullable Guid like Remission.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID As System.Nullable(Of System.Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The If result keeps the nullable type, so an unlinked line gives an empty
                ' nullable that the visibility rule below reads as absent.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.DiscountCodeID)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for DiscountCodeID. The default text spells out the column name with spaces.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeID", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for DiscountCodeID, based on presence rather than amount.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    ' Detail shows the field whenever a discount code value is present, even if
                    ' DiscountCodeAmt is 0, because the two checks are independent.
                    Return If(Term3InvoiceLineID_DiscountCodeID Is Nothing, False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DiscountCodeAmt of the linked line. It is a Decimal, so absence collapses to 0.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' An unlinked line and a stored zero both come back as 0 and cannot be told apart
                ' here.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.DiscountCodeAmt)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for DiscountCodeAmt, hook first, then culture currency format.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim fmtReturn As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_DiscountCodeAmt", fmtReturn) Then Return fmtReturn
            Return String.Format("{0:c}", Term3InvoiceLineID_DiscountCodeAmt)
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountCodeAmt", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for DiscountCodeAmt.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    ' Example: a discount code present with amount 0 leaves DiscountCodeID visible
                    ' but hides this amount in Detail.
                    Return If(Term3InvoiceLineID_DiscountCodeAmt = 0, False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 255 is declared on the attribute only; this getter returns the stored
    ''' string unchanged and never truncates.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc As String
        Get
            ' In design mode a bracketed placeholder string is returned so the field has visible
            ' text.
            If Bootstrapper.IsDesignMode Then
                Return "(DiscountDsc Value)"
            Else
                ' An unlinked line yields Nothing, not an empty string. Callers concatenating or
                ' measuring it must allow for that.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.DiscountDsc)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for DiscountDsc.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DiscountDsc", LabelReturn) Then Return LabelReturn
            ' The default text is "Discount", the same wording as Term3InvoiceLineID_Discount's
            ' default. Without overrides, the two captions read alike even though their keys
            ' differ.
            Return XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for DiscountDsc, which uses a string emptiness test.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    ' VB's = treats Nothing and "" as equal, so both a missing line and a blank
                    ' description hide the field in Detail. A string of spaces is not equal to ""
                    ' and still shows.
                    Return If(Term3InvoiceLineID_DiscountDsc = "", False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' SiblingDiscount of the linked line, read as a Decimal amount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' An unlinked line gives 0, which the visibility and formatting rules treat like a
                ' real zero discount.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.SiblingDiscount)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for SiblingDiscount. The hook can override the currency format per property
    ''' name.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim fmtReturn As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_SiblingDiscount", fmtReturn) Then Return fmtReturn
            Return String.Format("{0:c}", Term3InvoiceLineID_SiblingDiscount)
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SiblingDiscount", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for SiblingDiscount, hiding a zero value in Detail.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    Return If(Term3InvoiceLineID_SiblingDiscount = 0, False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MultiDiscount of the linked line, following the same pattern as SiblingDiscount.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.MultiDiscount)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for MultiDiscount, hook first, then culture currency format.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim fmtReturn As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_MultiDiscount", fmtReturn) Then Return fmtReturn
            Return String.Format("{0:c}", Term3InvoiceLineID_MultiDiscount)
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_MultiDiscount", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for MultiDiscount. User code can force Show even when the amount is 0.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    Return If(Term3InvoiceLineID_MultiDiscount = 0, False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Discount of the linked line. It is a separate column from DiscountCodeAmt, SiblingDiscount
    ''' and MultiDiscount, and no getter here combines them.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term3InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.Discount)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for Discount. The value is formatted as stored, with no sign change or rounding
    ''' beyond what the currency format applies.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Discount_Formatted As String
        Get
            Dim fmtReturn As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_Discount", fmtReturn) Then Return fmtReturn
            Return String.Format("{0:c}", Term3InvoiceLineID_Discount)
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_Discount_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Discount", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Discount, using the zero test in Detail.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_Discount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    Return If(Term3InvoiceLineID_Discount = 0, False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' DeliveryCharge of the linked line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.DeliveryCharge)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for DeliveryCharge. A free delivery of 0 still formats as a currency zero if
    ''' the field is shown.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim fmtReturn As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_DeliveryCharge", fmtReturn) Then Return fmtReturn
            Return String.Format("{0:c}", Term3InvoiceLineID_DeliveryCharge)
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_DeliveryCharge", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for DeliveryCharge. In Detail, a zero charge hides the row entirely instead of
    ''' showing a zero amount.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    Return If(Term3InvoiceLineID_DeliveryCharge = 0, False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' GoodsValue of the linked line, read as stored with no totals derived from other columns.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term3InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.GoodsValue)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for GoodsValue, hook first, then culture currency format.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim fmtReturn As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_GoodsValue", fmtReturn) Then Return fmtReturn
            Return String.Format("{0:c}", Term3InvoiceLineID_GoodsValue)
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_GoodsValue_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_GoodsValue", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for GoodsValue, using the zero test in Detail.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    Return If(Term3InvoiceLineID_GoodsValue = 0, False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' VATValue of the linked line, read as stored and not computed from GoodsValue.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term3InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' An unlinked line gives 0 here as for every Decimal column in this region.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.VATValue)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for VATValue, hook first, then culture currency format.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_VATValue_Formatted As String
        Get
            Dim fmtReturn As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_VATValue", fmtReturn) Then Return fmtReturn
            Return String.Format("{0:c}", Term3InvoiceLineID_VATValue)
        End Get
    End Property
    Public ReadOnly Property Term3InvoiceLineID_VATValue_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_VATValue", LabelReturn) Then Return LabelReturn
            ' Unlike most defaults here, the default caption is the column name unchanged, with no
            ' added space.
            Return XperiosLanguage.GetLanguageString("VATValue", "VATValue")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for VATValue. A zero-rated line hides this field in Detail.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_VATValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_VATValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    Return If(Term3InvoiceLineID_VATValue = 0, False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The MaxLength of 1000 is declared on the attribute for editors; the getter does no length
    ''' check.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Narrative", MaxLength:=1000)>
    Public ReadOnly Property Term3InvoiceLineID_Narrative As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Narrative Value)"
            Else
                ' Unlinked lines return Nothing, which the visibility rule's string comparison
                ' treats as empty.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.Narrative)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for Narrative; the key and the default text are identical.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_Narrative_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_Narrative", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("Narrative", "Narrative")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for Narrative.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_Narrative_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_Narrative")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            Select Case ViewMode
                Case ViewModeEnum.Detail
                    ' Nothing and "" both compare equal to "" here, so Detail hides the narrative
                    ' in either case.
                    Return If(Term3InvoiceLineID_Narrative = "", False, True)

                Case Else
                    'VM.Grid
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' LedgerCode is a plain Guid, not nullable, so an unlinked line cannot be reported as absent.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "LedgerCode")>
    Public ReadOnly Property Term3InvoiceLineID_LedgerCode As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Nothing converts to the Guid default when no line is linked. The visibility rule
                ' below never inspects the value, so that default is shown like any other.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.LedgerCode)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for LedgerCode.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_LedgerCode_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_LedgerCode", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for LedgerCode, which depends only on the hook.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_LedgerCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_LedgerCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            ' Only Case Else exists here, so unless the hook says Hide, the field shows in Detail
            ' too, even for an unlinked line.
            Select Case ViewMode
                'VM.Grid
                Case Else
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a plain Guid read from the linked line, handled like LedgerCode.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "ServiceType")>
    Public ReadOnly Property Term3InvoiceLineID_ServiceType As System.Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' An unlinked line gives the Guid default rather than an empty nullable.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.ServiceType)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Caption for ServiceType.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_ServiceType_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_ServiceType", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for ServiceType: the hook decides, otherwise the field is always shown.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            ' There is no Detail emptiness test here; every view mode reaches Case Else and
            ' returns True.
            Select Case ViewMode
                'VM.Grid
                Case Else
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' SourceType is stored as a Byte holding a DLInvoiceLineModel.SourceTypeEnum value. The
    ''' _Formatted getter turns it into a caption.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SourceType")>
    Public ReadOnly Property Term3InvoiceLineID_SourceType As System.Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' In design mode 0 is returned, the same value an unlinked line yields below.
                Return 0
            Else
                ' Nothing converts to the Byte default 0, so design mode and an unlinked line
                ' produce the same code.
                Return If(Term3InvoiceLineID_DLInvoiceLineLK Is Nothing, Nothing, Term3InvoiceLineID_DLInvoiceLineLK.SourceType)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Display text for SourceType. Unlike the amounts, it maps the code to a caption instead of
    ''' formatting a number.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceType_Formatted As String
        Get
            Dim fmtReturn As String = ""
            If UserGetFormattedValue("Term3InvoiceLineID_SourceType", fmtReturn) Then Return fmtReturn
            ' The Byte is compared against each enum member in turn. Every listed member maps to a
            ' fixed English caption that does not pass through XperiosLanguage, so only the hook
            ' can localise it.
            Select Case Term3InvoiceLineID_SourceType
                Case DLInvoiceLineModel.SourceTypeEnum.Manual
                    Return "Manual"
                Case DLInvoiceLineModel.SourceTypeEnum.TuitionCharge
                    Return "Tuition Charge"
                Case DLInvoiceLineModel.SourceTypeEnum.AuditionCharge
                    Return "Audition"
                Case DLInvoiceLineModel.SourceTypeEnum.EventCharge
                    Return "Event Charge"
                Case DLInvoiceLineModel.SourceTypeEnum.StudyCharge
                    Return "Study Charge"
                Case DLInvoiceLineModel.SourceTypeEnum.ExamCharge
                    Return "Exam Session Charge"
                Case DLInvoiceLineModel.SourceTypeEnum.ExtraMemberCharge
                    Return "Group Membership Extra"
                Case DLInvoiceLineModel.SourceTypeEnum.ExtraEventCharge
                    Return "Event Extra"
                Case DLInvoiceLineModel.SourceTypeEnum.ExamAccompanistCharge
                    Return "Exam Session Accompanist"
                Case DLInvoiceLineModel.SourceTypeEnum.DeliveryCharge
                    Return "Delivery Charge"
                Case DLInvoiceLineModel.SourceTypeEnum.MembershipCharge
                    Return "Group Membership"
                Case DLInvoiceLineModel.SourceTypeEnum.CertificateCost
                    Return "Exam Certificate Cost"
                Case DLInvoiceLineModel.SourceTypeEnum.ResourcePurchase
                    Return "Resource Purchase"
                Case DLInvoiceLineModel.SourceTypeEnum.HireCharge
                    Return "Hire Charge"
                Case DLInvoiceLineModel.SourceTypeEnum.ContractCharge
                    Return "School Contract"
                Case DLInvoiceLineModel.SourceTypeEnum.TuitionSubsidy
                    Return "Tuition Subsidy"
                Case DLInvoiceLineModel.SourceTypeEnum.HireSubsidy
                    Return "Hire Subsidy"
            End Select
            ' A byte matching none of the listed members, 0 included if no member has that value,
            ' formats as an empty string instead of raising.
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Caption for SourceType, resolved the same two-step way as the others.
    ''' </summary>
    Public ReadOnly Property Term3InvoiceLineID_SourceType_Label As String
        Get
            Dim LabelReturn As String = ""
            If UserGetLabelDsc("Term3InvoiceLineID_SourceType", LabelReturn) Then Return LabelReturn
            Return XperiosLanguage.GetLanguageString("SourceType", "Source Type")
        End Get
    End Property
    ''' <summary>
    ''' Visibility for SourceType.
    ''' </summary>
    Public  ReadOnly Property Term3InvoiceLineID_SourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3InvoiceLineID_SourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select
            ' Like LedgerCode and ServiceType, SourceType has no emptiness test, so only a Hide
            ' from the hook removes it.
            Select Case ViewMode
                'VM.Grid
                Case Else
                    '& Else
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region


End Class
