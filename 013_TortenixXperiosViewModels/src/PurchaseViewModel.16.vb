' Exposes columns of the invoice line joined through Term4InvoiceLineID_DLInvoiceLineLK as
' read-only properties on PurchaseViewModel, so a view can bind to them without reaching into the
' lookup object. Each column gets up to four properties: the value, an optional _Formatted text, a
' _Label and a _Visible flag. Those three helpers first ask user hooks (UserGetFormattedValue,
' UserGetLabelDsc, UserCodeCheckVisibility) by property name, and fall back to built-in rules only
' when the hook declines. In design mode each value getter returns a fixed sample, so designers
' see filled fields without any lookup.
Imports Tortenix.Xperios.Core

Partial Public Class PurchaseViewModel

#Region "Additional extra fields from joins"

#Region "Term4InvoiceLineID_Subsidy"

    ''' <summary>
    ''' Decides whether Term4InvoiceLineID_Subsidy is shown. A hook answer of Hide or Show is final.
    ''' With Notspecified, read mode shows the field only when it holds a value, and every other
    ''' view mode shows it. Any other hook result hides the field.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Subsidy_Visible As Boolean
        Get
            ' NameOf passes the property name as plain text, and the hook matches on that text. If
            ' the property is renamed, the key changes with it, so a hook that compares against a
            ' literal name stops matching and falls through to Notspecified.
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Subsidy))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only read mode hides empty values. In other modes the field stays on screen
                    ' whatever it holds, so the layout does not shift as values come and go.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        If Term4InvoiceLineID_Subsidy Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Enum values other than the three handled above hide the field rather than show
                ' it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads SubsidyAmt from the joined invoice line. VSEditor records the source table and column,
    ''' and every value property below follows the same pattern.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyAmt")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt As Decimal
        Get
            ' A sample of 1 is non-zero, so in design mode _Visible shows the field in read mode
            ' and _Formatted has a real amount to render as currency.
            If Bootstrapper.IsDesignMode Then Return 1
            ' The ?. operator skips the member access when the lookup is Nothing and yields a
            ' nullable Decimal, which is then narrowed to the Decimal return type.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.SubsidyAmt
        End Get
    End Property

    ''' <summary>
    ''' Builds display text for the subsidy amount. A user override comes first; otherwise the
    ''' amount is formatted as currency.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Formatted As String
        Get
            Dim ret As String = ""
            ' ret starts as an empty string. When the hook returns True, ret is returned exactly
            ' as it stands after the call, so a hook that reports success without writing any text
            ' produces an empty string.
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_SubsidyAmt), ret) Then
                ' The "c" specifier uses the current culture's currency symbol, separators and
                ' decimal places. For example, 1234.5 under en-US becomes "$1,234.50", while other
                ' cultures change the symbol and the grouping.
                ret = String.Format("{0:c}", Term4InvoiceLineID_SubsidyAmt)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption for the subsidy amount. A hook can supply its own text; otherwise the caption comes
    ''' from XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_SubsidyAmt), ret) Then
                ' Passes the column name together with a spaced readable text to the language
                ' lookup. The same two-argument pattern repeats for every _Label below.
                ret = XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Same precedence as the other _Visible properties, but for a Decimal column "empty" means
    ''' zero, because the value type cannot be Nothing.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyAmt_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SubsidyAmt))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Traced in read mode with no hook answer: an amount of 0 returns False,
                        ' 25.00 returns True, and the design-mode sample of 1 returns True. In any
                        ' other mode all three return True.
                        If Term4InvoiceLineID_SubsidyAmt = 0 Then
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
    ''' GUID reference to a transaction line, kept nullable so that "no link" can be told apart from
    ''' a real identifier.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SubsidyTransLineID")>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID As System.Nullable(Of Guid)
        Get
            ' Design mode returns a parsed GUID rather than Nothing. _Visible therefore sees a
            ' value and shows the field in read mode.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When the lookup is Nothing, the ?. operator yields Nothing, which _Visible treats as
            ' empty.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.SubsidyTransLineID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the transaction line reference. Only the hook or the language fallback decides
    ''' the text; the value itself is never read here.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_SubsidyTransLineID), ret) Then
                ret = XperiosLanguage.GetLanguageString("SubsidyTransLineID", "Subsidy Trans Line ID")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the transaction line reference, using the Nothing test that all the nullable
    ''' GUID columns use.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SubsidyTransLineID_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SubsidyTransLineID))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In read mode the field is hidden both when the joined line has no link
                        ' and when the lookup itself is missing, because both cases reach this
                        ' point as Nothing.
                        If Term4InvoiceLineID_SubsidyTransLineID Is Nothing Then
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
#End Region

