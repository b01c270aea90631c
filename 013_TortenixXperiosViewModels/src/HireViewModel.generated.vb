' Exposes the hire's debtor record to the view as read-only fields, and most columns come as a raw
' value, a formatted string, a label and a visibility flag. Raw values are read through
' Debtor_DebtorLK with null-conditional access, so a missing debtor gives Nothing for text and
' dates and 0 for amounts; design mode returns fixed sample values instead. Each formatted, label
' and visibility getter first asks a user hook keyed "Debtor_<Column>" (UserGetFormattedValue,
' UserGetLabelDsc, UserCodeCheckVisibility). The built-in rules run only when that hook declines.
' These built-in rules map code letters to text, print dates as dd-MMM-yy in the UI culture and
' amounts as currency, and hide empty values in Browse mode. No fields are declared here, so every
' getter recomputes from the debtor record and ViewMode on each read.
Imports System.Threading
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel
    Inherits Global.Tortenix.Xperios.ViewModels.PupilActivityViewModel

    #Region "  Debtor Fields (tblDebtor)  "

    '** Properties From :[tblDebtor].{DebtorStatus}
    ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            ' UserGetFormattedValue gets the first say for "Debtor_DebtorStatus"; only a False
            ' result lets the built-in letter mapping run, while a True result returns ov
            ' unchanged, even if it is empty.
            Dim ov As String = "" : If UserGetFormattedValue("Debtor_DebtorStatus", ov) = False Then
                ' Maps the one-letter status code to display text; a missing debtor and an unknown
                ' code both end up as "" rather than an exception.
                Select Case Debtor_DebtorStatus
                    ' A Nothing string compares equal to "" in VB, so an empty code also lands
                    ' here and shows blank.
                    Case Nothing : Return ""
                    Case "C" : Return "Closed"
                    Case "H" : Return "Held"
                    Case "N" : Return "Normal"
                    ' Any other code, for example "X", shows blank rather than the raw letter, so
                    ' a new status code stays invisible in this text until a case is added.
                    Case Else : Return ""
                End Select
            Else
                ' The hook's text replaces the mapping entirely, so it must supply the full
                ' display string.
                Return ov
            End If
        End Get
    End Property
    ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            ' A label from UserGetLabelDsc wins; otherwise the language table is asked for the
            ' "DebtorStatus" key, with "Debtor Status" passed as the fallback text.
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DebtorStatus", ov) = False Then Return XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DebtorStatus_Visible As Boolean
        Get
            ' Resolution order: an explicit Hide or Show from the hook decides outright, and only
            ' Notspecified lets the view mode and the current value decide.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Browse mode an empty field is suppressed, and in any other ViewMode the
                    ' field stays visible whatever its value.
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' String = "" is True for Nothing in VB, so both a blank status and a
                            ' missing debtor hide the field while browsing.
                            If Debtor_DebtorStatus = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                ' Any enum value other than the three handled ones hides the field, so a new
                ' visibility value defaults to hidden.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the single "Closed" choice, keyed "Debtor_DebtorStatus_Closed"; unlike the
    ''' field itself it ignores ViewMode and the current value, so Notspecified shows it.
    ''' </summary>
    ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the "Held" choice under its own key, so a hook can hide one choice and keep
    ''' the others.
    ''' </summary>
    ReadOnly Property Debtor_DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Held")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the "Normal" choice; together with the two above, each of the three mapped
    ''' codes has its own visibility key.
    ''' </summary>
    ReadOnly Property Debtor_DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Normal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{DebtAllowanceDate}
    <VSEditor("tblDebtor", "DebtAllowanceDate")> ReadOnly Property Debtor_DebtAllowanceDate As Nullable(Of Date)
        Get
            ' In design mode a fixed sample date is returned so a designer surface shows a filled
            ' field without any debtor record loaded.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' With no debtor loaded, ?. yields Nothing instead of throwing, and the formatted and
            ' visibility getters below treat that as empty.
            Return Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property
    ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            ' The hook can override the date text, for example with another pattern; otherwise the
            ' default pattern below applies.
            Dim ov As String = "" : If UserGetFormattedValue("Debtor_DebtAllowanceDate", ov) = False Then
                ' A missing date returns "" at once, so the format call never receives Nothing.
                If Debtor_DebtAllowanceDate Is Nothing Then Return ""
                ' dd-MMM-yy pads the day to two digits (3 prints as 03), takes the month
                ' abbreviation from CurrentUICulture and keeps only the last two year digits.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
            Else
                Return ov
            End If
        End Get
    End Property
    ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            ' Fallback label text comes from the language table under the bare column name
            ' "DebtAllowanceDate".
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DebtAllowanceDate", ov) = False Then Return XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            ' Same Hide/Show/Notspecified order as the status field, but emptiness here means a
            ' Nothing date rather than an empty string.
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' A Nullable(Of Date) without a value is Nothing, so browsing a debtor
                            ' with no allowance date hides the field.
                            If Debtor_DebtAllowanceDate Is Nothing Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{DebtAllowanceNotes}
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MAXLENGTH:=4000)> ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' The design-time placeholder names the column so a layout shows which binding each
            ' control uses.
            If Bootstrapper.IsDesignMode = True Then Return "(DebtAllowanceNotes Value)"
            ' The notes are passed through raw; the attribute's MAXLENGTH of 4000 is the only
            ' limit stated here.
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property
    ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            ' Label override first, then the language entry "DebtAllowanceNotes" with its English
            ' fallback.
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DebtAllowanceNotes", ov) = False Then Return XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            ' The notes have no formatted getter, so only their label and visibility go through
            ' user hooks.
            Select Case UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' Nothing and "" both count as empty, so notes that were never entered
                            ' are hidden while browsing.
                            If Debtor_DebtAllowanceNotes = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{InstallmentOption}
    <VSEditor("tblDebtor", "InstallmentOption", MAXLENGTH:=1)> ReadOnly Property Debtor_InstallmentOption As String
        Get
            ' The design value "A" is one of the two mapped codes, so the designer shows "On
            ' Application Or Offer" instead of blank.
            If Bootstrapper.IsDesignMode = True Then Return "A"
            ' The attribute declares MAXLENGTH 1, which matches the single-letter codes mapped
            ' below.
            Return Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property
    ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            ' Hook output takes priority; the letter mapping runs only when the hook returns
            ' False.
            Dim ov As String = "" : If UserGetFormattedValue("Debtor_InstallmentOption", ov) = False Then
                ' Two codes are mapped, and Nothing or any other letter formats as "".
                Select Case Debtor_InstallmentOption
                    Case Nothing : Return ""
                    Case "A" : Return "On Application Or Offer"
                    Case "I" : Return "On Invoice"
                    ' An unmapped code shows blank rather than raising, so data with a new code
                    ' still renders.
                    Case Else : Return ""
                End Select
            Else
                Return ov
            End If
        End Get
    End Property
    ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            ' Label falls back to the "InstallmentOption" language entry.
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_InstallmentOption", ov) = False Then Return XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_InstallmentOption_Visible As Boolean
        Get
            ' Standard visibility order: the hook decides first, then emptiness in Browse mode.
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' A Nothing option equals "" here, so a missing debtor hides the field
                            ' while browsing.
                            If Debtor_InstallmentOption = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The "On Application Or Offer" choice has its own key and shows unless the hook says Hide or
    ''' returns an unhandled value.
    ''' </summary>
    ReadOnly Property Debtor_InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnApplicationOrOffer")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The same per-choice rule applies to "On Invoice".
    ''' </summary>
    ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_InstallmentOption_OnInvoice")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{DDSortCode}
    <VSEditor("tblDebtor", "DDSortCode", MAXLENGTH:=8)> ReadOnly Property Debtor_DDSortCode As String
        Get
            ' The design-time placeholder is longer than the MAXLENGTH of 8 declared on the
            ' attribute, but nothing in this getter enforces that limit.
            If Bootstrapper.IsDesignMode = True Then Return "(DDSortCode Value)"
            ' The sort code is returned unformatted, so any separators are whatever the record
            ' holds.
            Return Debtor_DebtorLK?.DDSortCode
        End Get
    End Property
    ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            ' The fallback label "DDSort Code" is passed as the default when the language table
            ' has no "DDSortCode" entry.
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DDSortCode", ov) = False Then Return XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            ' Hook first; in Browse mode an empty sort code is hidden.
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' A blank or missing sort code counts as empty.
                            If Debtor_DDSortCode = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{DDAccountNo}
    <VSEditor("tblDebtor", "DDAccountNo", MAXLENGTH:=8)> ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DDAccountNo Value)"
            ' The account number is read straight from the debtor, with no formatting step.
            Return Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property
    ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            ' Label override, else the "DDAccountNo" language entry with "DDAccount No" as its
            ' default.
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DDAccountNo", ov) = False Then Return XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            ' Visibility follows the same three-way hook result, with the Browse-mode emptiness
            ' test.
            Select Case UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' Nothing and "" both hide the account number while browsing.
                            If Debtor_DDAccountNo = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{DDAccountName}
    <VSEditor("tblDebtor", "DDAccountName", MAXLENGTH:=60)> ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DDAccountName Value)"
            ' The account name is limited by its attribute to 60 characters, and the getter passes
            ' it through as stored.
            Return Debtor_DebtorLK?.DDAccountName
        End Get
    End Property
    ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            ' The label falls back to the "DDAccountName" language entry.
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DDAccountName", ov) = False Then Return XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' An empty account name is hidden in Browse mode and shown in any
                            ' other mode.
                            If Debtor_DDAccountName = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{DDAmount}
    <VSEditor("tblDebtor", "DDAmount")> ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' A design value of 1 gives the formatted getter a visible currency amount in the
            ' designer.
            If Bootstrapper.IsDesignMode = True Then Return 1D
            ' If(…, 0D) turns a missing debtor or a missing amount into 0, so the property can
            ' stay a plain Decimal.
            Return If(Debtor_DebtorLK?.DDAmount, 0D)
        End Get
    End Property
    ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            ' "{0:c}" without a provider uses CurrentCulture, not the UI culture the dates use;
            ' under en-GB 1D prints as £1.00, and the 0 fallback as £0.00 rather than blank.
            Dim ov As String = "" : If UserGetFormattedValue("Debtor_DDAmount", ov) = False Then Return String.Format("{0:c}", Debtor_DDAmount)
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DDAmount_Label As String
        Get
            ' The fallback label for this column is the bare "DDAmount" text.
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DDAmount", ov) = False Then Return XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            ' Hook first, then the Browse-mode test, in which zero stands for empty.
            Select Case UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' Because a missing value was coalesced to 0, a real zero amount and
                            ' an absent debtor both hide the field while browsing.
                            If Debtor_DDAmount = 0 Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{DDRef}
    <VSEditor("tblDebtor", "DDRef", MAXLENGTH:=50)> ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(DDRef Value)"
            ' The reference is passed through unformatted, up to the attribute's MAXLENGTH of 50.
            Return Debtor_DebtorLK?.DDRef
        End Get
    End Property
    ReadOnly Property Debtor_DDRef_Label As String
        Get
            ' Label override, else the "DDRef" language entry.
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DDRef", ov) = False Then Return XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' A blank or missing reference is hidden in Browse mode.
                            If Debtor_DDRef = "" Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{DDStartDate}
    <VSEditor("tblDebtor", "DDStartDate")> ReadOnly Property Debtor_DDStartDate As Nullable(Of Date)
        Get
            ' Fixed sample date for the designer, as for the other date columns.
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' A missing debtor yields Nothing here, which the getters below render as "" and as
            ' hidden while browsing.
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property
    ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim ov As String = "" : If UserGetFormattedValue("Debtor_DDStartDate", ov) = False Then
                If Debtor_DDStartDate Is Nothing Then Return ""
                ' This uses the same dd-MMM-yy pattern and UI culture as the other dates, so all
                ' debtor dates read alike on screen.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
            Else
                Return ov
            End If
        End Get
    End Property
    ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            ' The fallback label is "DDStart Date" under the "DDStartDate" key.
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DDStartDate", ov) = False Then Return XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' A start date with no value hides the field in Browse mode.
                            If Debtor_DDStartDate Is Nothing Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{DDNextPaymentDate}
    <VSEditor("tblDebtor", "DDNextPaymentDate")> ReadOnly Property Debtor_DDNextPaymentDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' The next payment date is read from the debtor and is Nothing when either the debtor
            ' or the value is absent.
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property
    ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            ' The formatting hook can replace the default date text for this column.
            Dim ov As String = "" : If UserGetFormattedValue("Debtor_DDNextPaymentDate", ov) = False Then
                If Debtor_DDNextPaymentDate Is Nothing Then Return ""
                ' The month abbreviation follows CurrentUICulture, so the same date can read
                ' differently for users with different UI languages.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
            Else
                Return ov
            End If
        End Get
    End Property
    ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            ' The label falls back to "DDNext Payment Date".
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DDNextPaymentDate", ov) = False Then Return XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' While browsing, the field is hidden when no next payment date is
                            ' set.
                            If Debtor_DDNextPaymentDate Is Nothing Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{DDSubmittedAmount}
    <VSEditor("tblDebtor", "DDSubmittedAmount")> ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            ' A design-mode value of 1 makes the currency text visible in layouts.
            If Bootstrapper.IsDesignMode = True Then Return 1D
            ' A missing submitted amount coalesces to 0, the same as DDAmount.
            Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
        End Get
    End Property
    ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            ' This uses CurrentCulture currency formatting, so a hook override is the way to show
            ' a different currency symbol.
            Dim ov As String = "" : If UserGetFormattedValue("Debtor_DDSubmittedAmount", ov) = False Then Return String.Format("{0:c}", Debtor_DDSubmittedAmount)
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            ' The label falls back to "DDSubmitted Amount".
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DDSubmittedAmount", ov) = False Then Return XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' A zero submitted amount is treated as empty, so it is hidden while
                            ' browsing.
                            If Debtor_DDSubmittedAmount = 0 Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{DDSubmittedDate}
    <VSEditor("tblDebtor", "DDSubmittedDate")> ReadOnly Property Debtor_DDSubmittedDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' The submitted date passes through as a nullable value.
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property
    ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim ov As String = "" : If UserGetFormattedValue("Debtor_DDSubmittedDate", ov) = False Then
                If Debtor_DDSubmittedDate Is Nothing Then Return ""
                ' It renders with the shared dd-MMM-yy pattern; an empty value returned "" on the
                ' line above.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
            Else
                Return ov
            End If
        End Get
    End Property
    ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            ' The label falls back to the "DDSubmittedDate" language entry.
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_DDSubmittedDate", ov) = False Then Return XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_DDSubmittedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' A Nothing submitted date hides the field in Browse mode.
                            If Debtor_DDSubmittedDate Is Nothing Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{GiftAidAgreementDate}
    <VSEditor("tblDebtor", "GiftAidAgreementDate")> ReadOnly Property Debtor_GiftAidAgreementDate As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' The gift-aid agreement date is read from the debtor, and Nothing when absent.
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property
    ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim ov As String = "" : If UserGetFormattedValue("Debtor_GiftAidAgreementDate", ov) = False Then
                If Debtor_GiftAidAgreementDate Is Nothing Then Return ""
                ' It is formatted like the other dates in the UI culture with a two-digit year.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
            Else
                Return ov
            End If
        End Get
    End Property
    ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            ' Label override, else "Gift Aid Agreement Date".
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_GiftAidAgreementDate", ov) = False Then Return XperiosLanguage.GetLanguageString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' An unset agreement date is hidden while browsing and shown in any
                            ' other mode.
                            If Debtor_GiftAidAgreementDate Is Nothing Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    '** Properties From :[tblDebtor].{LastPaymentReminder}
    <VSEditor("tblDebtor", "LastPaymentReminder")> ReadOnly Property Debtor_LastPaymentReminder As Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")
            ' The last reminder date is Nothing when no debtor is loaded or no reminder is
            ' recorded.
            Return Debtor_DebtorLK?.LastPaymentReminder
        End Get
    End Property
    ReadOnly Property Debtor_LastPaymentReminder_Formatted As String
        Get
            Dim ov As String = "" : If UserGetFormattedValue("Debtor_LastPaymentReminder", ov) = False Then
                If Debtor_LastPaymentReminder Is Nothing Then Return ""
                ' The same date pattern applies; the hook above can supply other text instead.
                Return String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_LastPaymentReminder)
            Else
                Return ov
            End If
        End Get
    End Property
    ReadOnly Property Debtor_LastPaymentReminder_Label As String
        Get
            ' The label falls back to "Last Payment Reminder".
            Dim ov As String = "" : If UserGetLabelDsc("Debtor_LastPaymentReminder", ov) = False Then Return XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            Return ov
        End Get
    End Property
    ReadOnly Property Debtor_LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Debtor_LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Is = ViewModeEnum.Browse
                            ' Browse mode hides the reminder date when none is recorded, and any
                            ' other view mode shows it.
                            If Debtor_LastPaymentReminder Is Nothing Then Return False
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

End Class
