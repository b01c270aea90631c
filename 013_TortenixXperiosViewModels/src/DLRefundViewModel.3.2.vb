' Exposes read-only debtor account details on the refund view model. Each value is read from
' Debtor_DebtorLK through the ?. operator, so a missing debtor record yields Nothing rather than
' failing at the member access. Most fields come as a set of properties: the raw value, an
' optional _Formatted text, a _Label and a _Visible flag, each read separately. Every formatted,
' label and visibility getter first consults a per-field override hook and applies its built-in
' rule only when the hook declines. In design mode the value getters return fixed placeholders
' instead of reading debtor data.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Public Partial Class DLRefundViewModel
    Inherits ContactLedgerViewModel



#Region "Debtor Fields"

#Region "Debtor_DebtAllowanceNotes"
    ''' <summary>
    ''' Visibility is settled in three tiers. An explicit No or Yes from UserCodeCheckVisibility
    ''' wins outright. Automatic defers to ViewMode, where View hides the notes when they are empty
    ''' and every other mode shows them. The other field-level _Visible properties below follow this
    ''' shape, differing only in the key and in what counts as empty.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            ' The key is a string literal rather than NameOf, so renaming the property leaves the
            ' key unchanged.
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "", so notes that are
                            ' Nothing are hidden here as well as blank ones.
                            If Debtor_DebtAllowanceNotes = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value other than No, Yes or
            ' Automatic, since the inner Select has a Case Else; such a value hides the field.
            Return False
        End Get
    End Property
#End Region

#Region "Debtor_InstallmentOption"
    ''' <summary>
    ''' Ties the property to the InstallmentOption column of tblDebtor; the MaxLength of 1 fits the
    ''' single-letter codes decoded in Debtor_InstallmentOption_Formatted.
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption() As String
        Get
            ' Returning "A" in the designer makes the formatted text read "On Application Or
            ' Offer" and makes the View-mode visibility check see a non-empty value.
            If IsDesignMode Then
                Return "A"
            Else
                ' Nothing when no debtor is loaded; the formatted and visibility getters both
                ' treat that as empty.
                Return Me.Debtor_DebtorLK?.InstallmentOption
            End If
        End Get
    End Property
    ''' <summary>
    ''' Decodes the stored one-letter code into display text unless UserGetFormattedValue supplies
    ''' its own. For example, a stored "T" yields "Termly Installments", while Nothing, "" or any
    ''' code not listed yields an empty string.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Formatted() As String
        Get
            Dim txt As String = ""
            ' The hook writes txt through its ByRef argument. Only a False result lets the
            ' built-in mapping below run, so a hook that returns True fully owns the text.
            If Not UserGetFormattedValue(NameOf(Debtor_InstallmentOption), txt) Then
                ' Nothing is handled before the Select, so a missing code goes straight to the
                ' empty result.
                If Debtor_InstallmentOption Is Nothing Then
                    txt = ""
                Else
                    Select Case Debtor_InstallmentOption
                        Case "A"
                            txt = "On Application Or Offer"
                        Case "I"
                            txt = "On Invoice"
                        Case "M"
                            txt = "Monthly Installments"
                        Case "T"
                            txt = "Termly Installments"
                        ' An unrecognised code shows as blank rather than echoing the raw letter.
                        Case Else
                            txt = ""
                    End Select
                End If
            End If
            Return txt
        End Get
    End Property
    ''' <summary>
    ''' Label text comes from UserGetLabelDsc when it returns True. Otherwise XperiosLanguage looks
    ''' up the key "InstallmentOption", with "Installment Option" supplied as the default text.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_InstallmentOption), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' In View mode under Automatic the field hides only when the code is Nothing or "". An
    ''' unrecognised code that formats to blank is still non-empty here, so the field stays visible
    ''' while its formatted text is empty.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Debtor_InstallmentOption = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Controls one choice of the installment option rather than the stored field. Automatic
    ''' returns True without looking at ViewMode or the stored code, so under Automatic the choice
    ''' is visible even when no code is stored.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            ' Any enum value other than No, Yes or Automatic hides the choice.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the On Invoice choice, keyed separately so its visibility is decided
    ''' independently of the other choices.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule for the Monthly Installments choice; none of these four flags depends on which
    ''' code is currently stored.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the Termly Installments choice. As with the other three, the key literal is
    ''' the property name without the _Visible suffix.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Return True
            End Select
            Return False
        End Get
    End Property

