' Exposes read-only columns of the invoice line reached through Term4InvoiceLineID_DLInvoiceLineLK
' as bindable properties of this partial view model, each tagged with VSEditor naming its table
' and column. Most columns come as a set: the raw value, a _Label that asks UserGetLabelDsc first
' and falls back to XperiosLanguage, and a _Visible that asks UserCodeCheckVisibility and
' otherwise hides empty values in the default view mode. Decimal columns also get a _Formatted
' currency string that UserGetFormattedValue can replace. Each _Formatted and _Visible property
' reads the raw property rather than the lookup, so design-mode placeholders and null fallbacks
' flow into formatting and visibility the same way. Nothing is stored, and every getter recomputes
' on each read.
Imports Tortenix.Xperios.Core

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

    ' Term4InvoiceLineID
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt As Decimal
        Get
            ' In the designer there is no data to look up, so a fixed 1 is returned instead; being
            ' non-zero, it also keeps the zero test in the _Visible property from hiding the field
            ' at design time.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' The null-conditional yields Nothing when no invoice line is loaded, and If turns
            ' that into 0, so a missing line and a stored zero look the same to every caller,
            ' including the zero test in the _Visible property.
            Return If(Term4InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt, 0D)
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Formatted() As String
        Get
            ' Starts empty and is handed to the user hook together with the property name; when
            ' the hook reports it handled the field, the value it left here is returned unchanged.
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_SubsidyAmt", result) Then
                ' Used only when no user override applies. The c specifier formats with the
                ' current culture's currency pattern, so 1234.5 is shown with two decimals, the
                ' culture's currency symbol and its group separators, and the design-time 1 shows
                ' as one unit of currency.
                result = String.Format("{0:c}", Term4InvoiceLineID_SubsidyAmt)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Label() As String
        Get
            Dim result As String = ""
            ' The key passed to the hook is the full property name, not the bare column name, so a
            ' user label override has to be registered under Term4InvoiceLineID_SubsidyAmt.
            If Not UserGetLabelDsc("Term4InvoiceLineID_SubsidyAmt", result) Then
                ' Reached only when no user label applies. Here the bare column name is the
                ' language key, so properties that share a column name also share this text.
                result = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Visible() As Boolean
        Get
            ' User code decides first: an explicit Hide or Show wins regardless of the value and
            ' of the view mode.
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SubsidyAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the default view mode hides empty values; in any other view mode a
                    ' Notspecified answer leaves the field shown, even when it is zero.
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Decimal = Term4InvoiceLineID_SubsidyAmt
                        ' Zero covers both a stored zero and a missing invoice line, because the
                        ' raw property maps Nothing to 0. For example, a line with SubsidyAmt 0.00
                        ' hides here, while 0.01 stays visible.
                        If v = 0 Then Return False
                    End If
                    Return True
                ' Any enum value other than the three handled above hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID As Guid?
        Get
            ' At design time a parsed fixed GUID is returned. A Guid? built from a Guid always has
            ' a value, so the HasValue test in the _Visible property keeps the field shown in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Unlike the decimal columns, no default is substituted here: with no loaded invoice
            ' line the null-conditional returns Nothing.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID_Label() As String
        Get
            Dim result As String = ""
            ' Overrides are keyed by the property name Term4InvoiceLineID_SubsidyTransLineID,
            ' which is the same key the visibility check below sends to user code.
            If Not UserGetLabelDsc("Term4InvoiceLineID_SubsidyTransLineID", result) Then
                result = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SubsidyTransLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Guid? = Term4InvoiceLineID_SubsidyTransLineID
                        ' For GUID columns, emptiness means no value. Whenever the raw property
                        ' returns Nothing, including when no invoice line is loaded, the field
                        ' hides in the default view mode.
                        If Not v.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1 As Guid?
        Get
            ' This follows the same design-time placeholder pattern as the other GUID columns, so
            ' Bursary1 also reports a value in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Bursary1 is read on its own; nothing here checks it against Bursary1Amt.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary1_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Bursary1", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Guid? = Term4InvoiceLineID_Bursary1
                        ' Bursary1 having no value hides only this field.
                        ' Term4InvoiceLineID_Bursary1Amt runs its own zero test, so an amount can
                        ' show without its identifier, and the other way round.
                        If Not v.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2 As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Bursary2 is read independently of Bursary1; neither property consults the other, so
            ' either can be present alone.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary2_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Bursary2", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Guid? = Term4InvoiceLineID_Bursary2
                        ' In a non-default view mode this returns True even when Bursary2 has no
                        ' value, because the HasValue test is skipped there.
                        If Not v.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt As Decimal
        Get
            ' This is the design-time 1 again, which formats as one currency unit and passes the
            ' zero test below.
            If Bootstrapper.IsDesignMode Then Return 1D
            ' Bursary1Amt follows the decimal pattern. A missing invoice line reads as 0, and the
            ' formatted property turns that into a zero currency amount rather than a blank
            ' string.
            Return If(Term4InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt, 0D)
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_Bursary1Amt", result) Then
                ' Formatting calls the raw property again instead of reading the lookup, so both
                ' the design-mode 1 and the 0 fallback reach the output.
                result = String.Format("{0:c}", Term4InvoiceLineID_Bursary1Amt)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Bursary1Amt", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary1Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Decimal = Term4InvoiceLineID_Bursary1Amt
                        ' Worked case: with no loaded invoice line the raw value is 0, so in the
                        ' default view mode this field hides when user code answers Notspecified.
                        ' A Show from user code would still display the 0 amount.
                        If v = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            ' The value is read from the loaded line on every access. Nothing is cached, so a
            ' different lookup object is reflected at the next read.
            Return If(Term4InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt, 0D)
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_Bursary2Amt", result) Then
                ' Negative amounts use the culture's negative currency pattern; -5 is formatted as
                ' a negative sum rather than being blanked.
                result = String.Format("{0:c}", Term4InvoiceLineID_Bursary2Amt)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Bursary2Amt", result) Then
                result = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Bursary2Amt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Decimal = Term4InvoiceLineID_Bursary2Amt
                        ' Only an exact zero counts as empty, so a negative Bursary2Amt still
                        ' keeps the field visible in the default view mode.
                        If v = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term4InvoiceLineID_Remission As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Remission is a GUID column; its amount is a separate decimal property,
            ' Term4InvoiceLineID_RemissionAmt, that is read and shown independently.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Remission_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Remission", result) Then
                result = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Remission_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Remission")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Guid? = Term4InvoiceLineID_Remission
                        ' With no loaded invoice line this field and the remission amount both
                        ' hide in the default view mode: one fails the HasValue test and the other
                        ' reads as 0.
                        If Not v.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            ' As with the other amounts, If supplies 0 whenever the lookup yields Nothing, so the
            ' result is never Nothing.
            Return If(Term4InvoiceLineID_DLInvoiceLineLK?.RemissionAmt, 0D)
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_RemissionAmt", result) Then
                ' UserGetFormattedValue gets first say, keyed by Term4InvoiceLineID_RemissionAmt;
                ' the currency format below is only the fallback.
                result = String.Format("{0:c}", Term4InvoiceLineID_RemissionAmt)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_RemissionAmt", result) Then
                result = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_RemissionAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Decimal = Term4InvoiceLineID_RemissionAmt
                        ' A remission amount of 0 hides the field in the default view mode even
                        ' when a Remission identifier is present, because the two fields are
                        ' checked separately.
                        If v = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' DiscountCodeID reads as Nothing when no invoice line is loaded; the design-time GUID
            ' above is the only value substituted.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_DiscountCodeID", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DiscountCodeID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Guid? = Term4InvoiceLineID_DiscountCodeID
                        ' Outside the default view mode the field shows even without a discount
                        ' code, since Notspecified then falls through to True.
                        If Not v.HasValue Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            ' The discount code amount falls back to 0, so it cannot be told apart from a stored
            ' zero discount.
            Return If(Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt, 0D)
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_DiscountCodeAmt", result) Then
                ' Example: a DiscountCodeAmt of 2.5 is shown with two decimals and the current
                ' culture's currency symbol, unless the user hook supplies its own text.
                result = String.Format("{0:c}", Term4InvoiceLineID_DiscountCodeAmt)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_DiscountCodeAmt", result) Then
                result = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DiscountCodeAmt")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Decimal = Term4InvoiceLineID_DiscountCodeAmt
                        ' The zero test hides an unused discount amount in the default view, but
                        ' an explicit Show from user code still displays a zero currency value.
                        If v = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength on the attribute records the column's 255-character limit for the editor; this
    ''' read-only getter neither trims nor checks the length.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc As String
        Get
            ' The design-time placeholder is non-empty text, so the emptiness test in the _Visible
            ' property keeps the field visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            ' No fallback string is applied: with no loaded invoice line the result is Nothing,
            ' and anything that binds to it has to cope with that.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_DiscountDsc", result) Then
                ' The default text given here is Discount, the same as for
                ' Term4InvoiceLineID_Discount, but the language keys differ (DiscountDsc and
                ' Discount), so a translation table can still give the two different texts.
                result = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DiscountDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As String = Term4InvoiceLineID_DiscountDsc
                        ' VB's = treats a Nothing string as equal to the empty literal, so both a
                        ' missing invoice line and a blank description hide the field in the
                        ' default view mode. A description made of a single space is not empty and
                        ' stays visible.
                        If v = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            ' SiblingDiscount is a decimal with the usual 0 fallback, so it shows no difference
            ' between an absent line and no sibling discount.
            Return If(Term4InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount, 0D)
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_SiblingDiscount", result) Then
                ' Whatever sign the stored discount has is kept; the currency format does not turn
                ' it into a negative or positive figure on its own.
                result = String.Format("{0:c}", Term4InvoiceLineID_SiblingDiscount)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_SiblingDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_SiblingDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Decimal = Term4InvoiceLineID_SiblingDiscount
                        ' In the default view mode, a zero sibling discount hides the field; any
                        ' non-zero value, positive or negative, shows it.
                        If v = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            ' MultiDiscount is read separately from SiblingDiscount and Discount; none of these
            ' getters adds the others together.
            Return If(Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscount, 0D)
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_MultiDiscount", result) Then
                ' Falls back to a currency string only when UserGetFormattedValue leaves the
                ' property unhandled.
                result = String.Format("{0:c}", Term4InvoiceLineID_MultiDiscount)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_MultiDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_MultiDiscount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Decimal = Term4InvoiceLineID_MultiDiscount
                        ' This uses the same zero rule as the other amounts, so a line without a
                        ' multi discount shows nothing here in the default view.
                        If v = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term4InvoiceLineID_Discount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            ' Discount is its own stored column rather than a total computed from the sibling,
            ' multi or code discounts above.
            Return If(Term4InvoiceLineID_DLInvoiceLineLK?.Discount, 0D)
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Discount_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_Discount", result) Then
                ' Example: a Discount of 10 is shown as ten with two decimals and the current
                ' culture's currency symbol.
                result = String.Format("{0:c}", Term4InvoiceLineID_Discount)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Discount_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_Discount", result) Then
                ' The language key and the default text are both Discount, while the user label
                ' hook is keyed by the full property name.
                result = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_Discount_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_Discount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Decimal = Term4InvoiceLineID_Discount
                        ' A zero Discount hides the field in the default view, even when other
                        ' discount fields on the line are non-zero.
                        If v = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            ' DeliveryCharge reads as 0 when there is no loaded invoice line, which matches a line
            ' that has no delivery charge.
            Return If(Term4InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge, 0D)
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_DeliveryCharge", result) Then
                ' User formatting is keyed by Term4InvoiceLineID_DeliveryCharge, so an override
                ' for the raw column name alone does not apply.
                result = String.Format("{0:c}", Term4InvoiceLineID_DeliveryCharge)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_DeliveryCharge", result) Then
                result = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_DeliveryCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Decimal = Term4InvoiceLineID_DeliveryCharge
                        ' In the default view mode a line without a delivery charge hides this
                        ' field; other view modes show it as a zero currency amount.
                        If v = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            ' GoodsValue is read from the line as stored; nothing here derives it from the
            ' discount or VAT columns.
            Return If(Term4InvoiceLineID_DLInvoiceLineLK?.GoodsValue, 0D)
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_GoodsValue", result) Then
                ' The format uses the current culture at the moment of the read, so changing the
                ' culture changes the next string returned.
                result = String.Format("{0:c}", Term4InvoiceLineID_GoodsValue)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_GoodsValue", result) Then
                result = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4InvoiceLineID_GoodsValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.XperiosViewModes.Default Then
                        Dim v As Decimal = Term4InvoiceLineID_GoodsValue
                        ' A zero goods value hides the field under the default view mode, as with
                        ' every decimal column in this set.
                        If v = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term4InvoiceLineID_VATValue As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1D
            ' VATValue follows the decimal pattern: design mode gives 1, and a missing line gives
            ' 0.
            Return If(Term4InvoiceLineID_DLInvoiceLineLK?.VATValue, 0D)
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Formatted() As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue("Term4InvoiceLineID_VATValue", result) Then
                ' Example: a VAT value of 20 is shown with two decimals and the current culture's
                ' currency symbol, unless UserGetFormattedValue supplies its own text.
                result = String.Format("{0:c}", Term4InvoiceLineID_VATValue)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Term4InvoiceLineID_VATValue_Label() As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("Term4InvoiceLineID_VATValue", result) Then
                ' The default text here keeps the column name unspaced as VATValue, unlike the
                ' spaced default texts given for the other columns.
                result = XperiosLanguage.GetLanguageString("VATValue", "VATValue")
            End If
            Return result
        End Get
    End Property
End Class
