' Exposes read-only display fields of a linked debtor and card transaction on the deposit view
' model, each taken from the object returned by Debtor_DebtorLK or
' CardTransaction_CardTransactionLK. Most fields come as a group of properties: the raw value, an
' optional _Formatted string, a _Label caption and a _Visible flag. Every formatted, label and
' visibility getter first asks a user hook (UserGetFormattedValue, UserGetLabelDsc,
' UserCodeCheckVisibility) keyed by the raw property name, or that name plus an option suffix, and
' uses the built-in default only when the hook declines. Nothing is cached here: each getter
' re-reads the lookup on every call, and the _Formatted and _Visible getters call the raw getter
' again.
Imports Tortenix.Xperios.Core

Partial Public Class DepositViewModel

    ''' <summary>
    ''' Visibility of the parent card transaction. An explicit Hide or Show from the hook always
    ''' wins, and the default rule applies only when the hook answers Notspecified.
    ''' </summary>
    Public ReadOnly Property CardTransaction_ParentCardTransaction_Visible As Boolean
        Get
            ' The hook is asked with the field key on every read, so its answer can change from
            ' one binding refresh to the next without any state being kept here.
            Select Case UserCodeCheckVisibility("CardTransaction_ParentCardTransaction")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Create mode an empty field is hidden, so a new record shows only the
                    ' linked values that are already present. In every other view mode the field
                    ' shows even when empty.
                    If Me.ViewMode = ViewModeEnum.Create Then
                        If CardTransaction_ParentCardTransaction Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any result other than the three known enum values hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '[Logic]
    <VSEditor("tblCardTransaction", "RefundedValue")>
    Public ReadOnly Property CardTransaction_RefundedValue As Decimal
        Get
            ' In design mode a fixed placeholder of 1 is returned before the lookup is touched.
            ' The designer therefore has a non-zero amount to render, and the Create-mode rule in
            ' the Visible property treats the field as filled.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' The lookup is read once into a local, so the null check and the member read use the
            ' same object even if Debtor_DebtorLK or CardTransaction_CardTransactionLK would
            ' return something different on a second call.
            Dim o As LKCardTransactionViewModel = CardTransaction_CardTransactionLK
            If o Is Nothing Then
                ' With no linked transaction the value is 0, which the Visible property reads as
                ' empty.
                Return 0
            End If
            Return o.RefundedValue
        End Get
    End Property

    Public ReadOnly Property CardTransaction_RefundedValue_Formatted As String
        Get
            Dim output As String = ""
            ' The If branch is left empty on purpose. When the hook returns True, execution falls
            ' through to return whatever the hook put into output; only the False case needs a
            ' default.
            If UserGetFormattedValue("CardTransaction_RefundedValue", output) Then
            Else
                ' The default uses the standard currency specifier, so the symbol, separators and
                ' decimal places come from the thread's current culture. For example, 12.5 becomes
                ' 12.50 with that culture's currency symbol and layout.
                Return $"{CardTransaction_RefundedValue:c}"
            End If
            ' Reached only when the hook handled formatting. If the hook returned True without
            ' assigning output, the result is the initial empty string.
            Return output
        End Get
    End Property

    Public ReadOnly Property CardTransaction_RefundedValue_Label As String
        Get
            Dim output As String = ""
            ' The label hook may supply its own caption. Otherwise
            ' XperiosLanguage.GetLanguageString is asked for the column-name key, with the English
            ' caption passed as its second argument.
            If UserGetLabelDsc("CardTransaction_RefundedValue", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("RefundedValue", "Refunded Value")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property CardTransaction_RefundedValue_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CardTransaction_RefundedValue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' Zero counts as empty. In Create mode, a refunded value of exactly 0
                        ' hides the field, including the 0 returned when no transaction is linked;
                        ' 0.01 shows it.
                        If CardTransaction_RefundedValue = 0 Then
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
    '[Logic]
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is non-empty text, so the Visible rule shows the
                ' field on a designer surface.
                Return "(AccountNo Value)"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                ' Nothing is returned when no debtor is linked. The Visible check compares with
                ' "", and VB string equality treats Nothing as equal to an empty string, so both
                ' cases hide the field in Create mode.
                Return Nothing
            End If
            Return o.AccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim output As String = ""
            ' Same pattern as the other labels: a True result from the hook returns its output,
            ' while False falls back to the language string keyed by the column name.
            If UserGetLabelDsc("Debtor_AccountNo", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' Comparing with = "" rather than Is Nothing means both Nothing and a
                        ' zero-length account number count as empty. Text made only of spaces is
                        ' not equal to "" and still shows.
                        If Debtor_AccountNo = "" Then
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
    '[Logic]
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns the code C, which Debtor_DebtorStatus_Formatted turns into
                ' Closed, so the designer shows a real status word.
                Return "C"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                ' With no linked debtor this is Nothing. The formatted property turns that into
                ' "", and the Visible check treats it as empty.
                Return Nothing
            End If
            Return o.DebtorStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("Debtor_DebtorStatus", output) Then
            Else
                ' A missing status is handled before the Select Case and renders as an empty
                ' string.
                If Debtor_DebtorStatus Is Nothing Then
                    Return ""
                Else
                    ' Single-letter codes map to fixed English words: C to Closed, H to Held and N
                    ' to Normal. Any other code, such as X, renders as "". These words are not
                    ' passed through XperiosLanguage, unlike the labels.
                    Select Case Debtor_DebtorStatus
                        Case "C"
                            Return "Closed"
                        Case "H"
                            Return "Held"
                        Case "N"
                            Return "Normal"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DebtorStatus", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' In Create mode the field hides when the status is Nothing or "". An
                        ' unrecognised code such as X still counts as filled here, so the field
                        ' can show while its formatted text is blank.
                        If Debtor_DebtorStatus = "" Then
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
    ''' Visibility of the Closed status option. When the hook gives no decision, the option always
    ''' shows, whatever the view mode or the current status value.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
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
    ''' Visibility of the Held option, with the same rule as Closed: only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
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
    ''' Visibility of the Normal option. With Notspecified it shows; only Hide or an unknown hook
    ''' result hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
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
    '[Logic]
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The string literal is converted implicitly to the Date? return type by VB,
                ' giving a fixed placeholder date in design mode.
                Return "01-Jan-2000"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                ' Returns a Date? without a value when no debtor is linked. The formatted property
                ' renders that as "", and Visible treats it as empty.
                Return Nothing
            End If
            Return o.DebtAllowanceDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", output) Then
            Else
                ' Is Nothing on a Nullable(Of Date) tests HasValue, so a missing date renders as
                ' an empty string instead of a formatted default date.
                If Debtor_DebtAllowanceDate Is Nothing Then
                    Return ""
                Else
                    ' The nullable date is boxed as its underlying Date, so the dd-MMM-yy pattern
                    ' applies: a two-digit day, the month abbreviation from CurrentUICulture, and
                    ' a two-digit year, joined by hyphens. The currency fields use the current
                    ' culture instead, so the two can differ when UI and formatting cultures are
                    ' set apart.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceDate", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' For dates, empty means no value. Any real date, however old, makes the
                        ' field visible in Create mode.
                        If Debtor_DebtAllowanceDate Is Nothing Then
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
    '[Logic]
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' A non-empty placeholder so the notes field shows in the designer.
                Return "(DebtAllowanceNotes Value)"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                Return Nothing
            End If
            ' The notes are returned exactly as the lookup holds them; nothing here trims or
            ' truncates the text.
            Return o.DebtAllowanceNotes
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' In Create mode, notes that are Nothing or "" hide the field.
                        ' Whitespace-only notes are not equal to "" and still show.
                        If Debtor_DebtAllowanceNotes = "" Then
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
    '[Logic]
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns A, so the designer shows On Application Or Offer.
                Return "A"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                Return Nothing
            End If
            Return o.InstallmentOption
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("Debtor_InstallmentOption", output) Then
            Else
                If Debtor_InstallmentOption Is Nothing Then
                    Return ""
                Else
                    Select Case Debtor_InstallmentOption
                        Case "A"
                            Return "On Application Or Offer"
                        Case "I"
                            Return "On Invoice"
                        Case Else
                            Return ""
                    End Select
                End If
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_InstallmentOption", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' Visibility depends on the raw code, not on the formatted text.
                        If Debtor_InstallmentOption = "" Then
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
    ''' Visibility of the On Application Or Offer choice (code A). Without a hook decision it always
    ''' shows.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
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
    ''' Visibility of the On Invoice choice (code I), following the same hook-first rule as the
    ''' other option flags.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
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
    '[Logic]
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder text for the designer.
                Return "(DDSortCode Value)"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                Return Nothing
            End If
            ' Returned as stored by the lookup; any layout of the sort code is left to the lookup
            ' or the view.
            Return o.DDSortCode
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DDSortCode", output) Then
            Else
                ' The English fallback text is passed to GetLanguageString as written here.
                Return XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' Nothing and "" both hide the sort code in Create mode, so an unlinked
                        ' debtor shows no bank fields on a new record.
                        If Debtor_DDSortCode = "" Then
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
    '[Logic]
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder for the designer; it is not meant to look like an account number.
                Return "(DDAccountNo Value)"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                Return Nothing
            End If
            ' No formatted variant exists for the account number, so the raw string is what the
            ' view binds to.
            Return o.DDAccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DDAccountNo", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' Same emptiness rule as the sort code: in Create mode, an account number
                        ' that is Nothing or zero-length hides the field.
                        If Debtor_DDAccountNo = "" Then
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
    '[Logic]
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder text for the designer.
                Return "(DDAccountName Value)"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                Return Nothing
            End If
            Return o.DDAccountName
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DDAccountName", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' In Create mode an account name of Nothing or "" is hidden, while any
                        ' visible text, even a single character, shows it.
                        If Debtor_DDAccountName = "" Then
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
    '[Logic]
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 so the amount renders and counts as non-zero.
                Return 1
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                ' With no linked debtor the amount is 0, which is indistinguishable from a real
                ' zero amount in the Visible rule.
                Return 0
            End If
            Return o.DDAmount
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("Debtor_DDAmount", output) Then
            Else
                ' Same currency formatting as RefundedValue, based on the current culture.
                Return $"{Debtor_DDAmount:c}"
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DDAmount", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' As with RefundedValue, only exactly 0 hides the field in Create mode. A
                        ' negative amount such as -5 is non-zero and shows.
                        If Debtor_DDAmount = 0 Then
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
    '[Logic]
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder text for the designer.
                Return "(DDRef Value)"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                Return Nothing
            End If
            Return o.DDRef
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DDRef", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' In Create mode a reference that is Nothing or "" hides the field.
                        If Debtor_DDRef = "" Then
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
    '[Logic]
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The literal is converted implicitly to Date?, the same as the other date
                ' placeholders.
                Return "01-Jan-2000"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                ' No linked debtor gives a Date? with no value rather than a default date.
                Return Nothing
            End If
            Return o.DDStartDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("Debtor_DDStartDate", output) Then
            Else
                If Debtor_DDStartDate Is Nothing Then
                    Return ""
                Else
                    ' Formatted with the same dd-MMM-yy pattern and UI culture as the other dates
                    ' in this class.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DDStartDate", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' In Create mode the start date shows only when it has a value.
                        If Debtor_DDStartDate Is Nothing Then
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
    '[Logic]
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder date, converted from the literal.
                Return "01-Jan-2000"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                Return Nothing
            End If
            ' Copied straight from the lookup's DDNextPaymentDate; nothing here works out the next
            ' date.
            Return o.DDNextPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("Debtor_DDNextPaymentDate", output) Then
            Else
                If Debtor_DDNextPaymentDate Is Nothing Then
                    Return ""
                Else
                    ' The same date format as the other date fields, so every date shown on this
                    ' model reads in one style.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
                End If
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DDNextPaymentDate", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' In Create mode the field is hidden until the lookup supplies a next
                        ' payment date.
                        If Debtor_DDNextPaymentDate Is Nothing Then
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
    '[Logic]
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design placeholder of 1, non-zero so the field is visible in the designer.
                Return 1
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                Return 0
            End If
            ' The submitted amount is read as stored; it is not compared with DDAmount here.
            Return o.DDSubmittedAmount
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedAmount", output) Then
            Else
                ' Currency text from the current culture. For example, 1234.5 is shown with that
                ' culture's group separator, decimal places and symbol.
                Return $"{Debtor_DDSubmittedAmount:c}"
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedAmount", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' In Create mode a submitted amount of exactly 0 hides the field, which
                        ' also covers the case where no debtor is linked.
                        If Debtor_DDSubmittedAmount = 0 Then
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
    '[Logic]
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design placeholder date, converted from the literal.
                Return "01-Jan-2000"
            End If
            Dim o As LKDebtorViewModel = Debtor_DebtorLK
            If o Is Nothing Then
                Return Nothing
            End If
            Return o.DDSubmittedDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim output As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedDate", output) Then
            Else
                If Debtor_DDSubmittedDate Is Nothing Then
                    Return ""
                Else
                    ' The nullable date is boxed as its Date value and formatted with the UI
                    ' culture's month abbreviations.
                    Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
                End If
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim output As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedDate", output) Then
            Else
                Return XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return output
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Create Then
                        ' The last date field follows the same rule: in Create mode it is hidden
                        ' without a value and shown with any date, and in all other view modes it
                        ' is shown.
                        If Debtor_DDSubmittedDate Is Nothing Then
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
End Class
