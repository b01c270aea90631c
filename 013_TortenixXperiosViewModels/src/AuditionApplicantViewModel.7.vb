' Exposes fields of the debtor record reached through Debtor_DebtorLK as read-only view-model
' properties, along with companion properties for display text, caption and visibility. A value
' property returns a fixed placeholder in design mode. Otherwise it reads the linked debtor and
' yields Nothing, or 0 for amounts, when no debtor is linked. Each companion first asks a
' user-code hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility) keyed by the
' property name, and applies its own default only when the hook declines. The default visibility
' rule hides empty values while ViewMode is EditView.
Imports Tortenix.Xperios.Core
Imports System.Threading


Partial Public Class AuditionApplicantViewModel

    ''' <summary>
    ''' The VSEditor attribute binds this property to a column of tblDebtor. On the string
    ''' properties below it also carries MaxLength, which the date and amount properties omit.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            ' In design mode a constant date is returned so designers have something to render. At
            ' runtime the null-conditional yields Nothing when Debtor_DebtorLK is Nothing, so
            ' callers must handle a missing date and a missing debtor alike.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Debtor_DebtorLK?.DebtAllowanceDate)
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim result As String = ""
            ' A True return from UserGetFormattedValue means user code supplied the text, and
            ' whatever result holds after the call is returned as is. Only on False is the default
            ' date formatting applied.
            If Not UserGetFormattedValue(NameOf(Debtor_DebtAllowanceDate), result) Then
                If Debtor_DebtAllowanceDate IsNot Nothing Then
                    ' The pattern gives a two-digit day, the UI culture's abbreviated month name
                    ' and a two-digit year. A Nothing date skips this and leaves the empty string.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim result As String = ""
            ' A caption supplied by UserGetLabelDsc wins. Otherwise the caption comes from
            ' XperiosLanguage using the column name as the key, with the English text as fallback.
            If Not UserGetLabelDsc(NameOf(Debtor_DebtAllowanceDate), result) Then result = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            ' The hook is keyed by NameOf, so renaming the property also changes the key that user
            ' code must match.
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtAllowanceDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no user decision, an empty date is hidden only in EditView. In any other
                ' view mode the field is shown even when it holds Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        If Debtor_DebtAllowanceDate Is Nothing Then Return False
                    End If
                    Return True
                ' Any enum value other than the three handled cases hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' Notes come back as Nothing when no debtor is linked. The visibility test below
            ' therefore has to treat Nothing as empty.
            Return If(Bootstrapper.IsDesignMode, "(DebtAllowanceNotes Value)", Debtor_DebtorLK?.DebtAllowanceNotes)
        End Get
    End Property


    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim result As String = ""
            ' The caption key and default text match the column name, so a translation entry keyed
            ' DebtAllowanceNotes replaces the English fallback.
            If Not UserGetLabelDsc(NameOf(Debtor_DebtAllowanceNotes), result) Then result = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DebtAllowanceNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' VB string equality treats Nothing as equal to "", so both an unset note
                        ' and a missing debtor hide the field in EditView.
                        If Debtor_DebtAllowanceNotes = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            ' The design-mode placeholder "A" is one of the codes mapped by the formatted
            ' property, so designers see real option text rather than a blank.
            Return If(Bootstrapper.IsDesignMode, "A", Debtor_DebtorLK?.InstallmentOption)
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_InstallmentOption), result) Then
                ' Checking Nothing first keeps the Select Case from running on a missing value.
                ' Nothing and an unrecognised code both produce the empty string.
                If Debtor_InstallmentOption Is Nothing Then
                    result = ""
                Else
                    ' Single-character codes become display text: "A" gives "On Application Or
                    ' Offer" and "I" gives "On Invoice".
                    Select Case Debtor_InstallmentOption
                        Case "A"
                            result = "On Application Or Offer"
                        Case "I"
                            result = "On Invoice"
                        ' Any other code displays as blank rather than as the raw code.
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_InstallmentOption), result) Then result = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_InstallmentOption))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' An unset option, whether Nothing or "", hides the field in EditView.
                        If Debtor_InstallmentOption = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            ' The key is a literal string, not NameOf, so user code can show or hide the
            ' individual option choices by these exact names.
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the field-level rules, an unspecified decision shows this option in
                    ' every view mode, whatever the current option value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            ' Uses the same scheme as the other option key. A hook return of Hide removes only the
            ' "On Invoice" choice, and the others stay.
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


    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            ' The design-mode placeholder is longer than the MaxLength of 8 given in the
            ' attribute. It is only display text and is never stored.
            Return If(Bootstrapper.IsDesignMode, "(DDSortCode Value)", Debtor_DebtorLK?.DDSortCode)
        End Get
    End Property


    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim result As String = ""
            ' The fallback caption keeps the column's run of capitals, giving "DDSort Code" rather
            ' than a spaced-out phrase.
            If Not UserGetLabelDsc(NameOf(Debtor_DDSortCode), result) Then result = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDSortCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' A blank or missing sort code hides the field while editing. Outside
                        ' EditView it is shown empty.
                        If Debtor_DDSortCode = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            ' Returns Nothing when no debtor is linked. MaxLength in the attribute limits editing
            ' to 8 characters.
            Return If(Bootstrapper.IsDesignMode, "(DDAccountNo Value)", Debtor_DebtorLK?.DDAccountNo)
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDAccountNo), result) Then result = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' Nothing and "" compare equal here, so an absent account number hides the
                        ' field in EditView.
                        If Debtor_DDAccountNo = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            ' The account name follows the same design-mode and null-conditional pattern as the
            ' other text fields, with a 60-character limit in the attribute.
            Return If(Bootstrapper.IsDesignMode, "(DDAccountName Value)", Debtor_DebtorLK?.DDAccountName)
        End Get
    End Property


    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDAccountName), result) Then result = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAccountName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' Hidden in EditView when the name is Nothing or empty. Other view modes
                        ' always show it unless the hook says otherwise.
                        If Debtor_DDAccountName = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' The inner If coalesces a missing debtor or an unset amount to 0D, so this Decimal
            ' never returns Nothing. A zero amount and no debtor look the same to callers.
            Return If(Bootstrapper.IsDesignMode, CDec(1), If(Debtor_DebtorLK?.DDAmount, 0D))
        End Get
    End Property


    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_DDAmount), result) Then
                ' "{0:c}" without a provider formats with the thread's CurrentCulture, unlike the
                ' dates, which pass CurrentUICulture. For example, 1234.5 under en-GB gives
                ' "£1,234.50".
                result = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return result
        End Get
    End Property


    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim result As String = ""
            ' Key and fallback text are both "DDAmount", so without a translation entry the
            ' caption shows the raw column name.
            If Not UserGetLabelDsc(NameOf(Debtor_DDAmount), result) Then result = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDAmount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' Zero is treated as empty. In EditView, an amount of 0, including the 0
                        ' substituted for a missing debtor, hides the field.
                        If Debtor_DDAmount = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            ' The reference is Nothing without a linked debtor. The attribute allows up to 50
            ' characters.
            Return If(Bootstrapper.IsDesignMode, "(DDRef Value)", Debtor_DebtorLK?.DDRef)
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim result As String = ""
            ' The fallback caption is the column name itself, since both arguments are "DDRef".
            If Not UserGetLabelDsc(NameOf(Debtor_DDRef), result) Then result = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' An empty or missing reference hides the field in EditView.
                        If Debtor_DDRef = "" Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            ' The start date is nullable, so a debtor with no start date and an unlinked debtor
            ' both give Nothing.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Debtor_DebtorLK?.DDStartDate)
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_DDStartDate), result) Then
                If Debtor_DDStartDate IsNot Nothing Then
                    ' Formatted with the UI culture's month abbreviation. The text is left empty
                    ' when the date is Nothing and no hook supplies text.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If

            Return result
        End Get
    End Property


    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDStartDate), result) Then result = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDStartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' Only a Nothing date hides the field while editing. A set date is shown
                        ' in all view modes.
                        If Debtor_DDStartDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            ' The next payment date is read straight from the linked debtor with the same
            ' design-mode placeholder as the other dates.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Debtor_DebtorLK?.DDNextPaymentDate)
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_DDNextPaymentDate), result) Then
                If Debtor_DDNextPaymentDate IsNot Nothing Then
                    ' Uses the same dd-MMM-yy pattern as the other dates, so all debtor dates
                    ' render consistently unless user code overrides one.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
                End If
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDNextPaymentDate), result) Then result = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDNextPaymentDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' In EditView the field disappears when no next payment date is recorded.
                        If Debtor_DDNextPaymentDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            ' A missing submitted amount becomes 0D, which the visibility rule below reads as
            ' empty.
            Return If(Bootstrapper.IsDesignMode, CDec(1), If(Debtor_DebtorLK?.DDSubmittedAmount, 0D))
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_DDSubmittedAmount), result) Then
                ' The currency symbol and separators come from CurrentCulture, so the same value
                ' can display differently per thread culture.
                result = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDSubmittedAmount), result) Then result = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDSubmittedAmount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' A submitted amount of exactly 0 hides the field in EditView. Negative
                        ' amounts are non-zero and stay visible.
                        If Debtor_DDSubmittedAmount = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            ' The submission date is Nothing when either the debtor or the date is absent.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Debtor_DebtorLK?.DDSubmittedDate)
        End Get
    End Property


    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_DDSubmittedDate), result) Then
                If Debtor_DDSubmittedDate IsNot Nothing Then
                    ' This date is formatted only when it has a value. A hook that returns True
                    ' bypasses this whatever the date is.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
                End If
            End If

            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_DDSubmittedDate), result) Then result = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_DDSubmittedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' An unrecorded submission date hides the field while editing.
                        If Debtor_DDSubmittedDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            ' Read from the linked debtor, with design mode returning the shared placeholder date.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Debtor_DebtorLK?.GiftAidAgreementDate)
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_GiftAidAgreementDate), result) Then
                If Debtor_GiftAidAgreementDate IsNot Nothing Then
                    ' The UI culture decides the month abbreviation. The format string fixes the
                    ' day-month-year order and the two-digit year.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return result
        End Get
    End Property


    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_GiftAidAgreementDate), result) Then result = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_GiftAidAgreementDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' An empty agreement date hides the field in EditView and shows it
                        ' elsewhere.
                        If Debtor_GiftAidAgreementDate Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            ' Returns Nothing when no reminder date is stored or no debtor is linked.
            Return If(Bootstrapper.IsDesignMode, CDate("01-Jan-2000"), Debtor_DebtorLK?.LastPaymentReminder)
        End Get
    End Property


    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_LastPaymentReminder), result) Then
                If Debtor_LastPaymentReminder IsNot Nothing Then
                    ' Formatted like the other dates when present. When absent and the hook
                    ' declines, the result stays "".
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If

            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_LastPaymentReminder), result) Then result = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_LastPaymentReminder))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' In EditView the field is hidden until a reminder date exists.
                        If Debtor_LastPaymentReminder Is Nothing Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            ' Coalescing to 0D means a missing debtor shows a zero balance rather than a blank.
            Return If(Bootstrapper.IsDesignMode, CDec(1), If(Debtor_DebtorLK?.OutstandingBalance, 0D))
        End Get
    End Property

    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_OutstandingBalance), result) Then
                ' For example, an outstanding balance of 250 under en-US formats as "$250.00". A
                ' negative balance is shown in the culture's negative currency form.
                result = String.Format("{0:c}", Debtor_OutstandingBalance)
            End If
            Return result
        End Get
    End Property


    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc(NameOf(Debtor_OutstandingBalance), result) Then result = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor_OutstandingBalance))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = XPViewMode.EditView Then
                        ' A balance of exactly 0 hides the field in EditView. That covers a
                        ' settled account and a missing debtor alike.
                        If Debtor_OutstandingBalance = 0 Then Return False
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            ' Read as a Decimal with 0D substituted when the debtor or value is missing.
            Return If(Bootstrapper.IsDesignMode, CDec(1), If(Debtor_DebtorLK?.ScheduledPayments, 0D))
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim result As String = ""
            If Not UserGetFormattedValue(NameOf(Debtor_ScheduledPayments), result) Then
                ' Currency formatting with CurrentCulture applies unless UserGetFormattedValue
                ' returns True, in which case the hook's text is used.
                result = String.Format("{0:c}", Debtor_ScheduledPayments)
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim result As String = ""
            ' The caption comes from the hook, or else from the language lookup keyed
            ' ScheduledPayments with "Scheduled Payments" as fallback.
            If Not UserGetLabelDsc(NameOf(Debtor_ScheduledPayments), result) Then result = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            Return result
        End Get
    End Property

End Class
