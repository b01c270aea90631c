' Exposes one debtor's fields, read from the linked Debtor_DebtorLK record, as read-only
' properties for the purchase screen to bind to. Each field can come in up to four forms: the raw
' value, a display string, a label and a visibility flag. The raw getter returns a fixed
' placeholder in design mode and otherwise reads the linked record through a null-conditional
' access. The display, label and visibility getters first ask a user hook (UserGetFormattedValue,
' UserGetLabelDsc, UserCodeCheckVisibility) and use built-in behaviour only when the hook gives no
' answer. When no hook decides, view mode hides empty, zero or missing values, and other modes
' show the field.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

    ''' <summary>
    ''' Visibility flag for a single status choice rather than a data field, so it has no emptiness
    ''' test. It is shown unless the hook returns Hide. Notspecified behaves the same as Show.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            ' The hook is keyed by the property name without its suffix. This is the same key
            ' pattern the formatted and label getters use, so one key covers all forms of a field.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only if the hook returns an enum value other than the three handled cases.
            ' Such a value hides the field instead of raising an error.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Display string for the allowance date. A hook override wins whenever UserGetFormattedValue
    ''' returns True, even if the text it supplies is empty.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            ' Must be initialised because it is passed ByRef to the hook, which may leave it
            ' untouched when it returns False.
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", _Formatted) Then Return _Formatted
            ' Uses the pattern dd-MMM-yy, which gives a two-digit day, the abbreviated month name
            ' and a two-digit year. Month names come from the current UI culture, so the same date
            ' reads differently under different display languages.
            If Debtor_DebtAllowanceDate.HasValue = True Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
            ' A missing date, including the case where no debtor record is linked, becomes an
            ' empty string rather than an error.
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' The attribute ties this property to the DebtAllowanceDate column of tblDebtor. The other
    ''' VSEditor attributes in this class also carry a MaxLength for text columns.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            ' Design-mode placeholder, so the designer can render the field without a loaded
            ' debtor record.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' The null-conditional access yields Nothing when no debtor is linked. HasValue is
            ' then False, so the formatted text is blank and the field hides in view mode.
            Return Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property
    ''' <summary>
    ''' Label text. UserGetLabelDsc supplies a custom caption when it returns True. Otherwise the
    ''' language lookup is used with the column key, and the English text given here is the fallback
    ''' for that key.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim lsLabel As String = ""
            ' The lookup key is the bare column name, not the Debtor_ prefixed name, so
            ' translations can be shared with other screens that use the same key.
            If UserGetLabelDsc("Debtor_DebtAllowanceDate", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            Return lsLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility follows three levels: an explicit Hide or Show from the hook, then the view-mode
    ''' rule for empty data, then always shown in other modes.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in read-only view mode is an absent date hidden, which avoids showing
                    ' an empty label and value pair.
                    If ViewMode = ViewModeEnum.view Then
                        If Debtor_DebtAllowanceDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        ' In any mode other than view, the field is shown even without a value.
                        Return True
                    End If
            End Select
            ' Fallback for enum values outside the three handled cases, the same as in every
            ' visibility getter here.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 4000 marks this as a long free-text column, unlike the short code fields further
    ''' down.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' The placeholder text includes the column name, so each field is easy to tell apart
            ' on the design surface.
            If Bootstrapper.IsDesignMode Then Return "(DebtAllowanceNotes Value)"
            ' Returns Nothing when no debtor record is linked.
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim lsLabel As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' VB string equality treats Nothing as equal to "". Therefore a missing
                        ' record, Nothing notes and empty notes all hide the field in view mode.
                        If Debtor_DebtAllowanceNotes = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Turns the one-letter installment code into readable text. The hook override is checked
    ''' before the code mapping.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Debtor_InstallmentOption", _Formatted) Then Return _Formatted

            ' A missing code, including the case where no debtor is linked, returns blank before
            ' the mapping is tried.
            If Debtor_InstallmentOption Is Nothing Then Return ""

            ' For example, a stored "I" displays as "On Invoice". Only the two codes listed are
            ' mapped.
            Select Case Debtor_InstallmentOption
                Case "A" : Return "On Application Or Offer"
                Case "I" : Return "On Invoice"
            End Select

            ' Any other code, such as one not covered above, displays as blank rather than as the
            ' raw letter.
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes decoded by the formatted getter above.
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            ' The placeholder is a real code rather than descriptive text, so in the designer the
            ' formatted getter shows "On Application Or Offer".
            If Bootstrapper.IsDesignMode Then Return "A"
            Return Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim lsLabel As String = ""
            If UserGetLabelDsc("Debtor_InstallmentOption", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' A missing or empty code hides the field in view mode, because Nothing
                        ' compares equal to "".
                        If Debtor_InstallmentOption = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the individual choice for code "A". It has no data test, so the choice is
    ''' offered unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the individual choice for code "I". It follows the same rule as the "A" choice
    ''' and uses its own hook key, so each choice can be hidden separately.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Direct debit sort code, limited to 8 characters by the attribute.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            ' The placeholder is longer than MaxLength, but it is only returned in design mode.
            If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
            Return Debtor_DebtorLK?.DDSortCode
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim lsLabel As String = ""
            ' The fallback caption is built from the column name, which gives the English text
            ' "DDSort Code".
            If UserGetLabelDsc("Debtor_DDSortCode", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' A missing record or an empty sort code hides the field in view mode.
                        If Debtor_DDSortCode = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Direct debit account number, limited to 8 characters. It is held as a string, so any leading
    ''' zeros in the stored value are kept as stored.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountNo Value)"
            Return Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim lsLabel As String = ""
            ' The English fallback is used only when the language lookup has no entry for the key
            ' "DDAccountNo".
            If UserGetLabelDsc("Debtor_DDAccountNo", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' The emptiness test uses string equality, so Nothing counts as empty here
                        ' too.
                        If Debtor_DDAccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Direct debit account holder name, limited to 60 characters.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountName Value)"
            Return Debtor_DebtorLK?.DDAccountName
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim lsLabel As String = ""
            If UserGetLabelDsc("Debtor_DDAccountName", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' In view mode, a blank or missing name hides the field. In other modes it
                        ' stays visible.
                        If Debtor_DDAccountName = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Currency display for the direct debit amount. "{0:c}" with no provider uses the current
    ''' culture, not the UI culture that the date fields use. For example, 1234.5 under an en-GB
    ''' culture gives "£1,234.50".
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Debtor_DDAmount", _Formatted) Then Return _Formatted
            ' No empty case is handled here, so an amount always produces currency text. A zero
            ' amount shows as the culture's zero currency value, not as a blank.
            Return String.Format("{0:c}", Debtor_DDAmount)
        End Get
    End Property
    ''' <summary>
    ''' Declared as non-nullable Decimal. A value read here is therefore a number, not a missing
    ''' value, which is why the visibility test below compares with zero.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' The design-mode placeholder is 1, so the designer shows a non-zero currency value
            ' and the visibility test passes.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.DDAmount
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim lsLabel As String = ""
            ' The English fallback matches the key exactly, so without a translation the caption
            ' reads "DDAmount".
            If UserGetLabelDsc("Debtor_DDAmount", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' In view mode a zero amount is treated as empty and hidden, so a genuine
                        ' zero looks the same as no amount.
                        If Debtor_DDAmount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Direct debit reference, limited to 50 characters.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDRef Value)"
            Return Debtor_DebtorLK?.DDRef
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim lsLabel As String = ""
            ' The label lookup key is "DDRef", and the fallback caption repeats the key.
            If UserGetLabelDsc("Debtor_DDRef", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' In view mode the field is hidden when the reference is Nothing or "".
                        If Debtor_DDRef = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Display string for the direct debit start date. It uses the same hook-then-pattern order and
    ''' culture as the other date fields.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Debtor_DDStartDate", _Formatted) Then Return _Formatted
            ' Passing the nullable value straight to String.Format is safe here because HasValue
            ' has just been checked.
            If Debtor_DDStartDate.HasValue = True Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Start date column of tblDebtor. It is nullable, so an unset date is represented as no value.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' No linked record yields Nothing, which the formatted and visibility getters treat
            ' the same as an unset date.
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim lsLabel As String = ""
            If UserGetLabelDsc("Debtor_DDStartDate", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            Return lsLabel
        End Get
    End Property
    ''' <summary>
    ''' Follows the date visibility rule: in view mode it is shown only if a start date exists.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        If Debtor_DDStartDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Next payment date, formatted with the same dd-MMM-yy pattern under the current UI culture.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Debtor_DDNextPaymentDate", _Formatted) Then Return _Formatted
            ' The format result depends on the thread's UI culture at the moment the property is
            ' read, not when the value was loaded.
            If Debtor_DDNextPaymentDate.HasValue = True Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
            Return ""
        End Get
    End Property
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Read directly from the linked record on every get. Nothing is cached in this class.
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim lsLabel As String = ""
            If UserGetLabelDsc("Debtor_DDNextPaymentDate", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' In view mode, a next payment date that was never set hides both the
                        ' label and the value.
                        If Debtor_DDNextPaymentDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Currency display for the submitted direct debit amount. Like the other amounts, it uses the
    ''' current culture's currency format.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedAmount", _Formatted) Then Return _Formatted
            ' A negative value is shown in the culture's negative currency pattern, because
            ' "{0:c}" handles the sign itself.
            Return String.Format("{0:c}", Debtor_DDSubmittedAmount)
        End Get
    End Property
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            ' The placeholder 1 keeps the field visible and non-zero on the design surface.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Debtor_DebtorLK?.DDSubmittedAmount
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim lsLabel As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedAmount", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' A zero submitted amount hides the field in view mode. Negative amounts
                        ' are non-zero and therefore stay visible.
                        If Debtor_DDSubmittedAmount = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Date on which the direct debit was submitted. An override from the hook takes priority over
    ''' the dd-MMM-yy pattern.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedDate", _Formatted) Then Return _Formatted
            If Debtor_DDSubmittedDate.HasValue = True Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
            Return ""
        End Get
    End Property
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Read directly from the linked record on every get.
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim lsLabel As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedDate", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' In view mode this field is hidden when the linked record has no
                        ' submitted date or when no debtor is linked.
                        If Debtor_DDSubmittedDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Gift aid agreement date, shown as dd-MMM-yy under the current UI culture unless the hook
    ''' supplies text.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", _Formatted) Then Return _Formatted
            If Debtor_GiftAidAgreementDate.HasValue = True Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
            Return ""
        End Get
    End Property
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Nothing here when no debtor is linked, which hides the field in view mode.
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim lsLabel As String = ""
            ' The fallback caption "Gift Aid Agreement Date" is used only when neither the hook
            ' nor the language table supplies a label.
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' In view mode the field is shown only when an agreement date exists.
                        If Debtor_GiftAidAgreementDate.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Date of the last payment reminder, formatted like the other dates. It is blank when unset.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentReminder", _Formatted) Then Return _Formatted
            If Debtor_LastPaymentReminder.HasValue = True Then Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
            Return ""
        End Get
    End Property
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"
            ' Returns Nothing when no debtor record is linked.
            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim lsLabel As String = ""
            If UserGetLabelDsc("Debtor_LastPaymentReminder", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' In view mode a debtor who has never had a recorded reminder does not see
                        ' this field.
                        If Debtor_LastPaymentReminder.HasValue = False Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Currency display for the outstanding balance. The hook is checked first, then the current
    ''' culture's currency format. For example, 50 under en-GB gives "£50.00".
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Debtor_OutstandingBalance", _Formatted) Then Return _Formatted

            ' Zero is still formatted here, even though the visibility getter hides a zero balance
            ' in view mode.
            Return String.Format("{0:c}", Debtor_OutstandingBalance)
        End Get
    End Property
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Non-nullable Decimal, so the visibility test below compares with zero rather than
            ' checking for a missing value.
            Return Debtor_DebtorLK?.OutstandingBalance
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim lsLabel As String = ""
            If UserGetLabelDsc("Debtor_OutstandingBalance", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            Return lsLabel
        End Get
    End Property
    Public ReadOnly Property Debtor_OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.view Then
                        ' A zero balance hides the field in view mode. A negative balance, such as
                        ' a credit, is non-zero and stays visible.
                        If Debtor_OutstandingBalance = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Currency display for scheduled payments. It follows the same hook-first, current-culture
    ''' pattern as the other amounts.
    ''' </summary>
    Public ReadOnly Property Debtor_ScheduledPayments_Formatted As String
        Get
            Dim _Formatted As String = ""
            If UserGetFormattedValue("Debtor_ScheduledPayments", _Formatted) Then Return _Formatted

            Return String.Format("{0:c}", Debtor_ScheduledPayments)
        End Get
    End Property
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public ReadOnly Property Debtor_ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' Read from the linked record on every get. The design-mode placeholder is 1, as with
            ' the other amounts.
            Return Debtor_DebtorLK?.ScheduledPayments
        End Get
    End Property
    Public ReadOnly Property Debtor_ScheduledPayments_Label As String
        Get
            Dim lsLabel As String = ""
            ' The label falls back to "Scheduled Payments" when neither the hook nor the language
            ' table supplies one.
            If UserGetLabelDsc("Debtor_ScheduledPayments", lsLabel) = False Then Return XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            Return lsLabel
        End Get
    End Property

End Class
