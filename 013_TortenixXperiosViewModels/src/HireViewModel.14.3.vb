' Exposes fields of the debtor record reached through Debtor_DebtorLK as read-only properties of
' the hire view model. Each field has a raw value property and, where present, _Formatted, _Label
' and _Visible companions. Each companion first asks a user hook (UserGetFormattedValue,
' UserGetLabelDsc or UserCodeCheckVisibility) keyed by the value property's name, and falls back
' to built-in behaviour only when the hook declines. Value getters return fixed placeholders while
' Bootstrapper.IsDesignMode is set; otherwise they read through a null-conditional, so a missing
' debtor yields Nothing or zero. Companions read the value property, so a change to a value getter
' also changes the field's text and visibility.
Imports System.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class HireViewModel


    ''' <summary>
    ''' The attribute tags this property with the tblDebtor table and the DebtAllowanceDate column.
    ''' The getter does no lookup by those names; it only reads the loaded debtor object.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            ' In design mode a fixed date is returned without touching Debtor_DebtorLK. A designer
            ' surface can then render the field, its formatted text and its visibility (HasValue
            ' is True) with no data loaded.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
    
            ' The ?. operator yields Nothing when Debtor_DebtorLK is Nothing, so the Date? result
            ' is empty both for a missing debtor and for a debtor whose date is unset; callers
            ' cannot tell the two apart.
            Return Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim strResult As String = ""
            ' The hook is tried first. Built-in formatting runs only when the hook returns False;
            ' when it returns True, whatever strResult then holds is returned as is, even if
            ' empty.
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", strResult) = False Then
                If Debtor_DebtAllowanceDate.HasValue = True Then
                    ' Uses CurrentUICulture rather than CurrentCulture, so the abbreviated month
                    ' name follows the display language. The pattern gives a two-digit day, the
                    ' culture's short month name and a two-digit year, joined by hyphens. HasValue
                    ' was checked just above, so a value is always present here.
                    strResult = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If
            Return strResult
        End Get
    End Property
    
    ''' <summary>
    ''' Label lookup order: the user-supplied description first, then the language string for key
    ''' DebtAllowanceDate, with the English literal as the fallback text handed to XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceDate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return strResult
        End Get
    End Property
    
    ''' <summary>
    ''' Visibility resolves in three tiers. An explicit NotVisible or Visible from user code wins
    ''' outright, and Default applies the built-in rule. Any other enum value reaches the final
    ''' Return False and hides the field.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    ' Under the built-in rule an empty date is hidden only in View mode; in any
                    ' other ViewMode the field stays visible even with no value. For example, a
                    ' debtor with no allowance date has the field shown outside View mode and
                    ' hidden in View mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DebtAllowanceDate.HasValue = False Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    ''' <summary>
    ''' MaxLength:=4000 is carried only on the attribute; the getter returns the stored text
    ''' whatever its length.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            End If
    
            ' Returns Nothing both when there is no debtor and when the notes are unset.
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In VB, comparing a String to "" with = is True for Nothing as well as
                        ' for an empty string. This single test therefore hides the notes in View
                        ' mode for a missing debtor, null notes and blank notes alike.
                        ' Whitespace-only text is not equal to "" and stays visible.
                        If Debtor_DebtAllowanceNotes = "" Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    ''' <summary>
    ''' MaxLength:=1 fits the single-character codes that Debtor_InstallmentOption_Formatted maps to
    ''' captions.
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time value "A" is one of the mapped codes, so the designer shows a
                ' real caption rather than an empty string.
                Return "A"
            End If
    
            Return Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property
    
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("Debtor_InstallmentOption", strResult) = False Then
                ' Case Nothing uses string equality, so it matches both Nothing and "". Any code
                ' other than the four listed falls to Case Else and also yields "". For example,
                ' "M" gives "Monthly Installments", while "X" gives "". The captions are fixed
                ' literals and, unlike the labels, are not passed through XperiosLanguage.
                Select Case Debtor_InstallmentOption
                    Case Nothing
                        strResult = ""
                    Case "A"
                        strResult = "On Application Or Offer"
                    Case "I"
                        strResult = "On Invoice"
                    Case "M"
                        strResult = "Monthly Installments"
                    Case "T"
                        strResult = "Termly Installments"
                    Case Else
                        strResult = ""
                End Select
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_InstallmentOption", strResult) = False Then
                ' The language key InstallmentOption is looked up, with "Installment Option" as
                ' the fallback text when no translation is found.
                strResult = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The raw code is tested, not the caption. An unrecognised code such as
                        ' "X" is therefore not empty and keeps the field visible in View mode,
                        ' even though its formatted text is "".
                        If Debtor_InstallmentOption = "" Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    ''' <summary>
    ''' Each of the four option visibility properties checks a key made of the field name plus the
    ''' option's suffix, mirroring the four captions the formatter produces. Under Default each is
    ''' always visible, with no View-mode or empty-value check, unlike the field-level properties;
    ''' only user code can hide one.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    ''' <summary>
    ''' Same resolution as the other option flags; only an explicit NotVisible or an unexpected enum
    ''' value hides it.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    Public ReadOnly Property Debtor_InstallmentOption_MonthlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_MonthlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    ''' <summary>
    ''' Like its siblings, this does not look at the debtor's current code, so every option can show
    ''' regardless of which one is stored.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_TermlyInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_TermlyInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    ''' <summary>
    ''' MaxLength:=8 is only on the attribute; nothing in this getter trims or checks the sort code.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDSortCode Value)"
            End If
    
            ' Returned exactly as stored, with no formatting; a missing debtor gives Nothing,
            ' which the visibility rule treats the same as blank.
            Return Debtor_DebtorLK?.DDSortCode
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_DDSortCode", strResult) = False Then
                ' The language key DDSortCode is passed with fallback text "DDSort Code". Changing
                ' either string changes which translation is looked up or what shows when none
                ' exists.
                strResult = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing and "" both compare equal here, so a sort code hides in View
                        ' mode whether the debtor is missing or the value is blank.
                        If Debtor_DDSortCode = "" Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountNo Value)"
            End If
    
            ' Typed as String, so any leading zeros in the stored account number are kept rather
            ' than lost in a numeric conversion.
            Return Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_DDAccountNo", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDAccountNo = "" Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    ''' <summary>
    ''' MaxLength:=60 is carried on the attribute only; the getter returns whatever length is
    ''' stored.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountName Value)"
            End If
    
            Return Debtor_DebtorLK?.DDAccountName
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_DDAccountName", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDAccountName = "" Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, a nonzero amount, so the designer shows a currency string
                ' and the field counts as visible.
                Return 1
            End If
    
            ' If(x, 0D) coalesces both a missing debtor and a null amount to zero, so this
            ' property never returns Nothing. As a result the visibility rule cannot tell "no
            ' amount" from an actual amount of 0.
            Return If(Debtor_DebtorLK?.DDAmount, 0D)
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("Debtor_DDAmount", strResult) = False Then
                ' No HasValue check is needed because the Decimal is never null. String.Format
                ' without a provider uses CurrentCulture, unlike the dates, which use
                ' CurrentUICulture. For example, 1234.5 under en-US formats as "$1,234.50", and 0
                ' formats as "$0.00" rather than blank.
                strResult = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_DDAmount", strResult) = False Then
                ' Key and fallback are both "DDAmount"; the fallback has no added spacing, so that
                ' exact text shows when no translation exists.
                strResult = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Zero is treated as empty: in View mode an amount of exactly 0, including
                        ' one coalesced from a missing debtor, hides the field. In other modes it
                        ' still shows as the formatted zero.
                        If Debtor_DDAmount = 0 Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDRef Value)"
            End If
    
            ' A missing debtor gives Nothing; no formatting companion exists, so the stored
            ' reference is the only text source besides the label.
            Return Debtor_DebtorLK?.DDRef
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_DDRef", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The same Nothing-or-empty test as the other string fields decides
                        ' whether the reference hides in View mode.
                        If Debtor_DDRef = "" Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
    
            ' Null-conditional read as with the other dates: no debtor and no start date both
            ' produce an empty Date?.
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("Debtor_DDStartDate", strResult) = False Then
                If Debtor_DDStartDate.HasValue = True Then
                    ' This uses the same dd-MMM-yy pattern and UI culture as the other date
                    ' fields. The pattern is repeated per property, so changing it here affects
                    ' only the start date.
                    strResult = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_DDStartDate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a start date hides only when HasValue is False; any real
                        ' date, however old, keeps it visible.
                        If Debtor_DDStartDate.HasValue = False Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
    
            ' Reads the next payment date through the same null-conditional path, so it shares the
            ' design-time placeholder and the empty-on-missing-debtor behaviour.
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("Debtor_DDNextPaymentDate", strResult) = False Then
                If Debtor_DDNextPaymentDate.HasValue = True Then
                    ' Formatted only when a date exists; otherwise strResult stays "" from its
                    ' initial assignment and an empty string is returned.
                    strResult = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
                End If
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_DDNextPaymentDate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Debtor_DDNextPaymentDate.HasValue = False Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
    
            ' Coalesces to 0D just like DDAmount, so a missing debtor and a zero submitted amount
            ' look identical to the formatting and visibility code.
            Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedAmount", strResult) = False Then
                ' Formats with CurrentCulture's currency settings. For example, 50 under en-GB
                ' becomes "£50.00", and zero still produces a currency string rather than blank.
                strResult = String.Format("{0:c}", Debtor_DDSubmittedAmount)
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedAmount", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hides in View mode when the coalesced amount equals 0; negative amounts
                        ' are nonzero and stay visible.
                        If Debtor_DDSubmittedAmount = 0 Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
    
            ' An empty Date? here covers both a missing debtor and a debtor with no submitted date
            ' recorded.
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedDate", strResult) = False Then
                If Debtor_DDSubmittedDate.HasValue = True Then
                    ' The nullable is formatted only after HasValue is confirmed, so Nothing never
                    ' reaches String.Format from this path.
                    strResult = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
                End If
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedDate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Default rule: hidden in View mode when there is no submitted date, and
                        ' shown in any other ViewMode even when empty.
                        If Debtor_DDSubmittedDate.HasValue = False Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
    
            ' Reads the agreement date from the same debtor object; while in design mode the fixed
            ' placeholder date is returned instead.
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property
    
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim strResult As String = ""
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", strResult) = False Then
                If Debtor_GiftAidAgreementDate.HasValue = True Then
                    ' Same pattern and UI culture as the other dates, so the month abbreviation
                    ' follows the display language rather than the formatting culture.
                    strResult = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim strResult As String = ""
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", strResult) = False Then
                strResult = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return strResult
        End Get
    End Property
    
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Default
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset agreement date hides the field only in View mode; user code
                        ' returning Visible overrides this and shows it even when empty.
                        If Debtor_GiftAidAgreementDate.HasValue = False Then
                            Return False
                        End If
                    End If
    
                    Return True
                Case Else
            End Select
            Return False
        End Get
    End Property
    
    ''' <summary>
    ''' Tags the property with the tblDebtor table and the LastPaymentReminder column, as the other
    ''' debtor fields do.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            End If
    
            ' Returns Nothing when Debtor_DebtorLK is Nothing or the reminder date is unset; in
            ' design mode the placeholder date above is returned instead.
            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property
    

End Class
