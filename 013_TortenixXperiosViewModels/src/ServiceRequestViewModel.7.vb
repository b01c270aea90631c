' Exposes read-only display properties for the fields of a linked debtor, plus two Booker flags
' compiled only without SINGLE_APP. Each field has a family of value, _Formatted, _Label and
' _Visible getters. Value getters return fixed samples in design mode; otherwise they read through
' Debtor_DebtorLK and give Nothing, no date or zero when no debtor is linked. Label and formatted
' getters call a user hook first and use XperiosLanguage or a built-in format only when the hook
' returns False. Visibility getters ask UserCodeCheckVisibility first and apply a ViewMode rule
' only on Notspecified. Nothing is cached, so every read recomputes from the current debtor.
Imports Tortenix.Xperios.Core

Partial Public Class ServiceRequestViewModel

#If Not SINGLE_APP Then

    ''' <summary>
    ''' These Booker properties exist only when SINGLE_APP is not defined, so code that refers to
    ''' them must be guarded the same way.
    ''' </summary>
    Public ReadOnly Property Booker_BlockAllCommunication_Label As String
        Get
            ' val starts empty and is handed to UserGetLabelDsc. When that call returns True, the
            ' getter returns val as it stands after the call and XperiosLanguage is never asked.
            ' Only a False result replaces val with the language string.
            Dim val As String = ""
            ' A user-defined label takes priority. Otherwise the text comes from XperiosLanguage
            ' by key.
            If Not UserGetLabelDsc("Booker_BlockAllCommunication", val) Then
                ' The hook is keyed by the full prefix "Booker_BlockAllCommunication" while the
                ' language lookup uses the bare "BlockAllCommunication", so a user label and a
                ' language entry are looked up under different keys.
                val = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Booker_BlockAllCommunication_Visible As Boolean

        Get
            ' ViewMode has only a Case Else here, so without an override the field is visible in
            ' every mode, including View.
            Select Case UserCodeCheckVisibility("Booker_BlockAllCommunication")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With only Case Else, this inner Select never reads the field's value, so
                    ' unlike the Debtor fields an empty Booker value is never a reason to hide it
                    ' in View mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                ' Any result other than Hide, Show or Notspecified hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same two-step label lookup as Booker_BlockAllCommunication_Label, with "Booker_Archive" for
    ''' the user hook and "Archive" for the language key.
    ''' </summary>
    Public ReadOnly Property Booker_Archive_Label As String
        Get
            Dim val As String = ""
            ' Nothing here caches the label, so each read repeats the hook call and, when the hook
            ' returns False, the language lookup as well.
            If Not UserGetLabelDsc("Booker_Archive", val) Then
                val = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Booker_Archive_Visible As Boolean

        Get
            ' Same outcome table as Booker_BlockAllCommunication_Visible: Notspecified gives True
            ' in every ViewMode, so only Hide or an unrecognised result from
            ' UserCodeCheckVisibility hides the field.
            Select Case UserCodeCheckVisibility("Booker_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End If
    ''' <summary>
    ''' Each read goes back through Debtor_DebtorLK with no caching, so linking a different debtor
    ''' changes what this getter and its _Visible getter return on their next read.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public ReadOnly Property Debtor_AccountNo As String
        Get
            ' Design mode returns sample text before Debtor_DebtorLK is read, so the designer
            ' needs no linked debtor.
            If IsDesignMode Then Return "(AccountNo Value)"
            ' With no linked debtor the null-conditional gives Nothing, which the visibility rule
            ' treats as empty.
            Return Debtor_DebtorLK?.AccountNo
        End Get
    End Property

    ''' <summary>
    ''' Every label getter here keys the user hook by the property prefix, such as
    ''' "Debtor_AccountNo", and the language lookup by the bare field name, such as "AccountNo".
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_AccountNo", val) Then
                val = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Debtor_AccountNo is read only when the override is Notspecified and ViewMode is View, so in
    ''' every other case this getter never touches the linked debtor.
    ''' </summary>
    Public ReadOnly Property Debtor_AccountNo_Visible As Boolean

        Get
            ' Hide and Show are user overrides and always win. Only Notspecified falls through to
            ' the ViewMode rule below.
            Select Case UserCodeCheckVisibility("Debtor_AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In VB, comparing a Nothing string with "" gives True, so in View
                            ' mode the field is hidden both when there is no linked debtor and
                            ' when the account number is empty. In every other mode it is shown
                            ' unless a user override hides it.
                            If Debtor_AccountNo = "" Then
                                ' In design mode Debtor_AccountNo returns "(AccountNo Value)",
                                ' which is not empty, so in the designer this branch is skipped
                                ' and the field shows in View mode.
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' Any result other than Hide, Show or Notspecified hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes C, H and N that the formatted text maps.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public ReadOnly Property Debtor_DebtorStatus As String
        Get
            ' The sample "C" is one of the mapped codes, so the designer shows "Closed" in the
            ' formatted text.
            If IsDesignMode Then Return "C"
            ' Returns the stored code with no trimming or case change, so the formatted getter
            ' matches exactly what the debtor holds.
            Return Debtor_DebtorLK?.DebtorStatus
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Formatted As String
        Get
            ' Every path inside the If below returns, so the final Return val is reached only when
            ' UserGetFormattedValue returns True.
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_DebtorStatus", val) Then

                ' A missing status gives empty text rather than reaching the code lookup.
                If Debtor_DebtorStatus Is Nothing Then
                    Return ""
                Else
                    ' A user format from UserGetFormattedValue takes priority. Otherwise only C, H
                    ' and N have text, and any other code gives "". Debtor_DebtorStatus_Visible
                    ' checks the raw code, so in View mode an unknown code keeps the field visible
                    ' with empty text.
                    Select Case Debtor_DebtorStatus
                        ' These texts are fixed strings and do not go through XperiosLanguage as
                        ' the labels do. For example, a stored "H" gives "Held", while "X" reaches
                        ' Case Else and gives "", the same text as a missing status.
                        Case "C" : Return "Closed"
                        Case "H" : Return "Held"
                        Case "N" : Return "Normal"
                        Case Else : Return ""
                    End Select
                End If
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Label As String
        Get
            Dim val As String = ""
            ' The label key "DebtorStatus" is separate from the option keys below, so overriding
            ' this label leaves the Closed, Held and Normal option keys untouched.
            If Not UserGetLabelDsc("Debtor_DebtorStatus", val) Then
                val = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return val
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing and "" both count as empty here, so with no linked debtor
                            ' the field is hidden in View mode.
                            If Debtor_DebtorStatus = "" Then
                                ' In design mode Debtor_DebtorStatus returns "C", so the designer
                                ' skips this branch and shows the field in View mode.
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtorStatus_Closed_Visible As Boolean

        Get
            ' Option-level visibility has no ViewMode rule. Unless a user override says Hide, the
            ' option is shown in every mode, whatever the debtor's current status.
            Select Case UserCodeCheckVisibility("Debtor_DebtorStatus_Closed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    ' An unrecognised result still hides the option, as in the field-level
                    ' getters.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as Debtor_DebtorStatus_Closed_Visible. The key ends in Held, the word
    ''' Debtor_DebtorStatus_Formatted shows for the code "H", rather than in the code letter itself.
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
    ''' Each option asks UserCodeCheckVisibility under its own key, so hiding this "N" option does
    ''' not hide Closed, Held or the status field itself.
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

    ''' <summary>
    ''' Dates and amounts carry no MaxLength in their VSEditor attribute, unlike the string fields
    ''' in this class.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceDate")>
    Public ReadOnly Property Debtor_DebtAllowanceDate As Date?
        Get
            ' CDate parses this text with the current culture.
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Gives Nothing when no debtor is linked, which both the formatted getter and the
            ' visibility getter treat as an empty date.
            Return Debtor_DebtorLK?.DebtAllowanceDate
        End Get
    End Property

    ''' <summary>
    ''' The dd-MMM-yy pattern keeps only two year digits, so dates a century apart, e.g. 01-Jan-1900
    ''' and 01-Jan-2000, both show as "01-Jan-00".
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_DebtAllowanceDate", val) Then
                ' Month names follow the UI culture, e.g. 01-Jan-2000 gives "01-Jan-00" under
                ' English. With no date this falls through and returns val.
                If Debtor_DebtAllowanceDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DebtAllowanceDate)
            End If

            ' Reached after a user format, or when the date has no value and the built-in format
            ' is skipped. In both cases the result is val as the hook left it, starting from "".
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceDate", val) Then
                val = XperiosLanguage.GetLanguageString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return val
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' A date counts as empty only when it has no value. Any stored date,
                            ' however early, keeps the field visible.
                            If Not Debtor_DebtAllowanceDate.HasValue Then
                                ' The design-mode sample date has a value, so the designer never
                                ' takes this branch.
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' The sample is non-empty, so in the designer the View-mode rule in
            ' Debtor_DebtAllowanceNotes_Visible keeps the notes shown.
            If IsDesignMode Then Return "(DebtAllowanceNotes Value)"
            ' Notes are returned as stored. Whitespace-only notes do not equal "" in the
            ' comparison in the visibility getter, so they stay visible in View mode.
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property

    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DebtAllowanceNotes", val) Then
                val = XperiosLanguage.GetLanguageString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return val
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Nothing and "" both count as empty here, so notes are hidden in View
                            ' mode when absent or blank.
                            If Debtor_DebtAllowanceNotes = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "InstallmentOption", MaxLength:=1)>
    Public ReadOnly Property Debtor_InstallmentOption As String
        Get
            ' The sample "A" is a mapped code, so the designer shows "On Application Or Offer".
            If IsDesignMode Then Return "A"
            ' Nothing when no debtor is linked, which the formatter turns into "" before it
            ' reaches its code lookup.
            Return Debtor_DebtorLK?.InstallmentOption
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Formatted As String
        Get
            ' As in Debtor_DebtorStatus_Formatted, every inner path returns, so only a True result
            ' from UserGetFormattedValue reaches the final Return val.
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_InstallmentOption", val) Then

                ' A missing option gives empty text rather than reaching the code lookup.
                If Debtor_InstallmentOption Is Nothing Then
                    Return ""
                Else
                    Select Case Debtor_InstallmentOption
                        ' For example, "I" gives "On Invoice". Any other code reaches Case Else
                        ' and gives "", including an empty string, which is not Nothing and so
                        ' passes the check above.
                        Case "A" : Return "On Application Or Offer"
                        Case "I" : Return "On Invoice"
                        Case Else : Return ""
                    End Select
                End If
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_InstallmentOption_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_InstallmentOption", val) Then
                val = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return val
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Debtor_InstallmentOption = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Like the status options, this is shown in every mode unless a user override hides it.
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

    Public ReadOnly Property Debtor_InstallmentOption_OnInvoice_Visible As Boolean

        Get
            ' Option for the "I" code, keyed by the words of its formatted text joined without
            ' spaces, the same naming the status options use.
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
            If IsDesignMode Then Return "(DDSortCode Value)"
            ' The sort code is returned as stored, with no separators added or removed.
            Return Debtor_DebtorLK?.DDSortCode
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDSortCode", val) Then
                val = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean

        Get
            ' The sort code value is compared only under Notspecified in View mode; in design mode
            ' the sample text makes that comparison fail, so the field shows.
            Select Case UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB's = on strings treats Nothing as "", but a value of spaces such
                            ' as "  " is not equal to "", so it keeps the field visible in View
                            ' mode.
                            If Debtor_DDSortCode = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If IsDesignMode Then Return "(DDAccountNo Value)"
            ' The value is a string, so any leading zeros in the stored account number survive to
            ' the display.
            Return Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountNo", val) Then
                val = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return val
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Debtor_DDAccountNo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If IsDesignMode Then Return "(DDAccountName Value)"
            ' Nothing when no debtor is linked, which Debtor_DDAccountName_Visible treats as empty
            ' in View mode.
            Return Debtor_DebtorLK?.DDAccountName
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDAccountName", val) Then
                val = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return val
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Debtor_DDAccountName = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' The design-mode sample 1 makes the designer show one currency unit in the formatted
            ' text and keeps the field visible in View mode.
            If IsDesignMode Then Return 1
            ' If() turns a missing debtor or amount into 0, so callers always get a plain Decimal
            ' and never Nothing.
            Return If(Debtor_DebtorLK?.DDAmount, 0D)
        End Get
    End Property

    ''' <summary>
    ''' The amount is formatted with {0:c} on a plain Decimal, so no HasValue test is needed, unlike
    ''' the date formatters.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_DDAmount", val) Then
                ' Without a user format this uses the current culture's currency pattern, not the
                ' UI culture that the date fields use. A missing debtor shows as a zero amount,
                ' e.g. "£0.00" under en-GB.
                Return String.Format("{0:c}", Debtor_DDAmount)
            End If

            ' Reached only when UserGetFormattedValue returns True, since the other path returns
            ' the currency text directly.
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDAmount", val) Then
                val = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return val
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' Debtor_DDAmount turns a missing debtor into 0, so in View mode a
                            ' real zero amount is hidden the same way as an absent one.
                            If Debtor_DDAmount = 0 Then
                                Return False
                            Else
                                ' Any non-zero amount keeps the field visible in View mode,
                                ' negative amounts such as -5 included.
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If IsDesignMode Then Return "(DDRef Value)"
            Return Debtor_DebtorLK?.DDRef
        End Get
    End Property

    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDRef", val) Then
                ' Here the language key and the fallback text are the same string, "DDRef".
                val = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return val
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Debtor_DDRef = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' With no linked debtor this is Nothing, and Debtor_DDStartDate_Formatted then returns
            ' val instead of a formatted date.
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_DDStartDate", val) Then
                ' Same dd-MMM-yy pattern and UI culture as the allowance date.
                If Debtor_DDStartDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDStartDate", val) Then
                val = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return val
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with the other dates, emptiness is tested with HasValue, so any
                            ' stored start date keeps the field visible in View mode, and in
                            ' design mode the sample date does the same.
                            If Not Debtor_DDStartDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public ReadOnly Property Debtor_DDNextPaymentDate As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Under the same UI-culture dd-MMM-yy format as the other dates, the design sample
            ' shows as "01-Jan-00" under English.
            Return Debtor_DebtorLK?.DDNextPaymentDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_DDNextPaymentDate", val) Then
                ' Same dd-MMM-yy pattern and UI culture as the allowance date.
                If Debtor_DDNextPaymentDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDNextPaymentDate)
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDNextPaymentDate", val) Then
                val = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_DDNextPaymentDate_Visible As Boolean

        Get
            ' Follows the same two-level rule as Debtor_DDStartDate_Visible, keyed
            ' "Debtor_DDNextPaymentDate" for the user override.
            Select Case UserCodeCheckVisibility("Debtor_DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not Debtor_DDNextPaymentDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Uses the same design sample 1 as Debtor_DDAmount, so the designer shows both amounts alike.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public ReadOnly Property Debtor_DDSubmittedAmount As Decimal
        Get
            If IsDesignMode Then Return 1
            ' Same If() fallback as Debtor_DDAmount: a missing debtor or amount reads as 0D and
            ' never as Nothing, so the formatter shows a zero amount rather than empty text.
            Return If(Debtor_DebtorLK?.DDSubmittedAmount, 0D)
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_DDSubmittedAmount", val) Then
                ' Uses the current-culture currency format, as Debtor_DDAmount_Formatted does.
                Return String.Format("{0:c}", Debtor_DDSubmittedAmount)
            End If

            ' Reached only when the user hook supplies the text; otherwise the currency string
            ' above is returned.
            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedAmount_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDSubmittedAmount", val) Then
                val = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return val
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' As with Debtor_DDAmount, a real zero and a missing debtor both count
                            ' as empty here.
                            If Debtor_DDSubmittedAmount = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public ReadOnly Property Debtor_DDSubmittedDate As Date?
        Get
            If IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing with no linked debtor, which Debtor_DDSubmittedDate_Formatted and
            ' Debtor_DDSubmittedDate_Visible both handle through HasValue.
            Return Debtor_DebtorLK?.DDSubmittedDate
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Formatted As String
        Get
            Dim val As String = ""
            If Not UserGetFormattedValue("Debtor_DDSubmittedDate", val) Then
                ' Same dd-MMM-yy pattern and UI culture as the allowance date.
                If Debtor_DDSubmittedDate.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDSubmittedDate)
            End If

            Return val
        End Get
    End Property

    Public ReadOnly Property Debtor_DDSubmittedDate_Label As String
        Get
            Dim val As String = ""
            If Not UserGetLabelDsc("Debtor_DDSubmittedDate", val) Then
                val = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return val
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
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            If Not Debtor_DDSubmittedDate.HasValue Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            ' Like the other date getters, returns the fixed sample in design mode and otherwise
            ' the linked debtor's date, or Nothing when no debtor is linked.
            If IsDesignMode Then Return CDate("01-Jan-2000")
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property

End Class