#Region "Term4InvoiceLineID_Bursary1"

    ''' <summary>
    ''' First bursary reference on the joined line. It is nullable, so Nothing means either no
    ''' bursary or no lookup, and the code does not tell the two apart.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1 As System.Nullable(Of Guid)
        Get
            ' Same design-mode sample as the other GUID columns: a value, not Nothing, so the
            ' field is visible in design previews.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Bursary1
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first bursary. The default text "Bursary 1" is used only when the hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_Bursary1), ret) Then
                ret = XperiosLanguage.GetLanguageString("Bursary1", "Bursary 1")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' With no hook answer, read mode shows the first bursary only when it holds a GUID; any other
    ''' mode always shows it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Bursary1))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The Is Nothing check works directly on the nullable GUID, so no HasValue
                        ' call is needed.
                        If Term4InvoiceLineID_Bursary1 Is Nothing Then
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
#End Region

#Region "Term4InvoiceLineID_Bursary2"

    ''' <summary>
    ''' Second bursary reference, read the same way as the first and hidden under the same rules.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2 As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' A missing lookup yields Nothing here as well, so in read mode both bursary fields
            ' disappear together when the join has no row.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Bursary2
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second bursary, resolved independently of the first. A hook can rename one
    ''' bursary without touching the other.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_Bursary2), ret) Then
                ret = XperiosLanguage.GetLanguageString("Bursary2", "Bursary 2")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Each bursary field has its own hook key, derived from its own property name, so the two can
    ''' be shown or hidden separately.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Bursary2))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Read mode hides the field only when no GUID is present. Edit and other
                        ' modes keep it visible.
                        If Term4InvoiceLineID_Bursary2 Is Nothing Then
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
#End Region

#Region "Term4InvoiceLineID_Bursary1Amt"

    ''' <summary>
    ''' Amount attached to the first bursary. It is read independently of
    ''' Term4InvoiceLineID_Bursary1, so one can be set while the other is empty.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary1Amt")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt As Decimal
        Get
            ' The design-mode amount of 1 keeps the formatted text and the read-mode visibility
            ' check non-empty in designers.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Bursary1Amt
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the first bursary amount. A hook's text, if the hook reports success,
    ''' replaces the default format.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_Bursary1Amt), ret) Then
                ' Formatting uses the current culture, so the same Decimal can appear with
                ' different symbols on different machines.
                ret = String.Format("{0:c}", Term4InvoiceLineID_Bursary1Amt)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first bursary amount, with "Bursary 1 Amt" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_Bursary1Amt), ret) Then
                ret = XperiosLanguage.GetLanguageString("Bursary1Amt", "Bursary 1 Amt")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Zero-based visibility: in read mode, an amount of 0 hides the field even when a bursary
    ''' reference exists.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary1Amt_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Bursary1Amt))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Decimal equality is exact, so 0.00 and 0 both hide the field, while 0.01
                        ' shows it.
                        If Term4InvoiceLineID_Bursary1Amt = 0 Then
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
#End Region

#Region "Term4InvoiceLineID_Bursary2Amt"

    ''' <summary>
    ''' Amount attached to the second bursary, from the same joined invoice line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Bursary2Amt")>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt As Decimal
        Get
            ' The design sample matches the other amounts, so every currency field shows 1
            ' formatted in the current culture.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Bursary2Amt
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the second bursary amount, falling back to currency formatting when no
    ''' override is supplied.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_Bursary2Amt), ret) Then
                ' The amount is formatted again on each read; nothing is cached, so changes to the
                ' joined line appear on the next get.
                ret = String.Format("{0:c}", Term4InvoiceLineID_Bursary2Amt)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption for the second bursary amount, with the hook first and the language lookup second.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_Bursary2Amt), ret) Then
                ret = XperiosLanguage.GetLanguageString("Bursary2Amt", "Bursary 2 Amt")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides a zero second-bursary amount; other modes always show it unless the hook
    ''' says Hide.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Bursary2Amt_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Bursary2Amt))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' For example, an amount of 0 in read mode returns False, while 12.50
                        ' returns True regardless of the bursary reference.
                        If Term4InvoiceLineID_Bursary2Amt = 0 Then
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
#End Region

#Region "Term4InvoiceLineID_Remission"

    ''' <summary>
    ''' Remission reference on the joined invoice line, nullable like the other reference columns.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Remission")>
    Public ReadOnly Property Term4InvoiceLineID_Remission As System.Nullable(Of Guid)
        Get
            ' Design mode gives a non-Nothing GUID, so the remission field appears in previews.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Remission
        End Get
    End Property

    ''' <summary>
    ''' Caption for the remission reference. The key and the fallback text are the same word here.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Remission_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_Remission), ret) Then
                ret = XperiosLanguage.GetLanguageString("Remission", "Remission")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the remission reference: the hook decides first, then read mode shows the
    ''' field only when a GUID is present.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Remission_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Remission))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Nothing covers both a missing lookup and an empty remission column.
                        If Term4InvoiceLineID_Remission Is Nothing Then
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
#End Region