#Region "Debtor_DDSortCode"
    ''' <summary>
    ''' Maps to the DDSortCode column of tblDebtor, declared with a MaxLength of 8.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode() As String
        Get
            ' In design mode a bracketed placeholder naming the column stands in for the value,
            ' which also keeps the View-mode visibility check true.
            If IsDesignMode Then
                Return "(DDSortCode Value)"
            Else
                Return Me.Debtor_DebtorLK?.DDSortCode
            End If
        End Get
    End Property
    ''' <summary>
    ''' Falls back to the language key "DDSortCode", with "DDSort Code" as the default text, when
    ''' UserGetLabelDsc does not return True.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDSortCode), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' Under Automatic in View mode, an empty or Nothing sort code hides the field; every other
    ''' view mode shows it, empty or not.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Debtor_DDSortCode = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Debtor_DDAccountNo"
    ''' <summary>
    ''' Declared against the DDAccountNo column of tblDebtor with a MaxLength of 8, the same limit
    ''' as the sort code.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo() As String
        Get
            If IsDesignMode Then
                Return "(DDAccountNo Value)"
            Else
                Return Me.Debtor_DebtorLK?.DDAccountNo
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDAccountNo), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' As with the sort code, View mode under Automatic hides a blank or Nothing account number.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Debtor_DDAccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region


#Region "Debtor_DDAccountName"
    ''' <summary>
    ''' The account name allows up to 60 characters, the widest MaxLength among the string fields
    ''' here.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName() As String
        Get
            If IsDesignMode Then
                Return "(DDAccountName Value)"
            Else
                Return Me.Debtor_DebtorLK?.DDAccountName
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDAccountName), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' View-mode hiding treats Nothing and "" alike through VB string equality.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Me.Debtor_DDAccountName = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Debtor_DDAmount"
    ''' <summary>
    ''' A Decimal field, so the attribute carries no MaxLength and the value is shown through
    ''' currency formatting.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount() As Decimal
        Get
            ' The placeholder 1 makes the designer show one currency unit, such as "£1.00" under
            ' the en-GB culture.
            If IsDesignMode Then
                Return 1
            Else
                Return Me.Debtor_DebtorLK?.DDAmount
            End If
        End Get
    End Property
    ''' <summary>
    ''' Currency text comes from the "c" format specifier with no provider, so String.Format uses
    ''' the current thread culture: 1234.5 under en-GB gives "£1,234.50".
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted() As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_DDAmount), txt) Then
                txt = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDAmount), lbl) Then
                ' The language key and default text are both "DDAmount", so the fallback label has
                ' no space.
                lbl = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Zero stands for empty, so in View mode under Automatic an amount of
                            ' exactly 0 is hidden.
                            If Debtor_DDAmount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Debtor_DDRef"
    ''' <summary>
    ''' Declared against DDRef in tblDebtor with a MaxLength of 50.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef() As String
        Get
            If IsDesignMode Then
                Return "(DDRef Value)"
            Else
                Return Me.Debtor_DebtorLK?.DDRef
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDRef), lbl) Then
                ' The key and default text are both "DDRef", so the fallback label reads the same
                ' as the key.
                lbl = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A blank or Nothing reference hides the field in View mode under
                            ' Automatic.
                            If Me.Debtor_DDRef = "" Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Debtor_DDStartDate"
    ''' <summary>
    ''' A nullable date, so an absent value is representable and drives both the formatted text and
    ''' visibility.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate() As Date?
        Get
            If IsDesignMode Then
                ' CDate parses the placeholder text with the current culture; this path runs only
                ' in design mode.
                Return CDate("01-Jan-2000")
            Else
                Return Me.Debtor_DebtorLK?.DDStartDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Renders the date with the "dd-MMM-yy" pattern under CurrentUICulture: a two-digit day, the
    ''' culture's abbreviated month name and a two-digit year, joined by hyphens. Currency fields
    ''' here use CurrentCulture instead, so dates and amounts can follow different cultures when
    ''' those two settings differ.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted() As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_DDStartDate), txt) Then
                ' A date with no value leaves txt as "", so the formatted text is blank rather
                ' than a default date.
                If Debtor_DDStartDate.HasValue Then
                    txt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDStartDate), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Is Nothing is True for a Date? without a value, which is the empty
                            ' case for every date field here.
                            If Debtor_DDStartDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Debtor_DDNextPaymentDate"
    ''' <summary>
    ''' Read the same way as DDStartDate: a nullable date taken from the debtor record.
    ''' </summary>
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate() As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.Debtor_DebtorLK?.DDNextPaymentDate
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted() As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_DDNextPaymentDate), txt) Then
                If Debtor_DDNextPaymentDate.HasValue Then
                    ' Same dd-MMM-yy pattern and UI culture as the start date, so the dates read
                    ' alike.
                    txt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
                End If
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDNextPaymentDate), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A next payment date with no value hides the field in View mode under
                            ' Automatic.
                            If Debtor_DDNextPaymentDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If

                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Debtor_DDSubmittedAmount"
    ''' <summary>
    ''' The submitted amount is a Decimal read like DDAmount, with the same design-mode placeholder
    ''' of 1.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount() As Decimal
        Get
            If IsDesignMode Then
                Return 1
            Else
                Return Me.Debtor_DebtorLK?.DDSubmittedAmount
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted() As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_DDSubmittedAmount), txt) Then
                ' Uses the current culture's currency pattern, so negative values follow that
                ' culture's negative currency layout.
                txt = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDSubmittedAmount), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with DDAmount, a submitted amount of exactly 0 is hidden in View
                            ' mode under Automatic, so a real zero is not shown there.
                            If Debtor_DDSubmittedAmount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Debtor_DDSubmittedDate"
    ''' <summary>
    ''' The submission date is a nullable date taken from the debtor record.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate() As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.Debtor_DebtorLK?.DDSubmittedDate
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted() As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_DDSubmittedDate), txt) Then
                If Debtor_DDSubmittedDate.HasValue Then
                    txt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
                End If
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDSubmittedDate), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Hidden in View mode under Automatic when the submitted date has no
                            ' value.
                            If Debtor_DDSubmittedDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Debtor_GiftAidAgreementDate"
    ''' <summary>
    ''' The gift aid agreement date is read as a nullable date from the debtor record.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate() As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.Debtor_DebtorLK?.GiftAidAgreementDate
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted() As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_GiftAidAgreementDate), txt) Then
                If Debtor_GiftAidAgreementDate.HasValue Then
                    ' Uses the same dd-MMM-yy UI-culture formatting as the direct debit dates.
                    txt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_GiftAidAgreementDate), lbl) Then
                ' The language key is the column name, and the default text splits it into words.
                lbl = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A missing agreement date hides the field in View mode under
                            ' Automatic; other modes show it regardless.
                            If Debtor_GiftAidAgreementDate Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Debtor_LastPaymentReminder"
    ''' <summary>
    ''' Stored as a nullable date, so it formats and hides like the other date fields.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder() As Date?
        Get
            If IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Return Me.Debtor_DebtorLK?.LastPaymentReminder
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted() As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_LastPaymentReminder), txt) Then
                If Debtor_LastPaymentReminder.HasValue Then
                    ' Formatted with the same pattern and culture as the other dates; an empty
                    ' value stays blank.
                    txt = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_LastPaymentReminder), lbl) Then
                lbl = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return lbl
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.No
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Yes
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Automatic
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' No reminder date means the field is hidden in View mode under
                            ' Automatic.
                            If Debtor_LastPaymentReminder Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "Debtor_OutstandingBalance"
    ''' <summary>
    ''' The outstanding balance is a Decimal read from the debtor record like the amount fields.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance() As Decimal
        Get
            If IsDesignMode Then
                Return 1
            Else
                Return Me.Debtor_DebtorLK?.OutstandingBalance
            End If
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted() As String
        Get
            Dim txt As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_OutstandingBalance), txt) Then
                ' Currency formatting works as for DDAmount; the design-mode value of 1 shows as
                ' one currency unit.
                txt = String.Format("{0:c}", Debtor_OutstandingBalance)
            End If
            Return txt
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Label() As String
        Get
            Dim lbl As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_OutstandingBalance), lbl) Then
                ' Uses the language key "OutstandingBalance" with "Outstanding Balance" as the
                ' default text, applied when UserGetLabelDsc returns False.
                lbl = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return lbl
        End Get
    End Property
#End Region

#End Region

End Class
