' Exposes read-only, display-ready properties for fields of the debtor record reached through
' Debtor_DebtorLK, with up to four properties per field: the raw value, a _Formatted string, a
' _Label string and a _Visible flag. Each raw value returns a fixed placeholder while
' Bootstrapper.IsDesignMode is set, and otherwise reads the matching member of Debtor_DebtorLK
' through a null-conditional access. The label, formatted and visibility properties first ask the
' user hooks UserGetLabelDsc, UserGetFormattedValue and UserCodeCheckVisibility, keyed by the
' property's own base name. They fall back to built-in text, formatting or rules only when the
' hook gives no answer. Nothing is cached: every getter recomputes from ViewMode, the hooks and
' Debtor_DebtorLK each time a binding reads it.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
''' <summary>
''' ViewModel for an DLInvoice Record, which has bindable properties for each of the fields and provides help with fetching Lookup data.
''' </summary>
Partial Public Class DLInvoiceViewModel

	Inherits ContactLedgerViewModel


#Region "ThirdParty Forms Properties"

    ''' <summary>
    ''' Visibility of the debtor status field follows a three-way rule that the other per-field
    ''' _Visible properties below repeat. An explicit Hide or Show from the user hook always wins.
    ''' With Notspecified, the Normal view mode shows the field only when it has a value, while
    ''' every other view mode shows it regardless.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            ' The key passed to the hook is the property name without its _Visible suffix, so user
            ' code addresses the field by that name.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In the Normal mode, empty fields are dropped so a read-only display is not
                    ' cluttered with blank rows. Other modes keep the field visible even when it
                    ' is empty.
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
                        ' VB string equality treats Nothing as equal to "", so a status that is
                        ' Nothing or empty both hide the field here.
                        If Debtor_DebtorStatus = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select
            ' Reached only when the hook returns an enum value that none of the three cases match,
            ' so an unrecognised answer hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Closed choice within the debtor status. Unlike the field itself,
    ''' Notspecified always shows it, whatever the view mode or current value. Only an explicit Hide
    ''' from user code removes it.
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
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Held status choice, with the same rule as Closed: shown unless the user
    ''' hook answers Hide, and hidden for an unmatched hook result.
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
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Normal status choice. It ignores ViewMode and the current status value
    ''' entirely.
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
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties this property to the DebtAllowanceDate column of tblDebtor for the
    ''' editor. The value itself is read only from the looked-up debtor.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            ' In design mode, a fixed placeholder is returned so designers have something to
            ' render. The string literal is converted implicitly to the Date? return type at run
            ' time.
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                ' The null-conditional access yields Nothing when no debtor is looked up, so a
                ' missing debtor reads the same as an unset date.
                Return Debtor_DebtorLK?.DebtAllowanceDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatting starts with the user hook. Only when it returns False is the built-in date format
    ''' applied. A date without a value leaves the result as "".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Debtor_DebtAllowanceDate", value) = False Then
                If Debtor_DebtAllowanceDate.HasValue Then
                    ' The pattern gives a two-digit day, the abbreviated month name and a
                    ' two-digit year, joined by hyphens. The month name comes from the UI culture,
                    ' so its spelling follows the user's display language rather than the data.
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
                End If
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' A label supplied by user code takes priority. Otherwise the text comes from XperiosLanguage,
    ''' called with a key and a display text.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceDate", value) = False Then
                value = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Same three-way visibility rule as the status field, but emptiness here means the nullable
    ''' date Is Nothing. This covers both an unset date and a missing debtor lookup.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
                        If Debtor_DebtAllowanceDate Is Nothing Then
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
    ''' MaxLength on the attribute limits the column for the editor to 4000 characters. This getter
    ''' does not enforce it, and returns whatever the debtor holds.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength := 4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DebtAllowanceNotes Value)"
            Else
                ' Returns Nothing when Debtor_DebtorLK is Nothing, and the visibility check below
                ' then treats the notes as empty.
                Return Debtor_DebtorLK?.DebtAllowanceNotes
            End If
        End Get
    End Property

    ''' <summary>
    ''' No _Formatted property exists for the notes, so bindings show the raw text. Only the label
    ''' and the visibility pass through user hooks.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_DebtAllowanceNotes", value) = False Then
                value = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' In the Normal mode, notes that are Nothing or "" hide the field, because VB string equality
    ''' treats the two alike. Other modes always show it unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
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
    ''' A single-character code, per the attribute's maxlength of 1. The _Formatted property below
    ''' turns it into display text.
    ''' </summary>
    <VSEditor("tblDebtor", "InstallmentOption", maxlength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-time placeholder is "A", one of the two codes the formatter
                ' recognises, so the designer previews real display text.
                Return "A"
            Else
                Return Debtor_DebtorLK?.InstallmentOption
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the stored code into display text unless user code formats it first.
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Debtor_InstallmentOption", value) = False Then
                ' An early exit: a code of Nothing gives "" without entering the mapping.
                If Debtor_InstallmentOption Is Nothing Then
                    Return ""
                Else
                    ' The match is exact and case-sensitive under the default comparison. For
                    ' example, "A" gives "On Application Or Offer", while "a" falls to Case Else
                    ' and gives "".
                    Select Case Debtor_InstallmentOption
                        Case "A"
                            value = "On Application Or Offer"
                        Case "I"
                            value = "On Invoice"
                        ' Any code other than "A" or "I", including "", is shown as blank rather
                        ' than as the raw code.
                        Case Else
                            value = ""
                    End Select
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_InstallmentOption", value) = False Then
                value = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends on the raw code, not on the formatted text. In the Normal mode, an
    ''' unrecognised code such as "X" keeps the field visible even though its formatted text is "".
    ''' </summary>
    Public ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
                        ' Nothing compares equal to "" in VB, so a missing debtor or an unset code
                        ' both hide the field in the Normal mode.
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
    ''' Visibility of the "A" choice offered by the installment option. Only an explicit Hide from
    ''' user code removes it; Notspecified always shows it.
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
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "I" choice, following the same hook-only rule as the other choice.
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
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' An eight-character column per the attribute. The value is passed through as stored, with no
    ''' formatting or validation here.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            ' Design mode shows a bracketed placeholder naming the column, which makes it easy to
            ' spot in a designer.
            If Bootstrapper.IsDesignMode Then
                Return "(DDSortCode Value)"
            Else
                Return Debtor_DebtorLK?.DDSortCode
            End If
        End Get
    End Property

    ''' <summary>
    ''' There is no _Formatted property for this field, so bindings use the raw string.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_DDSortCode", value) = False Then
                value = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Follows the empty-string visibility rule: in the Normal mode the field is hidden when the
    ''' value is Nothing or "", and otherwise it is shown.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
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
    ''' Another eight-character string column. It is read straight from the looked-up debtor, or
    ''' Nothing when there is none.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountNo Value)"
            Else
                Return Debtor_DebtorLK?.DDAccountNo
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_DDAccountNo", value) = False Then
                value = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' The usual visibility rule: an explicit Show or Hide wins, and otherwise an empty value hides
    ''' the field only in the Normal mode.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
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
    ''' A string column of up to 60 characters per the attribute. It has no formatting step of its
    ''' own.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDAccountName Value)"
            Else
                Return Debtor_DebtorLK?.DDAccountName
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_DDAccountName", value) = False Then
                value = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Hidden in the Normal mode when the name is Nothing or "". Shown in every other mode unless
    ''' the hook says Hide.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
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
    ''' A Decimal rather than a nullable type, so unlike the date fields there is no separate
    ''' "unset" state for the formatter or the visibility check.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, which gives the currency formatter and the non-zero
                ' visibility check a value to show.
                Return 1
            Else
                Return Debtor_DebtorLK?.DDAmount
            End If
        End Get
    End Property

    ''' <summary>
    ''' Falls back to the standard currency format when user code does not format the value.
    ''' Interpolated strings use the current culture, not the UI culture used by the date fields.
    ''' For example, 1234.5 under en-GB becomes "£1,234.50".
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Debtor_DDAmount", value) = False Then
                ' The value is never blank: a zero amount still formats as a currency zero, so
                ' hiding zeros is left to the _Visible property.
                value = $"{Debtor_DDAmount:c}"
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_DDAmount", value) = False Then
                ' The label's key and display text are identical here, so without a translation
                ' the label reads exactly as the key.
                value = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' For this amount, emptiness means zero. In the Normal mode an amount of 0 hides the field,
    ''' while any non-zero value, including a negative one, shows it.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
                        ' Comparing against 0 stands in for the Nothing or "" checks used by the
                        ' string and date fields, since a Decimal cannot be Nothing.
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
    ''' A string column of up to 50 characters per the attribute, read straight from the looked-up
    ''' debtor.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DDRef Value)"
            Else
                Return Debtor_DebtorLK?.DDRef
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_DDRef", value) = False Then
                value = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Hidden in the Normal mode when the reference is Nothing or "". Any other view mode shows it
    ''' unless user code says Hide.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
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
    ''' A nullable date read from the looked-up debtor. A missing debtor and an unset date both come
    ''' back as Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Debtor_DebtorLK?.DDStartDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same date formatting as the other date fields: the hook first, then the two-digit day,
    ''' abbreviated month and two-digit year in the UI culture. A date without a value gives "".
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Debtor_DDStartDate", value) = False Then
                If Debtor_DDStartDate.HasValue Then
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' A label from user code wins. Otherwise the language lookup supplies it from its key and
    ''' display text.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_DDStartDate", value) = False Then
                value = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' In the Normal mode this date is hidden when it Is Nothing. That happens both when the debtor
    ''' has no start date and when no debtor is looked up.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
                        If Debtor_DDStartDate Is Nothing Then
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
    ''' A nullable date with the same design placeholder and the same null-conditional read as the
    ''' other dates.
    ''' </summary>
    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Debtor_DebtorLK?.DDNextPaymentDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook is tried first. The built-in format applies only when the hook declines and the
    ''' date has a value, and otherwise "" is returned.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Debtor_DDNextPaymentDate", value) = False Then
                If Debtor_DDNextPaymentDate.HasValue Then
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_DDNextPaymentDate", value) = False Then
                value = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' Uses the Is Nothing form of the visibility rule, so only an absent date hides the field in
    ''' the Normal mode.
    ''' </summary>
    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
                        If Debtor_DDNextPaymentDate Is Nothing Then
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
    ''' A Decimal amount. Design mode returns 1, and otherwise the value is read from the looked-up
    ''' debtor.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Debtor_DebtorLK?.DDSubmittedAmount
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text in the current culture unless user code formats it. For example, 0 under en-GB
    ''' becomes "£0.00" rather than "".
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedAmount", value) = False Then
                value = $"{Debtor_DDSubmittedAmount:c}"
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedAmount", value) = False Then
                value = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' In the Normal mode a zero amount hides the field. The formatted text above would still read
    ''' as a currency zero, so hiding is decided here rather than by the text.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
                        ' For example, an amount of 0.01 passes this check and stays visible,
                        ' while exactly 0 hides the field.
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
    ''' A nullable date taken from the looked-up debtor, with the shared design-time placeholder.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Debtor_DebtorLK?.DDSubmittedDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Blank for a missing date. Otherwise the day, abbreviated month and year are formatted with
    ''' the UI culture, unless the user hook supplies the text itself.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Debtor_DDSubmittedDate", value) = False Then
                If Debtor_DDSubmittedDate.HasValue Then
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_DDSubmittedDate", value) = False Then
                value = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' In the Normal mode this date is hidden only when it has no value. Every other mode shows it
    ''' unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
                        If Debtor_DDSubmittedDate Is Nothing Then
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
    ''' A nullable date from the looked-up debtor. Its _Formatted and _Visible properties follow the
    ''' same rules as the other date fields in this file.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Debtor_DebtorLK?.GiftAidAgreementDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' A value from UserGetFormattedValue takes priority. Otherwise the built-in date format
    ''' applies, and a missing date gives "".
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", value) = False Then
                If Debtor_GiftAidAgreementDate.HasValue Then
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_GiftAidAgreementDate", value) = False Then
                value = XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' An explicit Show or Hide from user code decides the result. With Notspecified, only the
    ''' Normal mode hides the field, and only when the date Is Nothing.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
                        If Debtor_GiftAidAgreementDate Is Nothing Then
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
    ''' Nullable, so a debtor without this date, or no debtor at all, reads as Nothing.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public ReadOnly Property Debtor_LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return "01-Jan-2000"
            Else
                Return Debtor_DebtorLK?.LastPaymentReminder
            End If
        End Get
    End Property

    ''' <summary>
    ''' The date is formatted with the UI culture's abbreviated month name. When neither the hook
    ''' nor a date value is present, the result stays "".
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Debtor_LastPaymentReminder", value) = False Then
                If Debtor_LastPaymentReminder.HasValue Then
                    value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
                End If
            End If
            Return value
        End Get
    End Property

    Public ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_LastPaymentReminder", value) = False Then
                value = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' In the Normal mode the field disappears when there is no date. Other modes keep it visible
    ''' so the empty field stays in view.
    ''' </summary>
    Public ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModesEnum.Normal Then
                        If Debtor_LastPaymentReminder Is Nothing Then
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
    ''' A Decimal balance. Design mode returns 1, and otherwise the value is read through the
    ''' null-conditional access on Debtor_DebtorLK.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public ReadOnly Property Debtor_OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Debtor_DebtorLK?.OutstandingBalance
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text in the current culture unless user code formats it. For example, 250 under
    ''' en-GB becomes "£250.00".
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Formatted As String
        Get
            Dim value As String = ""
            If UserGetFormattedValue("Debtor_OutstandingBalance", value) = False Then
                value = $"{Debtor_OutstandingBalance:c}"
            End If
            Return value
        End Get
    End Property

    ''' <summary>
    ''' This balance has a label and formatted text but no _Visible property among these members.
    ''' The label comes from user code first, then from the language lookup.
    ''' </summary>
    Public ReadOnly Property Debtor_OutstandingBalance_Label As String
        Get
            Dim value As String = ""
            If UserGetLabelDsc("Debtor_OutstandingBalance", value) = False Then
                value = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return value
        End Get
    End Property

#End Region

End Class