#Region "Term4InvoiceLineID_RemissionAmt"

    ''' <summary>
    ''' Monetary remission amount, read separately from the remission reference.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "RemissionAmt")>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt As Decimal
        Get
            ' The design-mode sample of 1 makes the amount visible and formattable in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.RemissionAmt
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the remission amount, used when the hook supplies nothing.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_RemissionAmt), ret) Then
                ' Under en-GB, for example, 50 formats as "£50.00".
                ret = String.Format("{0:c}", Term4InvoiceLineID_RemissionAmt)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption for the remission amount, with "Remission Amt" as the fallback.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_RemissionAmt), ret) Then
                ret = XperiosLanguage.GetLanguageString("RemissionAmt", "Remission Amt")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' In read mode a zero remission amount is hidden; other modes show it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_RemissionAmt_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_RemissionAmt))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The zero test uses the property above, so in design mode it sees 1 and
                        ' returns True.
                        If Term4InvoiceLineID_RemissionAmt = 0 Then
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
#End Region

#Region "Term4InvoiceLineID_DiscountCodeID"

    ''' <summary>
    ''' GUID of the discount code applied to the joined line, or Nothing when there is none.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeID")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID As System.Nullable(Of Guid)
        Get
            ' A non-Nothing design value keeps the discount code field visible in previews.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeID
        End Get
    End Property

    ''' <summary>
    ''' Caption for the discount code reference, from the hook or the language fallback.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_DiscountCodeID), ret) Then
                ret = XperiosLanguage.GetLanguageString("DiscountCodeID", "Discount Code ID")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' The hook decides first. With Notspecified, read mode shows the field only when a discount
    ''' code GUID is present.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeID_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_DiscountCodeID))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' A missing lookup also arrives here as Nothing and hides the field in
                        ' read mode.
                        If Term4InvoiceLineID_DiscountCodeID Is Nothing Then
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
#End Region

#Region "Term4InvoiceLineID_DiscountCodeAmt"

    ''' <summary>
    ''' Amount credited by the discount code, taken from the same joined row as the code reference.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountCodeAmt")>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt As Decimal
        Get
            ' The design-mode sample of 1 matches the other amounts.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DiscountCodeAmt
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the discount code amount, overridable by the formatting hook.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_DiscountCodeAmt), ret) Then
                ' The "c" format follows the current culture's decimal places, so the displayed
                ' rounding can differ from the stored Decimal.
                ret = String.Format("{0:c}", Term4InvoiceLineID_DiscountCodeAmt)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption for the discount code amount. Its default text is "Discount Code Amt".
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_DiscountCodeAmt), ret) Then
                ret = XperiosLanguage.GetLanguageString("DiscountCodeAmt", "Discount Code Amt")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides a zero discount code amount, even when a discount code is set.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountCodeAmt_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_DiscountCodeAmt))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The comparison is against the Decimal property, so the design-mode 1
                        ' counts as non-zero.
                        If Term4InvoiceLineID_DiscountCodeAmt = 0 Then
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
#End Region

#Region "Term4InvoiceLineID_DiscountDsc"

    ''' <summary>
    ''' Free-text discount description. MaxLength:=255 is passed to VSEditor together with the table
    ''' and column.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DiscountDsc", MaxLength:=255)>
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc As String
        Get
            ' Design mode returns a visible sample string, so the read-mode emptiness check shows
            ' the field.
            If Bootstrapper.IsDesignMode Then Return "(DiscountDsc Value)"
            ' A missing lookup yields Nothing, because ?. on a String member returns Nothing
            ' rather than throwing.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DiscountDsc
        End Get
    End Property

    ''' <summary>
    ''' Caption for the description. Its fallback text is "Discount", not the column name.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_DiscountDsc), ret) Then
                ret = XperiosLanguage.GetLanguageString("DiscountDsc", "Discount")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' The hook decides first; with Notspecified, read mode hides the description when it is empty.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DiscountDsc_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_DiscountDsc))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' VB's = on strings treats Nothing as equal to "", so this one test hides
                        ' the field both when the text is empty and when the lookup is missing.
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
#End Region

