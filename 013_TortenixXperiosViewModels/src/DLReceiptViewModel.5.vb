' Exposes the receipt view model's debtor fields for binding: direct-debit details, gift-aid
' agreement date, balances, payment and invoice dates and the last card payment status. Each field
' is a group of read-only properties: a raw value, a label, a visibility flag and, for amounts,
' dates and the status code, a formatted string. Each raw value reads from Debtor_DebtorLK through
' a null-conditional access, so a missing debtor gives Nothing, or 0 for amounts, and design mode
' returns fixed placeholders instead. The label, formatted and visible properties each check a
' user-level override keyed by the "Debtor_"-prefixed property name first, and use built-in
' behaviour only when no override applies. The visible properties read the raw value property, so
' in Normal view a field whose value is empty, zero or absent is hidden.
Imports Tortenix.Xperios.Core

Partial Public Class DLReceiptViewModel


    ''' <summary>
    ''' Label text for the sort code field; the same two-step pattern (user override, then language
    ''' lookup) is repeated for every label in this class.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Label() As String
        Get
            ' Starts as "" so the variable is assigned before it goes to UserGetLabelDsc; on the
            ' default path it is overwritten by the language lookup.
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_DDSortCode", strResult) Then
                ' Reached only when UserGetLabelDsc returns False. The language key drops the
                ' "Debtor_" prefix that the override lookup uses, so renaming either string breaks
                ' a different lookup.
                strResult = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If

            ' Holds either the override text or the language text, never both.
            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Visibility is decided in a fixed order: an explicit user-code Hide or Show wins, and only an
    ''' unspecified result falls through to the view-mode and value checks.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Visible() As Boolean
        Get

            ' The string passed here must match the property name exactly, or user-code visibility
            ' rules written for this field will not be found.
            Select Case MyBase.UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                ' With no user rule, Normal view hides the field when there is nothing to show,
                ' and every other view mode shows it regardless of content.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Me.Debtor_DDSortCode = "" Then
                            ' VB string equality treats Nothing as equal to "", so a debtor lookup
                            ' that is Nothing also lands here and hides the field.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute carries the table name, column name and a MaxLength of 8 as metadata for this
    ''' property; the getter itself does not enforce the length.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo() As String
        Get
            ' In design mode the getter returns a fixed placeholder and never touches
            ' Debtor_DebtorLK.
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountNo Value)"
            Else
                ' The null-conditional access returns Nothing when Debtor_DebtorLK is Nothing
                ' instead of throwing, which the visibility check below treats as empty.
                Return Me.Debtor_DebtorLK?.DDAccountNo
            End If
        End Get
    End Property

    ''' <summary>
    ''' Override key "Debtor_DDAccountNo", language key "DDAccountNo"; the two must be kept in step
    ''' with the property name when it changes.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_DDAccountNo", strResult) Then
                ' Only runs when no custom label was supplied by UserGetLabelDsc.
                strResult = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Resolves visibility for the account number: user rule first, then view mode, then whether
    ''' the value is empty.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Visible() As Boolean
        Get

            ' The base-class call returns a CheckVisibilityEnum value, and only Hide, Show and
            ' Notspecified are given specific outcomes below.
            Select Case MyBase.UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Me.Debtor_DDAccountNo = "" Then
                            ' Empty and Nothing both reach this branch, because the comparison
                            ' with "" treats Nothing as empty.
                            Return False
                        Else
                            ' Any non-empty account number is shown in Normal view, including
                            ' whitespace-only text, since only an exact "" match hides it.
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Unhandled enum values fall back to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Metadata gives a MaxLength of 60 for the account name column of tblDebtor.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName() As String
        Get
            ' The placeholder text lets a designer see the field populated without a debtor
            ' record.
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountName Value)"
            Else
                ' Yields Nothing when there is no debtor lookup loaded.
                Return Me.Debtor_DebtorLK?.DDAccountName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the account name, overridable per user under "Debtor_DDAccountName".
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_DDAccountName", strResult) Then
                ' Default label comes from XperiosLanguage under key "DDAccountName", passing the
                ' readable text alongside it.
                strResult = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Same visibility rules as the other text fields: a user rule wins, non-Normal views always
    ''' show, and Normal view hides an empty name.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Me.Debtor_DDAccountName = "" Then
                            ' Hidden in Normal view when the name is "" or the lookup returned
                            ' Nothing.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Defensive default for any enum value outside the three handled cases.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Amount field; unlike the text fields it has no MaxLength argument in its metadata.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, a non-zero value, so the visibility check in Normal view
                ' shows the field in the designer.
                Return 1
            Else
                ' The coalesce turns a missing debtor lookup into 0D, so this property never
                ' returns Nothing and always yields a Decimal.
                Return If(Me.Debtor_DebtorLK?.DDAmount, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the direct-debit amount; user formatting takes priority over the built-in
    ''' currency format.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted() As String
        Get
            ' Starts empty and is overwritten on both paths below, by the override or by the
            ' currency format.
            Dim strResult As String = ""

            ' When UserGetFormattedValue returns True, strResult already holds the user's text and
            ' the currency format is skipped.
            If Not UserGetFormattedValue("Debtor_DDAmount", strResult) Then
                ' String.Format without a provider uses the thread's CurrentCulture, so the design
                ' value 1 shows as "£1.00" under en-GB or "$1.00" under en-US.
                strResult = String.Format("{0:c}", Me.Debtor_DDAmount)
            End If

            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label for the amount; both the language key and the text passed with it are "DDAmount".
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_DDAmount", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Amount visibility hides on zero rather than on empty text, since the raw value is a Decimal.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Me.Debtor_DDAmount = 0 Then
                            ' Only an exact 0 hides the field; a negative amount is non-zero and
                            ' stays visible. A missing debtor also gives 0 through the coalesce
                            ' and is hidden.
                            Return False
                        Else
                            ' Any non-zero amount is shown in Normal view.
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Any other enum value hides the amount.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reference text with a MaxLength of 50 in its metadata.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Placeholder shown only in design mode.
                Return "(DDRef Value)"
            Else
                ' Returns Nothing when the debtor lookup is missing.
                Return Me.Debtor_DebtorLK?.DDRef
            End If
        End Get
    End Property

    ''' <summary>
    ''' Label for the reference, overridable under "Debtor_DDRef".
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_DDRef", strResult) Then
                ' Language key and the text passed with it are both "DDRef".
                strResult = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Hidden in Normal view when the reference is empty or Nothing; shown in every other view.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Me.Debtor_DDRef = "" Then
                            ' Reached for both "" and Nothing because of VB string equality.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Unhandled enum values hide the reference.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable date: Nothing means no start date is recorded or there is no debtor lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate turns the literal into a fixed placeholder date used only in design mode.
                Return CDate("01-Jan-2000")
            Else
                ' Date? stays Nothing when Debtor_DebtorLK is Nothing, and HasValue checks below
                ' depend on that.
                Return Me.Debtor_DebtorLK?.DDStartDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the start date; empty when there is no override and no date.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted() As String
        Get
            Dim strResult As String = ""

            ' A user-supplied formatted value replaces the built-in date format entirely.
            If Not UserGetFormattedValue("Debtor_DDStartDate", strResult) Then
                ' Guarding on HasValue keeps strResult as "" for a missing date instead of
                ' formatting an empty value.
                If Me.Debtor_DDStartDate.HasValue Then
                    ' Uses CurrentUICulture, not CurrentCulture as the currency fields do; the
                    ' design-time value formats as "01-Jan-00" under an English UI culture, and
                    ' the month abbreviation follows that culture.
                    strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDStartDate)
                End If
            End If

            ' Either the override text, the formatted date, or "" when the date is absent.
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label for the start date, from the override under "Debtor_DDStartDate" or language key
    ''' "DDStartDate".
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_DDStartDate", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Date visibility tests HasValue instead of comparing with "" or 0.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Not Me.Debtor_DDStartDate.HasValue Then
                            ' A date with no value hides the field in Normal view.
                            Return False
                        Else
                            ' Any stored date is shown, whatever its value.
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Other enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Next payment date as a nullable date; Nothing when absent or when the debtor lookup is
    ''' missing.
    ''' </summary>
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Same fixed placeholder as the other date fields in design mode.
                Return CDate("01-Jan-2000")
            Else
                ' Null-conditional read keeps the result Nothing rather than throwing when there
                ' is no lookup.
                Return Me.Debtor_DebtorLK?.DDNextPaymentDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the next payment date for display, returning "" when there is neither an override
    ''' nor a date.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted() As String
        Get
            Dim strResult As String = ""

            ' Override first; the built-in dd-MMM-yy format is used only when
            ' UserGetFormattedValue returns False.
            If Not UserGetFormattedValue("Debtor_DDNextPaymentDate", strResult) Then
                If Me.Debtor_DDNextPaymentDate.HasValue Then
                    ' Two-digit year and abbreviated month name, localised through
                    ' CurrentUICulture.
                    strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDNextPaymentDate)
                End If
            End If

            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label for the next payment date, overridable per user.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_DDNextPaymentDate", strResult) Then
                ' Language key "DDNextPaymentDate", passing "DDNext Payment Date" as the readable
                ' text.
                strResult = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Hidden in Normal view when no next payment date is set; always shown in other views.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Not Me.Debtor_DDNextPaymentDate.HasValue Then
                            ' No value, hidden in Normal view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Any other enum value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Submitted amount; a missing debtor lookup yields 0 through the coalesce in the getter.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-zero design value keeps the field visible in the designer's Normal view.
                Return 1
            Else
                ' If(...) returns the second operand only when the first is Nothing, so a stored 0
                ' and a missing lookup both end up as 0.
                Return If(Me.Debtor_DebtorLK?.DDSubmittedAmount, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the submitted amount unless a user format exists.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted() As String
        Get
            Dim strResult As String = ""

            If Not UserGetFormattedValue("Debtor_DDSubmittedAmount", strResult) Then
                ' Uses CurrentCulture for the currency symbol and separators, so results differ
                ' between machines with different regional settings.
                strResult = String.Format("{0:c}", Me.Debtor_DDSubmittedAmount)
            End If

            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label for the submitted amount.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_DDSubmittedAmount", strResult) Then
                ' Language key "DDSubmittedAmount" with readable text "DDSubmitted Amount".
                strResult = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Zero-based visibility: a submitted amount of exactly 0 is hidden in Normal view.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Me.Debtor_DDSubmittedAmount = 0 Then
                            ' A missing lookup also reaches this branch, because the getter
                            ' coalesces it to 0.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Other enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable submission date read from the debtor lookup.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when the lookup is missing or the date is unset.
                Return Me.Debtor_DebtorLK?.DDSubmittedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted submission date; stays "" when the date has no value.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted() As String
        Get
            Dim strResult As String = ""

            If Not UserGetFormattedValue("Debtor_DDSubmittedDate", strResult) Then
                If Me.Debtor_DDSubmittedDate.HasValue Then
                    ' Same dd-MMM-yy pattern and CurrentUICulture as the other date fields, so all
                    ' dates in this class display alike.
                    strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_DDSubmittedDate)
                End If
            End If

            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label for the submission date.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_DDSubmittedDate", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Visible whenever a user rule says Show or the view is not Normal; in Normal view it needs a
    ''' date value.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Not Me.Debtor_DDSubmittedDate.HasValue Then
                            ' Unset submission date hides the field in Normal view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Any other enum value hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gift aid agreement date, stored as a nullable date on the debtor record.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-mode placeholder date.
                Return CDate("01-Jan-2000")
            Else
                ' Returns Nothing without a debtor lookup.
                Return Me.Debtor_DebtorLK?.GiftAidAgreementDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted gift aid agreement date, or "" when none is recorded and no override applies.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted() As String
        Get
            Dim strResult As String = ""

            If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", strResult) Then
                If Me.Debtor_GiftAidAgreementDate.HasValue Then
                    ' Formatted with CurrentUICulture; for example the design-time value becomes
                    ' "01-Jan-00" under an English UI culture.
                    strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_GiftAidAgreementDate)
                End If
            End If

            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label lookup: override key "Debtor_GiftAidAgreementDate", language key
    ''' "GiftAidAgreementDate".
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Shown in non-Normal views even with no date; in Normal view only when a date exists.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Not Me.Debtor_GiftAidAgreementDate.HasValue Then
                            ' No agreement date, hidden in Normal view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Other enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Date of the last payment reminder, nullable.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when the debtor lookup or the stored date is missing.
                Return Me.Debtor_DebtorLK?.LastPaymentReminder
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the last reminder date.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted() As String
        Get
            Dim strResult As String = ""

            If Not UserGetFormattedValue("Debtor_LastPaymentReminder", strResult) Then
                If Me.Debtor_LastPaymentReminder.HasValue Then
                    ' Only formatted when HasValue is True; otherwise the initial "" is returned.
                    strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentReminder)
                End If
            End If

            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label for the last payment reminder.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_LastPaymentReminder", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Visibility follows the same date rule: user rule, then view mode, then HasValue.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Not Me.Debtor_LastPaymentReminder.HasValue Then
                            ' Hidden in Normal view when no reminder date exists.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Other enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Outstanding balance as a non-nullable Decimal; a missing lookup becomes 0.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design value 1 keeps the balance visible in the designer.
                Return 1
            Else
                ' Coalesces a missing lookup to 0D, which the Normal-view check then treats like a
                ' zero balance.
                Return If(Me.Debtor_DebtorLK?.OutstandingBalance, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the balance unless a user override supplies its own text.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted() As String
        Get
            Dim strResult As String = ""

            If Not UserGetFormattedValue("Debtor_OutstandingBalance", strResult) Then
                ' A negative balance is formatted with the culture's negative currency pattern,
                ' for example "-£1.00" or "(£1.00)" depending on CurrentCulture.
                strResult = String.Format("{0:c}", Me.Debtor_OutstandingBalance)
            End If

            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label for the outstanding balance.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_OutstandingBalance", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' A zero balance is hidden in Normal view; any other balance, positive or negative, is shown.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Me.Debtor_OutstandingBalance = 0 Then
                            ' Exact zero, or no debtor lookup, hides the balance in Normal view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Other enum values hide the balance.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Scheduled payments total as a Decimal, 0 when the lookup is missing.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments() As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Non-zero design value.
                Return 1
            Else
                ' Same coalescing pattern as the other amount getters.
                Return If(Me.Debtor_DebtorLK?.ScheduledPayments, 0D)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the scheduled payments total.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted() As String
        Get
            Dim strResult As String = ""

            If Not UserGetFormattedValue("Debtor_ScheduledPayments", strResult) Then
                ' Built-in currency format, reached only without a user override.
                strResult = String.Format("{0:c}", Me.Debtor_ScheduledPayments)
            End If

            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label for scheduled payments.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_ScheduledPayments", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Hidden in Normal view when the total is 0; always shown in other views.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Me.Debtor_ScheduledPayments = 0 Then
                            ' Zero total hides the field in Normal view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Other enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Last invoice date, nullable.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing when there is no debtor lookup.
                Return Me.Debtor_DebtorLK?.LastInvoiceDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted last invoice date or "".
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted() As String
        Get
            Dim strResult As String = ""

            If Not UserGetFormattedValue("Debtor_LastInvoiceDate", strResult) Then
                If Me.Debtor_LastInvoiceDate.HasValue Then
                    ' dd-MMM-yy with the current UI culture.
                    strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastInvoiceDate)
                End If
            End If

            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label for the last invoice date.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_LastInvoiceDate", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Standard date visibility: user rule, then view mode, then HasValue.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Not Me.Debtor_LastInvoiceDate.HasValue Then
                            ' No invoice date, hidden in Normal view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Other enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Last payment date, nullable.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate() As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' Nothing without a debtor lookup.
                Return Me.Debtor_DebtorLK?.LastPaymentDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted last payment date, empty when unset.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted() As String
        Get
            Dim strResult As String = ""

            If Not UserGetFormattedValue("Debtor_LastPaymentDate", strResult) Then
                If Me.Debtor_LastPaymentDate.HasValue Then
                    ' Same date pattern and culture as every other date in this class.
                    strResult = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Debtor_LastPaymentDate)
                End If
            End If

            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label for the last payment date.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_LastPaymentDate", strResult) Then
                strResult = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Hidden in Normal view when no last payment date exists.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Not Me.Debtor_LastPaymentDate.HasValue Then
                            ' Unset date hides the field in Normal view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Other enum values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Single-character status code; MaxLength 1 in the metadata matches the one-letter codes
    ''' handled by the formatted property below.
    ''' </summary>
    <VSEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "E" maps to "Card Expired" below, so in design mode the formatted status shows
                ' that text.
                Return "E"
            Else
                ' Raw code from the debtor lookup, or Nothing when the lookup is missing.
                Return Me.Debtor_DebtorLK?.LastCardPaymentStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status code into readable text unless a user override supplies it.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Formatted() As String
        Get
            Dim strResult As String = ""

            ' A True result from UserGetFormattedValue bypasses the code-to-text mapping entirely.
            If Not UserGetFormattedValue("Debtor_LastCardPaymentStatus", strResult) Then

                ' A Nothing code gives "" before the mapping below is reached.
                If Me.Debtor_LastCardPaymentStatus Is Nothing Then
                    strResult = ""
                Else

                    ' Maps each known code to a fixed English text; these texts are returned as
                    ' written and do not pass through XperiosLanguage as the labels do.
                    Select Case Me.Debtor_LastCardPaymentStatus
                        Case "E" ' Card Expired
                            strResult = "Card Expired"
                        Case "F" ' Failed
                            strResult = "Failed"
                        Case "P" ' Pending
                            strResult = "Pending"
                        Case "S" ' Successful
                            strResult = "Successful"
                        Case "X" ' Error In Process
                            strResult = "Error In Process"
                        ' Any code outside E, F, P, S and X, including "", formats as an empty
                        ' string.
                        Case Else
                            strResult = ""
                    End Select

                End If

            End If

            ' Either override text, a mapped status text, or "".
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Label for the last card payment status.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Label() As String
        Get
            Dim strResult As String = ""

            ' Check if custom label set
            If Not UserGetLabelDsc("Debtor_LastCardPaymentStatus", strResult) Then
                ' Language key "LastCardPaymentStatus" with readable text "Last Card Payment
                ' Status".
                strResult = XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
            End If

            Return strResult
        End Get
    End Property


    ''' <summary>
    ''' Visibility checks the raw code, not the formatted text, so an unrecognised code is still
    ''' visible in Normal view even though it formats as "".
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Check based on settings
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal view
                        If Me.Debtor_LastCardPaymentStatus = "" Then
                            ' Both "" and Nothing hide the status in Normal view.
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' Other views, need to show everything
                        Return True
                    End If
                ' Other enum values hide the status.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Separate visibility flag under the key "Debtor_LastCardPaymentStatus_CardExpired"; unlike
    ''' every other flag here it ignores ViewMode and the field value.
    ''' </summary>
    Public ReadOnly Property Debtor_LastCardPaymentStatus_CardExpired_Visible() As Boolean
        Get

            Select Case MyBase.UserCodeCheckVisibility("Debtor_LastCardPaymentStatus_CardExpired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    ' User code specifcy
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    ' User code specifcy
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule this flag is always True, in every view mode and whatever
                    ' the status code is.
                    Return True
                Case Else
                    ' Any enum value other than the three handled here hides it.
                    Return False
            End Select
        End Get
    End Property


End Class
