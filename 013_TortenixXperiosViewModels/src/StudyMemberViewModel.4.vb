' Exposes the debtor record's direct-debit, gift-aid, payment and balance fields to the view as
' read-only properties, all read from Debtor_DebtorLK. Most fields come as a set of four: value,
' label, formatted text and visibility. Each value getter checks Bootstrapper.IsDesignMode first
' and returns a fixed placeholder, so a designer can render the layout without a loaded record.
' Label and formatted-text getters let a user-code hook (UserGetLabelDsc, UserGetFormattedValue)
' answer first, then fall back to the language table or a standard format string. Visibility
' getters ask UserCodeCheckVisibility first; only on Notspecified does the view mode decide, and
' in List mode empty values are hidden so list rows skip blank fields.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class StudyMemberViewModel
    Implements ITaskPanelViewModel


#Region " Debtor "

    ''' <summary>
    ''' Decides whether the installment option appears. An explicit Hide or Show from user code
    ''' wins. Otherwise List mode hides it when Debtor_InstallmentOption holds no text, and every
    ''' other view mode shows it.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            ' The key is the property name without its _Visible suffix, as in every visibility
            ' getter here, so user code can target one field at a time.
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                ' Reached only when user code leaves the decision open; the view mode then
                ' decides.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        ' In VB a Nothing string compares equal to "", so a missing installment
                        ' option and an empty one both hide the field in list rows.
                        If Debtor_InstallmentOption = "" Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                ' Any enum value other than the three handled above lands here and hides the
                ' field, so a new CheckVisibilityEnum member makes every such field invisible
                ' until each Select handles it.
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This flag has no value of its own to test, unlike the data fields, so without a user-code
    ''' override it is shown in every view mode, including List.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No list-mode emptiness test here, so Notspecified always means visible.
                    Return (True)
                Case Else : Return (False)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same rule as the application-or-offer flag: only a user-code Hide, or an unknown enum value,
    ''' conceals it.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return (True)
                Case Else : Return (False)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute names the DDSortCode column of tblDebtor and sets a maximum length of 8
    ''' characters for the editor.
    ''' </summary>
    <VsEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            ' No record is loaded at design time, so a readable placeholder is returned instead of
            ' reading Debtor_DebtorLK.
            If Bootstrapper.IsDesignMode Then Return ("(DDSortCode Value)")
            ' The null-conditional access yields Nothing when no debtor is loaded, and the
            ' visibility getter treats that the same as an empty code.
            Return (Debtor_DebtorLK?.DDSortCode)
        End Get
    End Property

    ''' <summary>
    ''' Label text comes from the user-code hook when it supplies one; otherwise the language table
    ''' is looked up by the bare column name, without the Debtor_ prefix, with the spaced English
    ''' text as the default.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            ' Starts empty so rVal has a defined value before it is passed to the hook that may
            ' fill it.
            Dim rVal As String = ""
            ' The hook's Boolean result, not the content of rVal, decides whether the language
            ' lookup runs.
            If Not UserGetLabelDsc("Debtor_DDSortCode", rVal) Then rVal = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' User override first; then List mode shows the sort code only when it is non-empty, and all
    ''' other modes always show it.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        ' Relies on the Nothing-equals-"" comparison, so a debtor with no record
                        ' also hides the column.
                        If Debtor_DDSortCode = "" Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same 8-character limit as the sort code, recorded on the tblDebtor DDAccountNo column.
    ''' </summary>
    <VsEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(DDAccountNo Value)")
            Return (Debtor_DebtorLK?.DDAccountNo)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the DDAccountNo language key with "DDAccount No" as the English default.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountNo", rVal) Then rVal = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' In List mode an empty or missing account number hides the field; in other modes it shows
    ''' unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        If Debtor_DDAccountNo = "" Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Allows 60 characters, much wider than the 8 used for the sort code and account number.
    ''' </summary>
    <VsEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(DDAccountName Value)")
            Return (Debtor_DebtorLK?.DDAccountName)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the DDAccountName language key when user code supplies no label.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountName", rVal) Then rVal = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Hidden in list rows when the account name is blank or no debtor is loaded.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        If Debtor_DDAccountName = "" Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' No MaxLength is given for this numeric column.
    ''' </summary>
    <VsEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' A placeholder of 1, not 0, keeps the field visible at design time, because the
            ' list-mode visibility test hides zero amounts.
            If Bootstrapper.IsDesignMode Then Return (1)
            Return (Debtor_DebtorLK?.DDAmount)
        End Get
    End Property

    ''' <summary>
    ''' A user-code format wins; otherwise the "c" specifier uses the thread's current culture for
    ''' symbol, grouping and decimals, so 1234.5 under an en-GB culture becomes £1,234.50.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim rVal As String = ""
            ' String.Format without a provider uses the current culture, whereas the date getters
            ' below pass CurrentUICulture explicitly.
            If Not UserGetFormattedValue("Debtor_DDAmount", rVal) Then rVal = String.Format("{0:c}", Debtor_DDAmount)
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' The language key and the English default are both the raw column name here.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_DDAmount", rVal) Then rVal = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' The decimal fields use a zero test in place of the empty-string test.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        ' Zero counts as empty, so a debtor with no direct-debit amount drops this
                        ' column from list rows; any non-zero amount, including a negative one,
                        ' shows it.
                        If Debtor_DDAmount = 0 Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reference column limited to 50 characters.
    ''' </summary>
    <VsEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return ("(DDRef Value)")
            Return (Debtor_DebtorLK?.DDRef)
        End Get
    End Property

    ''' <summary>
    ''' Language key DDRef, with the same text as its English default.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_DDRef", rVal) Then rVal = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' A blank or missing reference hides the field only in List mode.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        If Debtor_DDRef = "" Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable, so an unset start date can be told apart from a real one; the _Formatted and
    ''' _Visible getters both test for Nothing.
    ''' </summary>
    <VsEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            ' The string placeholder is converted implicitly to the Date? return type.
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            ' Yields Nothing both when the debtor is not loaded and when the start date itself is
            ' unset.
            Return (Debtor_DebtorLK?.DDStartDate)
        End Get
    End Property

    ''' <summary>
    ''' Returns "" when no date is set and user code supplies no text, so an unset date never shows
    ''' as a default date.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim rVal As String = ""
            ' The user-code formatter is asked first; only when it declines does the built-in date
            ' format apply.
            If Not UserGetFormattedValue("Debtor_DDStartDate", rVal) Then
                ' Formats with the UI culture: two-digit day, abbreviated month name in the UI
                ' language, two-digit year, separated by hyphens.
                If Debtor_DDStartDate IsNot Nothing Then rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
            End If
            ' rVal is still "" here if neither user code nor a date supplied text.
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Language key DDStartDate, English default "DDStart Date".
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_DDStartDate", rVal) Then rVal = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' User override first, then List mode hides the field when the date is Nothing.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        ' Only a missing date hides the field; any set date shows it, however old.
                        If Debtor_DDStartDate Is Nothing Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable like the other dates, so "no next payment" stays distinct from a real date.
    ''' </summary>
    <VsEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            ' Same design-time placeholder as every date field in this region.
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Return (Debtor_DebtorLK?.DDNextPaymentDate)
        End Get
    End Property

    ''' <summary>
    ''' Empty text when no next payment date is set and no user-code format applies.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("Debtor_DDNextPaymentDate", rVal) Then
                ' The same dd-MMM-yy pattern and UI culture as the other date fields keep list
                ' columns consistent.
                If Debtor_DDNextPaymentDate IsNot Nothing Then rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
            End If
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to language key DDNextPaymentDate.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_DDNextPaymentDate", rVal) Then rVal = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' A list row hides the next payment date when none is set.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        If Debtor_DDNextPaymentDate Is Nothing Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal amount read from the debtor record; the design placeholder is 1.
    ''' </summary>
    <VsEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return (1)
            Return (Debtor_DebtorLK?.DDSubmittedAmount)
        End Get
    End Property

    ''' <summary>
    ''' A user-code format wins; otherwise current-culture currency text.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("Debtor_DDSubmittedAmount", rVal) Then rVal = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Language key DDSubmittedAmount with "DDSubmitted Amount" as default.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_DDSubmittedAmount", rVal) Then rVal = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Shown in list rows only when the submitted amount is non-zero, unless user code decides.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        ' For example, 0 hides the field in a list row, while 0.01 or -5 shows it.
                        If Debtor_DDSubmittedAmount = 0 Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Nullable submitted date; Nothing means none has been recorded.
    ''' </summary>
    <VsEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Return (Debtor_DebtorLK?.DDSubmittedDate)
        End Get
    End Property

    ''' <summary>
    ''' Blank when the submitted date is Nothing and no user-code format applies.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("Debtor_DDSubmittedDate", rVal) Then
                If Debtor_DDSubmittedDate IsNot Nothing Then rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
            End If
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Language key DDSubmittedDate with a spaced English default.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_DDSubmittedDate", rVal) Then rVal = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' List mode hides the submitted date when it is unset.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        If Debtor_DDSubmittedDate Is Nothing Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Gift-aid agreement date, nullable like the direct-debit dates.
    ''' </summary>
    <VsEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Return (Debtor_DebtorLK?.GiftAidAgreementDate)
        End Get
    End Property

    ''' <summary>
    ''' Empty text for a debtor without a recorded agreement date.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("Debtor_GiftAidAgreementDate", rVal) Then
                ' The same UI-culture dd-MMM-yy format as the direct-debit dates.
                If Debtor_GiftAidAgreementDate IsNot Nothing Then rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
            End If
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' The language key GiftAidAgreementDate falls back to "Gift Aid Agreement Date".
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_GiftAidAgreementDate", rVal) Then rVal = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Hidden in list rows when no agreement date is recorded.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        If Debtor_GiftAidAgreementDate Is Nothing Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Date of the last payment reminder; Nothing when none is recorded or no debtor is loaded.
    ''' </summary>
    <VsEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Return (Debtor_DebtorLK?.LastPaymentReminder)
        End Get
    End Property

    ''' <summary>
    ''' The user-code format wins; otherwise the date is formatted, or left blank when it is unset.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("Debtor_LastPaymentReminder", rVal) Then
                If Debtor_LastPaymentReminder IsNot Nothing Then rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
            End If
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Language key LastPaymentReminder, English default "Last Payment Reminder".
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_LastPaymentReminder", rVal) Then rVal = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' A list row hides this field when no reminder date exists.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        If Debtor_LastPaymentReminder Is Nothing Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Outstanding balance as a decimal; the design placeholder 1 keeps it visible in layouts.
    ''' </summary>
    <VsEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return (1)
            Return (Debtor_DebtorLK?.OutstandingBalance)
        End Get
    End Property

    ''' <summary>
    ''' Currency text uses the current culture unless user code formats it.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("Debtor_OutstandingBalance", rVal) Then rVal = String.Format("{0:c}", Debtor_OutstandingBalance)
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' The language key OutstandingBalance falls back to "Outstanding Balance".
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_OutstandingBalance", rVal) Then rVal = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' User override first, then the list-mode zero test.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        ' A zero balance hides the field in list rows, but a credit, being
                        ' negative and so non-zero, stays visible.
                        If Debtor_OutstandingBalance = 0 Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Scheduled payments total as a decimal read from the debtor record.
    ''' </summary>
    <VsEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return (1)
            Return (Debtor_DebtorLK?.ScheduledPayments)
        End Get
    End Property

    ''' <summary>
    ''' A user-code format wins; otherwise the "c" currency format in the current culture.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim rVal As String = ""
            ' For example, 250 under an en-GB culture becomes £250.00.
            If Not UserGetFormattedValue("Debtor_ScheduledPayments", rVal) Then rVal = String.Format("{0:c}", Debtor_ScheduledPayments)
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Falls back to language key ScheduledPayments.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_ScheduledPayments", rVal) Then rVal = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' List rows show scheduled payments only when the total is non-zero.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        If Debtor_ScheduledPayments = 0 Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last invoice date, nullable so an invoiced debtor is distinct from a never-invoiced one.
    ''' </summary>
    <VsEditor("tblDebtor", "LastInvoiceDate")>
    Public ReadOnly Property Debtor_LastInvoiceDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Return (Debtor_DebtorLK?.LastInvoiceDate)
        End Get
    End Property

    ''' <summary>
    ''' Blank when no invoice date exists and user code gives no text.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Formatted As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("Debtor_LastInvoiceDate", rVal) Then
                If Debtor_LastInvoiceDate IsNot Nothing Then rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastInvoiceDate)
            End If
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Language key LastInvoiceDate with default "Last Invoice Date".
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_LastInvoiceDate", rVal) Then rVal = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' List mode hides the field when the last invoice date is Nothing.
    ''' </summary>
    Public ReadOnly Property Debtor_LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        If Debtor_LastInvoiceDate Is Nothing Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last payment date; Nothing when no payment is recorded.
    ''' </summary>
    <VsEditor("tblDebtor", "LastPaymentDate")>
    Public ReadOnly Property Debtor_LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            Return (Debtor_DebtorLK?.LastPaymentDate)
        End Get
    End Property

    ''' <summary>
    ''' The user-code format wins; otherwise the date in the UI culture, or blank when unset.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Formatted As String
        Get
            Dim rVal As String = ""
            If Not UserGetFormattedValue("Debtor_LastPaymentDate", rVal) Then
                If Debtor_LastPaymentDate IsNot Nothing Then rVal = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentDate)
            End If
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Language key LastPaymentDate, English default "Last Payment Date".
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Label As String
        Get
            Dim rVal As String = ""
            If Not UserGetLabelDsc("Debtor_LastPaymentDate", rVal) Then rVal = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            Return (rVal)
        End Get
    End Property

    ''' <summary>
    ''' Only a missing payment date hides the field, and only in List mode.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return (False)
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return (True)
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = EnumActivityPageViewMode.List Then
                        If Debtor_LastPaymentDate Is Nothing Then Return (False)
                        Return (True)

                    Else
                        Return (True)
                    End If
                Case Else : Return (False)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-character status column with a one-character limit for the editor.
    ''' </summary>
    <VsEditor("tblDebtor", "LastCardPaymentStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_LastCardPaymentStatus As String
        Get
            ' The design placeholder is a single letter, so it fits the one-character limit.
            If Bootstrapper.IsDesignMode Then Return ("E")
            ' Returns Nothing when no debtor is loaded.
            Return (Debtor_DebtorLK?.LastCardPaymentStatus)
        End Get
    End Property

#End Region


End Class