#Region "Term4InvoiceLineID_SiblingDiscount"

    ''' <summary>
    ''' Sibling discount amount from the joined line, exposed as a Decimal.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "SiblingDiscount")>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount As Decimal
        Get
            ' The design-mode sample of 1 keeps the sibling discount visible and formatted in
            ' previews.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.SiblingDiscount
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the sibling discount, with the hook's text taking precedence.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_SiblingDiscount), ret) Then
                ' For example, 7.5 under en-US becomes "$7.50"; a hook returning True replaces
                ' this text entirely.
                ret = String.Format("{0:c}", Term4InvoiceLineID_SiblingDiscount)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption for the sibling discount, from the hook or the language fallback.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_SiblingDiscount), ret) Then
                ret = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides a zero sibling discount; other modes show it unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_SiblingDiscount_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_SiblingDiscount))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' An amount of 0 returns False here, and any non-zero amount, including a
                        ' negative one, returns True.
                        If Term4InvoiceLineID_SiblingDiscount = 0 Then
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
#End Region

#Region "Term4InvoiceLineID_MultiDiscount"

    ''' <summary>
    ''' Multi discount amount on the joined invoice line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "MultiDiscount")>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount As Decimal
        Get
            ' The design-mode sample is 1, like the other currency columns.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.MultiDiscount
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the multi discount. The default format runs only when
    ''' UserGetFormattedValue returns False.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_MultiDiscount), ret) Then
                ' Negative amounts are rendered by the current culture's currency pattern, for
                ' example with a minus sign or parentheses.
                ret = String.Format("{0:c}", Term4InvoiceLineID_MultiDiscount)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption for the multi discount, with "Multi Discount" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_MultiDiscount), ret) Then
                ret = XperiosLanguage.GetLanguageString("MultiDiscount", "Multi Discount")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Same zero-hides-in-read-mode rule as the other amounts.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_MultiDiscount_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_MultiDiscount))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' The test runs on the current value at the moment of each get, so
                        ' visibility follows changes to the joined line.
                        If Term4InvoiceLineID_MultiDiscount = 0 Then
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
#End Region

#Region "Term4InvoiceLineID_Discount"

    ''' <summary>
    ''' General discount amount on the joined line. It is a separate column from the sibling and
    ''' multi discounts.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "Discount")>
    Public ReadOnly Property Term4InvoiceLineID_Discount As Decimal
        Get
            ' The design-mode sample is 1.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.Discount
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the discount amount, overridable through the formatting hook.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Discount_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_Discount), ret) Then
                ' Formatting happens on each read with the current culture.
                ret = String.Format("{0:c}", Term4InvoiceLineID_Discount)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption for the discount amount. Its fallback "Discount" is the same text as the
    ''' description's fallback, so the two captions read alike unless a hook changes one.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Discount_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_Discount), ret) Then
                ret = XperiosLanguage.GetLanguageString("Discount", "Discount")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides the discount amount when it is zero.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_Discount_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_Discount))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' For example, 0 returns False and 3.25 returns True in read mode; in
                        ' other modes both return True.
                        If Term4InvoiceLineID_Discount = 0 Then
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
#End Region

#Region "Term4InvoiceLineID_DeliveryCharge"

    ''' <summary>
    ''' Delivery charge from the joined invoice line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "DeliveryCharge")>
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge As Decimal
        Get
            ' The design-mode sample of 1 keeps the field populated in previews.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.DeliveryCharge
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the delivery charge, with the hook first and the "c" format second.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_DeliveryCharge), ret) Then
                ' Under en-GB, for example, 4.99 formats as "£4.99".
                ret = String.Format("{0:c}", Term4InvoiceLineID_DeliveryCharge)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption for the delivery charge, with "Delivery Charge" as the fallback.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_DeliveryCharge), ret) Then
                ret = XperiosLanguage.GetLanguageString("DeliveryCharge", "Delivery Charge")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides a zero delivery charge; other modes show it.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_DeliveryCharge_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_DeliveryCharge))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' Because the test is exact equality with zero, a charge of 0.001 is still
                        ' shown even if the currency format rounds it to zero.
                        If Term4InvoiceLineID_DeliveryCharge = 0 Then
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
#End Region

#Region "Term4InvoiceLineID_GoodsValue"

    ''' <summary>
    ''' Goods value from the joined invoice line.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "GoodsValue")>
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue As Decimal
        Get
            ' The design-mode sample is 1, like the other amounts.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Term4InvoiceLineID_DLInvoiceLineLK?.GoodsValue
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the goods value, replaced by the hook's text when the hook returns True.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Formatted As String
        Get
            Dim ret As String = ""
            If Not UserGetFormattedValue(NameOf(Term4InvoiceLineID_GoodsValue), ret) Then
                ' The format follows the current culture's currency symbol and precision.
                ret = String.Format("{0:c}", Term4InvoiceLineID_GoodsValue)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Caption for the goods value, with "Goods Value" as the fallback.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Label As String
        Get
            Dim ret As String = ""
            If Not UserGetLabelDsc(NameOf(Term4InvoiceLineID_GoodsValue), ret) Then
                ret = XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
            End If
            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Read mode hides a zero goods value; other modes always show it unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property Term4InvoiceLineID_GoodsValue_Visible As Boolean
        Get
            Dim chk = Me.UserCodeCheckVisibility(NameOf(Term4InvoiceLineID_GoodsValue))
            Select Case chk
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read Then
                        ' In read mode a goods value of 0 returns False, while 100 returns True.
                        If Term4InvoiceLineID_GoodsValue = 0 Then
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
#End Region

#Region "Term4InvoiceLineID_VATValue"

    ''' <summary>
    ''' VAT value from the joined invoice line, exposed with the same VSEditor mapping as the other
    ''' columns.
    ''' </summary>
    <VSEditor("tblDLInvoiceLine", "VATValue")>
    Public ReadOnly Property Term4InvoiceLineID_VATValue As Decimal
        Get
            ' In design mode the VAT value returns 1, like the other Decimal columns.
            If Bootstrapper.IsDesignMode Then Return 1
            ' As with the other amounts, ?. yields a nullable Decimal that is narrowed to the
            ' Decimal return type.
            Return Term4InvoiceLineID_DLInvoiceLineLK?.VATValue
        End Get
    End Property

#End Region
#End Region

End Class
