' Presents one debtor record for data binding. Each field is exposed as a value property with
' _Label and _Visible companions, and coded, date and money fields also get a _Formatted
' companion. A value getter returns a constant when the IsDesignMode flag is set or no model is
' assigned; otherwise it returns the model's field. Each companion first asks UserGetLabelDsc,
' UserGetFormattedValue or UserCodeCheckVisibility for an override, then falls back to a language
' string, built-in formatting or a test for an empty value. The sign-in contact is fetched in the
' background the first time ZendevioContactModel is read, and its arrival is announced through
' change notifications.
Imports Tortenix.Xperios.ClientBootStrapper
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class LKDebtorViewModel
    Inherits LKBaseViewModel
    Implements ILKDebtorViewModel

    ''' <summary>
    ''' Typed view of the shared LKBaseModel slot. Every field getter below reads through this
    ''' property on each call, so nothing is cached and the field values always reflect the model
    ''' currently assigned.
    ''' </summary>
    Public Property LKDebtorModel As LKDebtorModel Implements ILKDebtorViewModel.LKDebtorModel
        Set(value As LKDebtorModel)
            ' The value is stored in the inherited LKBaseModel, so the base class and this typed
            ' property always see the same object; there is no separate field here.
            LKBaseModel = value
            ' Only the LKDebtorModel name is raised here. Bound fields such as AccountNo return
            ' the new model's data when they are read again.
            RaisePropertyChanged("LKDebtorModel")
        End Set
        Get
            ' DirectCast passes Nothing through unchanged, but it throws InvalidCastException if
            ' LKBaseModel has been given an object of another model type through the base class.
            Return DirectCast(LKBaseModel, LKDebtorModel)
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base identity with the debtor's ID. It is also the property that the ID
    ''' parameter of EnsureItemLoadedAsync shadows inside that method.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' IsDesignMode is tested first and OrElse short-circuits, so in design mode the model
            ' is never touched. The same two-part guard opens every value getter below and yields
            ' a constant for either condition.
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' The result is a constant GUID parsed from a literal on every call, so it never
                ' matches a loaded record's ID.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKDebtorModel.ID
            End If
        End Get
    End Property

    ''' <summary>
    ''' Header label for the debtor group. Its key is the literal "Debtor" rather than a NameOf
    ''' expression, so renaming members does not move its override or its translation.
    ''' </summary>
    Public ReadOnly Property Debtor_Label As String
        Get
            Dim strRes As String = ""
            ' strRes starts as "" and is returned exactly as it stands after the call, so the
            ' override text comes entirely from what UserGetLabelDsc leaves in it when it reports
            ' True.
            If UserGetLabelDsc("Debtor", strRes) = True Then
                Return strRes
            End If
            ' Falls back to the language table under the same key, passing the English text as the
            ' value to use when no translation is found.
            Return XperiosLanguage.GetLanguageString("Debtor", "Debtor")
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the group header. Unlike the field rows, it has no value to test, so an
    ''' unspecified setting shows it.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            ' The result of UserCodeCheckVisibility drives every _Visible property in the same
            ' way: Hide gives False, Show gives True, and Notspecified gives a per-field default.
            Select Case UserCodeCheckVisibility("Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value other than the three handled ones hides the element, so a new
                ' enum member hides rows until it is handled here.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' String field passed straight through from the model. A Nothing from the model reaches the
    ''' binding unchanged.
    ''' </summary>
    Public ReadOnly Property AccountNo As String Implements ILKDebtorViewModel.AccountNo
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' Design-time text in parentheses, so a preview shows which property is bound to
                ' which control.
                Return "(AccountNo Value)"
            Else
                Return LKDebtorModel.AccountNo
            End If
        End Get
    End Property
    ''' <summary>
    ''' NameOf(AccountNo) makes the override and translation key "AccountNo". Renaming the property
    ''' therefore changes the key, and any stored labels would no longer be found.
    ''' </summary>
    Public ReadOnly Property AccountNo_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(AccountNo), strRes) = True Then
                Return strRes
            End If
            Return XperiosLanguage.GetLanguageString(NameOf(AccountNo), "Account No")
        End Get
    End Property
    ''' <summary>
    ''' With no explicit setting, the row is shown only when the account number has content.
    ''' </summary>
    Public ReadOnly Property AccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB's = operator treats Nothing and "" as equal, so a Nothing from the model
                    ' also hides the row without throwing.
                    If AccountNo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-letter status code taken from the model. DebtorStatus_Formatted turns it into text.
    ''' </summary>
    Public ReadOnly Property DebtorStatus As String Implements ILKDebtorViewModel.DebtorStatus
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' The design-time code is "C", so a preview shows the Closed text in
                ' DebtorStatus_Formatted.
                Return "C"
            Else
                Return LKDebtorModel.DebtorStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' Display text for the status code. An override from UserGetFormattedValue wins; otherwise the
    ''' built-in mapping below applies.
    ''' </summary>
    Public ReadOnly Property DebtorStatus_Formatted As String
        Get
            Dim strRes As String = ""
            ' When the override hook reports True, its text is used even if the status code is one
            ' the mapping below does not know.
            If UserGetFormattedValue(NameOf(DebtorStatus), strRes) = True Then
                Return strRes
            End If
            ' Nothing is tested first because the later = comparisons would also treat Nothing as
            ' "". Both routes end in "", so this branch only makes the intent explicit.
            If DebtorStatus Is Nothing Then
                Return ""
            ElseIf DebtorStatus = "C" Then
                Return "Closed"
            ElseIf DebtorStatus = "H" Then
                Return "Held"
            ElseIf DebtorStatus = "N" Then
                Return "Normal"
            Else
                ' Any other code, including a multi-letter one, shows as empty text rather than
                ' raising an error. A new status code needs a branch here.
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label keyed by NameOf(DebtorStatus), with English fallback text "Debtor Status".
    ''' </summary>
    Public ReadOnly Property DebtorStatus_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DebtorStatus), strRes) = True Then
                Return strRes
            End If
            Return XperiosLanguage.GetLanguageString(NameOf(DebtorStatus), "Debtor Status")
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the status row, separate from the per-option properties below.
    ''' </summary>
    Public ReadOnly Property DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing code hides the row when no explicit setting exists. An
                    ' unknown non-empty code keeps the row visible even though its formatted text
                    ' is "".
                    If DebtorStatus = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Closed choice, keyed by the literal "DebtorStatus_Closed". It does not
    ''' depend on the current status, so the default shows every choice.
    ''' </summary>
    Public ReadOnly Property DebtorStatus_Closed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorStatus_Closed")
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
    ''' Visibility of the Held choice. Like the Closed one, it depends only on its own key,
    ''' "DebtorStatus_Held".
    ''' </summary>
    Public ReadOnly Property DebtorStatus_Held_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorStatus_Held")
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
    ''' Visibility of the Normal choice, keyed by the literal "DebtorStatus_Normal". The default
    ''' shows it.
    ''' </summary>
    Public ReadOnly Property DebtorStatus_Normal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorStatus_Normal")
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
    ''' Nullable date, so a missing date from the model stays Nothing instead of becoming a default
    ''' date.
    ''' </summary>
    Public ReadOnly Property DebtAllowanceDate As Date? Implements ILKDebtorViewModel.DebtAllowanceDate
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' CDate parses the literal with the current culture's rules, so the design-time
                ' value depends on the culture under which the designer runs.
                Return CDate("01-Jan-2000")
            Else
                ' The outer guard has already excluded a Nothing model, so this test decides only
                ' between the model's date and Nothing.
                If LKDebtorModel IsNot Nothing AndAlso LKDebtorModel.DebtAllowanceDate IsNot Nothing Then
                    Return LKDebtorModel.DebtAllowanceDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' A missing date gives strRes rather than "01-Jan-0001", because the format call below runs
    ''' only when a date is present.
    ''' </summary>
    Public ReadOnly Property DebtAllowanceDate_Formatted As String
        Get
            Dim strRes As String = ""
            ' A successful override replaces the date formatting completely, including for a
            ' Nothing date.
            If UserGetFormattedValue(NameOf(DebtAllowanceDate), strRes) = True Then
                Return strRes
            End If
            If DebtAllowanceDate IsNot Nothing Then
                ' Day, abbreviated month and two-digit year. The month name comes from
                ' CurrentUICulture, so it follows the display language rather than the regional
                ' format culture.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DebtAllowanceDate)
            End If
            ' Reached only when UserGetFormattedValue returned False and the date is Nothing;
            ' strRes is returned as that call left it.
            Return strRes
        End Get
    End Property
    ''' <summary>
    ''' Label keyed by NameOf(DebtAllowanceDate), with fallback text "Debt Allowance Date".
    ''' </summary>
    Public ReadOnly Property DebtAllowanceDate_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DebtAllowanceDate), strRes) = True Then
                Return strRes
            End If
            Return XperiosLanguage.GetLanguageString(NameOf(DebtAllowanceDate), "Debt Allowance Date")
        End Get
    End Property
    ''' <summary>
    ''' Date rows use a Nothing test as their default, not a string comparison.
    ''' </summary>
    Public ReadOnly Property DebtAllowanceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtAllowanceDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Without an explicit setting, a debtor with no allowance date does not show
                    ' this row.
                    If DebtAllowanceDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free-text notes passed through from the model unchanged.
    ''' </summary>
    Public ReadOnly Property DebtAllowanceNotes As String Implements ILKDebtorViewModel.DebtAllowanceNotes
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(DebtAllowanceNotes Value)"
            Else
                Return LKDebtorModel.DebtAllowanceNotes
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label keyed by NameOf(DebtAllowanceNotes).
    ''' </summary>
    Public ReadOnly Property DebtAllowanceNotes_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DebtAllowanceNotes), strRes) = True Then
                Return strRes
            End If
            Return XperiosLanguage.GetLanguageString(NameOf(DebtAllowanceNotes), "Debt Allowance Notes")
        End Get
    End Property
    Public ReadOnly Property DebtAllowanceNotes_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtAllowanceNotes))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notes that are Nothing or "" hide the row by default. Notes holding only
                    ' whitespace are not "" and so still show it.
                    If DebtAllowanceNotes = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-letter code for the installment option. InstallmentOption_Formatted maps it to text.
    ''' </summary>
    Public ReadOnly Property InstallmentOption As String Implements ILKDebtorViewModel.InstallmentOption
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' The design-time code "A" makes the preview show the first mapped option.
                Return "A"
            Else
                Return LKDebtorModel.InstallmentOption
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text for the installment code. An override wins; otherwise two codes are mapped.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(InstallmentOption), strRes) = True Then
                Return strRes
            End If
            ' The Nothing test comes before the letter comparisons and ends in "", the same result
            ' an unknown code gets.
            If InstallmentOption Is Nothing Then
                Return ""
            ElseIf InstallmentOption = "A" Then
                Return "On Application Or Offer"
            ElseIf InstallmentOption = "I" Then
                Return "On Invoice"
            Else
                ' Codes outside "A" and "I" show as empty text.
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Label keyed by NameOf(InstallmentOption), with fallback "Installment Option".
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(InstallmentOption), strRes) = True Then
                Return strRes
            End If
            Return XperiosLanguage.GetLanguageString(NameOf(InstallmentOption), "Installment Option")
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the installment row.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(InstallmentOption))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing code hides the row unless a Show setting exists.
                    If InstallmentOption = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "A" choice, under the literal key
    ''' "InstallmentOption_OnApplicationOrOffer". It is independent of the current value.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_OnApplicationOrOffer_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstallmentOption_OnApplicationOrOffer")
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
    ''' Visibility of the "I" choice, under the literal key "InstallmentOption_OnInvoice". The
    ''' default shows it.
    ''' </summary>
    Public ReadOnly Property InstallmentOption_OnInvoice_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("InstallmentOption_OnInvoice")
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
    ''' Direct-debit sort code, passed through as text with no formatting property of its own.
    ''' </summary>
    Public ReadOnly Property DDSortCode As String Implements ILKDebtorViewModel.DDSortCode
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(DDSortCode Value)"
            Else
                Return LKDebtorModel.DDSortCode
            End If
        End Get
    End Property
    Public ReadOnly Property DDSortCode_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DDSortCode), strRes) = True Then
                Return strRes
            End If
            ' The fallback text "DDSort Code" is used only when the language table has no entry
            ' under "DDSortCode".
            Return XperiosLanguage.GetLanguageString(NameOf(DDSortCode), "DDSort Code")
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the sort code row.
    ''' </summary>
    Public ReadOnly Property DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDSortCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The default hides the row when the model holds no sort code.
                    If DDSortCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Direct-debit account number, passed through from the model.
    ''' </summary>
    Public ReadOnly Property DDAccountNo As String Implements ILKDebtorViewModel.DDAccountNo
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(DDAccountNo Value)"
            Else
                Return LKDebtorModel.DDAccountNo
            End If
        End Get
    End Property
    Public ReadOnly Property DDAccountNo_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DDAccountNo), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "DDAccount No", keyed by NameOf(DDAccountNo).
            Return XperiosLanguage.GetLanguageString(NameOf(DDAccountNo), "DDAccount No")
        End Get
    End Property
    Public ReadOnly Property DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDAccountNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty account number hides the row by default.
                    If DDAccountNo = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Name on the direct-debit account, passed through unchanged.
    ''' </summary>
    Public ReadOnly Property DDAccountName As String Implements ILKDebtorViewModel.DDAccountName
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(DDAccountName Value)"
            Else
                Return LKDebtorModel.DDAccountName
            End If
        End Get
    End Property
    Public ReadOnly Property DDAccountName_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DDAccountName), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "DDAccount Name".
            Return XperiosLanguage.GetLanguageString(NameOf(DDAccountName), "DDAccount Name")
        End Get
    End Property
    Public ReadOnly Property DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDAccountName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty account name hides the row by default.
                    If DDAccountName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal, not nullable, so a missing amount can only show up as whatever the model holds,
    ''' such as 0.
    ''' </summary>
    Public ReadOnly Property DDAmount As Decimal Implements ILKDebtorViewModel.DDAmount
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' Returns 1 in design mode, so the preview row is visible and shows a currency
                ' value.
                Return 1
            Else
                Return LKDebtorModel.DDAmount
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for DDAmount unless UserGetFormattedValue supplies its own.
    ''' </summary>
    Public ReadOnly Property DDAmount_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(DDAmount), strRes) = True Then
                Return strRes
            End If
            ' String.Format without a provider uses the thread's CurrentCulture, not
            ' CurrentUICulture as the date fields do. With an en-GB culture, 1234.5 would format
            ' as £1,234.50.
            Return String.Format("{0:c}", DDAmount)
        End Get
    End Property
    ''' <summary>
    ''' Label keyed by NameOf(DDAmount), with fallback "DDAmount".
    ''' </summary>
    Public ReadOnly Property DDAmount_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DDAmount), strRes) = True Then
                Return strRes
            End If
            Return XperiosLanguage.GetLanguageString(NameOf(DDAmount), "DDAmount")
        End Get
    End Property
    ''' <summary>
    ''' Numeric rows use a test against zero as their default.
    ''' </summary>
    Public ReadOnly Property DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDAmount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A zero amount hides the row by default. A negative amount is not 0 and stays
                    ' visible.
                    If DDAmount = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Direct-debit reference text, passed through.
    ''' </summary>
    Public ReadOnly Property DDRef As String Implements ILKDebtorViewModel.DDRef
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(DDRef Value)"
            Else
                Return LKDebtorModel.DDRef
            End If
        End Get
    End Property
    Public ReadOnly Property DDRef_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DDRef), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "DDRef".
            Return XperiosLanguage.GetLanguageString(NameOf(DDRef), "DDRef")
        End Get
    End Property
    Public ReadOnly Property DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDRef))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing reference hides the row by default.
                    If DDRef = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable start date of the direct debit.
    ''' </summary>
    Public ReadOnly Property DDStartDate As Date? Implements ILKDebtorViewModel.DDStartDate
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' Design-time date built by CDate, which parses the literal with the current
                ' culture.
                Return CDate("01-Jan-2000")
            Else
                ' The model is known to be set here, so a Nothing date simply passes through as
                ' Nothing.
                If LKDebtorModel IsNot Nothing AndAlso LKDebtorModel.DDStartDate IsNot Nothing Then
                    Return LKDebtorModel.DDStartDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted start date. The date is formatted only when present, otherwise strRes is returned.
    ''' </summary>
    Public ReadOnly Property DDStartDate_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(DDStartDate), strRes) = True Then
                Return strRes
            End If
            If DDStartDate IsNot Nothing Then
                ' Uses the same day-month-two-digit-year pattern as the other date fields, with
                ' month names from the UI culture.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DDStartDate)
            End If
            Return strRes
        End Get
    End Property
    ''' <summary>
    ''' Label keyed by NameOf(DDStartDate), with fallback "DDStart Date".
    ''' </summary>
    Public ReadOnly Property DDStartDate_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DDStartDate), strRes) = True Then
                Return strRes
            End If
            Return XperiosLanguage.GetLanguageString(NameOf(DDStartDate), "DDStart Date")
        End Get
    End Property
    Public ReadOnly Property DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDStartDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing start date hides the row by default.
                    If DDStartDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable next payment date. It follows the same design and Nothing handling as the other
    ''' dates.
    ''' </summary>
    Public ReadOnly Property DDNextPaymentDate As Date? Implements ILKDebtorViewModel.DDNextPaymentDate
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKDebtorModel IsNot Nothing AndAlso LKDebtorModel.DDNextPaymentDate IsNot Nothing Then
                    Return LKDebtorModel.DDNextPaymentDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted next payment date. An override is tried first.
    ''' </summary>
    Public ReadOnly Property DDNextPaymentDate_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(DDNextPaymentDate), strRes) = True Then
                Return strRes
            End If
            If DDNextPaymentDate IsNot Nothing Then
                ' Reads the property again rather than the model, so in design mode the CDate
                ' value is the one formatted.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DDNextPaymentDate)
            End If
            Return strRes
        End Get
    End Property
    Public ReadOnly Property DDNextPaymentDate_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DDNextPaymentDate), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "DDNext Payment Date".
            Return XperiosLanguage.GetLanguageString(NameOf(DDNextPaymentDate), "DDNext Payment Date")
        End Get
    End Property
    Public ReadOnly Property DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDNextPaymentDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No next payment date means the row is hidden unless it is set to Show.
                    If DDNextPaymentDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal submitted amount. It is not nullable, so only zero can hide it by default.
    ''' </summary>
    Public ReadOnly Property DDSubmittedAmount As Decimal Implements ILKDebtorViewModel.DDSubmittedAmount
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' Design mode returns 1, which makes the row visible and formatted in a preview.
                Return 1
            Else
                Return LKDebtorModel.DDSubmittedAmount
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the submitted amount, after any override.
    ''' </summary>
    Public ReadOnly Property DDSubmittedAmount_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(DDSubmittedAmount), strRes) = True Then
                Return strRes
            End If
            ' Formats with "{0:c}" under CurrentCulture. For example, 0 with an en-GB culture
            ' gives £0.00, which is still formatted even though the row defaults to hidden.
            Return String.Format("{0:c}", DDSubmittedAmount)
        End Get
    End Property
    Public ReadOnly Property DDSubmittedAmount_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DDSubmittedAmount), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "DDSubmitted Amount".
            Return XperiosLanguage.GetLanguageString(NameOf(DDSubmittedAmount), "DDSubmitted Amount")
        End Get
    End Property
    Public ReadOnly Property DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDSubmittedAmount))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero hides the row unless a Show setting exists.
                    If DDSubmittedAmount = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable submission date.
    ''' </summary>
    Public ReadOnly Property DDSubmittedDate As Date? Implements ILKDebtorViewModel.DDSubmittedDate
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKDebtorModel IsNot Nothing AndAlso LKDebtorModel.DDSubmittedDate IsNot Nothing Then
                    Return LKDebtorModel.DDSubmittedDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted submission date, or strRes when the date is Nothing and no override applies.
    ''' </summary>
    Public ReadOnly Property DDSubmittedDate_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(DDSubmittedDate), strRes) = True Then
                Return strRes
            End If
            If DDSubmittedDate IsNot Nothing Then
                ' The format string has no time part, so two submissions on the same day look the
                ' same here.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DDSubmittedDate)
            End If
            Return strRes
        End Get
    End Property
    Public ReadOnly Property DDSubmittedDate_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(DDSubmittedDate), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "DDSubmitted Date".
            Return XperiosLanguage.GetLanguageString(NameOf(DDSubmittedDate), "DDSubmitted Date")
        End Get
    End Property
    Public ReadOnly Property DDSubmittedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DDSubmittedDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing submission date hides the row by default.
                    If DDSubmittedDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable gift aid agreement date.
    ''' </summary>
    Public ReadOnly Property GiftAidAgreementDate As Date? Implements ILKDebtorViewModel.GiftAidAgreementDate
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKDebtorModel IsNot Nothing AndAlso LKDebtorModel.GiftAidAgreementDate IsNot Nothing Then
                    Return LKDebtorModel.GiftAidAgreementDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted agreement date, with the override tried first.
    ''' </summary>
    Public ReadOnly Property GiftAidAgreementDate_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(GiftAidAgreementDate), strRes) = True Then
                Return strRes
            End If
            If GiftAidAgreementDate IsNot Nothing Then
                ' Day, month and two-digit year, culture-dependent through CurrentUICulture.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", GiftAidAgreementDate)
            End If
            Return strRes
        End Get
    End Property
    Public ReadOnly Property GiftAidAgreementDate_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(GiftAidAgreementDate), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Gift Aid Agreement Date".
            Return XperiosLanguage.GetLanguageString(NameOf(GiftAidAgreementDate), "Gift Aid Agreement Date")
        End Get
    End Property
    Public ReadOnly Property GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GiftAidAgreementDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A debtor with no agreement date has this row hidden by default.
                    If GiftAidAgreementDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date of the last payment reminder.
    ''' </summary>
    Public ReadOnly Property LastPaymentReminder As Date? Implements ILKDebtorViewModel.LastPaymentReminder
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKDebtorModel IsNot Nothing AndAlso LKDebtorModel.LastPaymentReminder IsNot Nothing Then
                    Return LKDebtorModel.LastPaymentReminder
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted reminder date, or strRes when the date is absent.
    ''' </summary>
    Public ReadOnly Property LastPaymentReminder_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(LastPaymentReminder), strRes) = True Then
                Return strRes
            End If
            If LastPaymentReminder IsNot Nothing Then
                ' Uses the same pattern as the other dates, so a change in display format has to
                ' be made in each _Formatted date property.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastPaymentReminder)
            End If
            Return strRes
        End Get
    End Property
    Public ReadOnly Property LastPaymentReminder_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(LastPaymentReminder), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Last Payment Reminder".
            Return XperiosLanguage.GetLanguageString(NameOf(LastPaymentReminder), "Last Payment Reminder")
        End Get
    End Property
    Public ReadOnly Property LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastPaymentReminder))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No reminder date means the row is hidden by default.
                    If LastPaymentReminder Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal balance from the model. Its sign is passed through unchanged.
    ''' </summary>
    Public ReadOnly Property OutstandingBalance As Decimal Implements ILKDebtorViewModel.OutstandingBalance
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' Design mode returns 1, so a preview shows a non-zero balance.
                Return 1
            Else
                Return LKDebtorModel.OutstandingBalance
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for the balance.
    ''' </summary>
    Public ReadOnly Property OutstandingBalance_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(OutstandingBalance), strRes) = True Then
                Return strRes
            End If
            ' "{0:c}" follows the CurrentCulture currency rules for negative values. For example,
            ' -5 under en-GB gives -£5.00.
            Return String.Format("{0:c}", OutstandingBalance)
        End Get
    End Property
    Public ReadOnly Property OutstandingBalance_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(OutstandingBalance), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Outstanding Balance".
            Return XperiosLanguage.GetLanguageString(NameOf(OutstandingBalance), "Outstanding Balance")
        End Get
    End Property
    Public ReadOnly Property OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(OutstandingBalance))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only an exact zero hides the row by default. A balance of 0.01 or -0.01
                    ' shows it.
                    If OutstandingBalance = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Decimal total of scheduled payments.
    ''' </summary>
    Public ReadOnly Property ScheduledPayments As Decimal Implements ILKDebtorViewModel.ScheduledPayments
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' Design mode returns 1, so the preview row shows.
                Return 1
            Else
                Return LKDebtorModel.ScheduledPayments
            End If
        End Get
    End Property

    ''' <summary>
    ''' Currency text for scheduled payments.
    ''' </summary>
    Public ReadOnly Property ScheduledPayments_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(ScheduledPayments), strRes) = True Then
                Return strRes
            End If
            ' Uses the same CurrentCulture currency formatting as DDAmount and OutstandingBalance.
            Return String.Format("{0:c}", ScheduledPayments)
        End Get
    End Property
    Public ReadOnly Property ScheduledPayments_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(ScheduledPayments), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Scheduled Payments".
            Return XperiosLanguage.GetLanguageString(NameOf(ScheduledPayments), "Scheduled Payments")
        End Get
    End Property
    Public ReadOnly Property ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ScheduledPayments))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero hides the row unless it is set to Show.
                    If ScheduledPayments = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date of the last invoice.
    ''' </summary>
    Public ReadOnly Property LastInvoiceDate As Date? Implements ILKDebtorViewModel.LastInvoiceDate
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKDebtorModel IsNot Nothing AndAlso LKDebtorModel.LastInvoiceDate IsNot Nothing Then
                    Return LKDebtorModel.LastInvoiceDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted last invoice date, with the override first.
    ''' </summary>
    Public ReadOnly Property LastInvoiceDate_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(LastInvoiceDate), strRes) = True Then
                Return strRes
            End If
            If LastInvoiceDate IsNot Nothing Then
                ' The month name comes from CurrentUICulture, matching the other date fields.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastInvoiceDate)
            End If
            Return strRes
        End Get
    End Property
    Public ReadOnly Property LastInvoiceDate_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(LastInvoiceDate), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Last Invoice Date".
            Return XperiosLanguage.GetLanguageString(NameOf(LastInvoiceDate), "Last Invoice Date")
        End Get
    End Property
    Public ReadOnly Property LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastInvoiceDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No invoice date means the row is hidden by default.
                    If LastInvoiceDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date of the last payment.
    ''' </summary>
    Public ReadOnly Property LastPaymentDate As Date? Implements ILKDebtorViewModel.LastPaymentDate
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return CDate("01-Jan-2000")
            Else
                If LKDebtorModel IsNot Nothing AndAlso LKDebtorModel.LastPaymentDate IsNot Nothing Then
                    Return LKDebtorModel.LastPaymentDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted last payment date.
    ''' </summary>
    Public ReadOnly Property LastPaymentDate_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(LastPaymentDate), strRes) = True Then
                Return strRes
            End If
            If LastPaymentDate IsNot Nothing Then
                ' Formatted only when the date has a value, so Nothing never becomes a default
                ' date text.
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastPaymentDate)
            End If
            Return strRes
        End Get
    End Property
    Public ReadOnly Property LastPaymentDate_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(LastPaymentDate), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Last Payment Date".
            Return XperiosLanguage.GetLanguageString(NameOf(LastPaymentDate), "Last Payment Date")
        End Get
    End Property
    Public ReadOnly Property LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastPaymentDate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing payment date hides the row by default.
                    If LastPaymentDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-letter outcome code of the last card payment. LastCardPaymentStatus_Formatted maps
    ''' five codes.
    ''' </summary>
    Public ReadOnly Property LastCardPaymentStatus As String Implements ILKDebtorViewModel.LastCardPaymentStatus
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' Design mode returns "E", so the preview shows the Card Expired text.
                Return "E"
            Else
                Return LKDebtorModel.LastCardPaymentStatus
            End If
        End Get
    End Property

    ''' <summary>
    ''' Text for the card payment status, after any override.
    ''' </summary>
    Public ReadOnly Property LastCardPaymentStatus_Formatted As String
        Get
            Dim strRes As String = ""
            If UserGetFormattedValue(NameOf(LastCardPaymentStatus), strRes) = True Then
                Return strRes
            End If
            ' Nothing is handled first and returns "", the same result an unmatched code gets
            ' below.
            If LastCardPaymentStatus Is Nothing Then
                Return ""
            ElseIf LastCardPaymentStatus = "E" Then
                Return "Card Expired"
            ElseIf LastCardPaymentStatus = "F" Then
                Return "Failed"
            ElseIf LastCardPaymentStatus = "P" Then
                Return "Pending"
            ElseIf LastCardPaymentStatus = "S" Then
                Return "Successful"
            ElseIf LastCardPaymentStatus = "X" Then
                Return "Error In Process"
            Else
                ' Unknown codes produce empty text while the row itself stays visible by default.
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property LastCardPaymentStatus_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(LastCardPaymentStatus), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Last Card Payment Status".
            Return XperiosLanguage.GetLanguageString(NameOf(LastCardPaymentStatus), "Last Card Payment Status")
        End Get
    End Property
    Public ReadOnly Property LastCardPaymentStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastCardPaymentStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The default hides the row only for an empty or Nothing code.
                    If LastCardPaymentStatus = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the Card Expired choice, keyed by a literal and independent of the current
    ''' status.
    ''' </summary>
    Public ReadOnly Property LastCardPaymentStatus_CardExpired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastCardPaymentStatus_CardExpired")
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
    ''' Visibility of the Failed choice. The default shows it.
    ''' </summary>
    Public ReadOnly Property LastCardPaymentStatus_Failed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastCardPaymentStatus_Failed")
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
    ''' Visibility of the Pending choice, keyed by the literal "LastCardPaymentStatus_Pending".
    ''' </summary>
    Public ReadOnly Property LastCardPaymentStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastCardPaymentStatus_Pending")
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
    ''' Visibility of the Successful choice.
    ''' </summary>
    Public ReadOnly Property LastCardPaymentStatus_Successful_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastCardPaymentStatus_Successful")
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
    ''' Visibility of the Error In Process choice. Like its siblings, it is shown unless it is set
    ''' to Hide.
    ''' </summary>
    Public ReadOnly Property LastCardPaymentStatus_ErrorInProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastCardPaymentStatus_ErrorInProcess")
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
    ''' Organisation-style name. FullName, SortName, EmailName, GetDisplayName and GetAbbrv use it
    ''' when Individual is False.
    ''' </summary>
    Public ReadOnly Property ContactName As String Implements ILKDebtorViewModel.ContactName
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                Return LKDebtorModel.ContactName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactName_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(ContactName), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Contact Name".
            Return XperiosLanguage.GetLanguageString(NameOf(ContactName), "Contact Name")
        End Get
    End Property
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty contact name hides the row by default, even for a non-individual
                    ' whose display name depends on it.
                    If ContactName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Chooses between person fields (Title, FirstName, LastName) and ContactName in every name
    ''' helper below.
    ''' </summary>
    Public ReadOnly Property Individual As Boolean Implements ILKDebtorViewModel.Individual
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' Design mode returns False, so previews of the name helpers show the ContactName
                ' design text.
                Return False
            Else
                Return LKDebtorModel.Individual
            End If
        End Get
    End Property

    Public ReadOnly Property Individual_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(Individual), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Individual".
            Return XperiosLanguage.GetLanguageString(NameOf(Individual), "Individual")
        End Get
    End Property
    Public ReadOnly Property Individual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Individual))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean always has a value, so an unspecified setting shows the row
                    ' whether it is True or False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer category taken from the model.
    ''' </summary>
    Public ReadOnly Property ContactCategory As Integer Implements ILKDebtorViewModel.ContactCategory
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                ' Design mode returns 1, which is non-zero, so the preview row shows.
                Return 1
            Else
                Return LKDebtorModel.ContactCategory
            End If
        End Get
    End Property
    Public ReadOnly Property ContactCategory_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(ContactCategory), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Contact Category".
            Return XperiosLanguage.GetLanguageString(NameOf(ContactCategory), "Contact Category")
        End Get
    End Property
    Public ReadOnly Property ContactCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactCategory))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For an Integer, Nothing means 0, so this compares the category with 0: a
                    ' category of 0 hides the row by default and any other value shows it.
                    If ContactCategory = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Personal title. It is used by FullName and, for short first names, by EmailName.
    ''' </summary>
    Public ReadOnly Property Title As String Implements ILKDebtorViewModel.Title
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(Title Value)"
            Else
                Return LKDebtorModel.Title
            End If
        End Get
    End Property
    Public ReadOnly Property Title_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(Title), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Title".
            Return XperiosLanguage.GetLanguageString(NameOf(Title), "Title")
        End Get
    End Property
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Title))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty title hides the row by default.
                    If Title = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Personal first name. FullName, SortName, EmailName, GetDisplayName and GetAbbrv all read it
    ''' when Individual is True.
    ''' </summary>
    Public ReadOnly Property FirstName As String Implements ILKDebtorViewModel.FirstName
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                Return LKDebtorModel.FirstName
            End If
        End Get
    End Property
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(FirstName), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "First Name".
            Return XperiosLanguage.GetLanguageString(NameOf(FirstName), "First Name")
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FirstName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty or Nothing first name hides the row by default.
                    If FirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Personal last name, used by every name helper for individuals.
    ''' </summary>
    Public ReadOnly Property LastName As String Implements ILKDebtorViewModel.LastName
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(LastName Value)"
            Else
                Return LKDebtorModel.LastName
            End If
        End Get
    End Property
    Public ReadOnly Property LastName_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(LastName), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Last Name".
            Return XperiosLanguage.GetLanguageString(NameOf(LastName), "Last Name")
        End Get
    End Property
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LastName))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty last name hides the row unless it is set to Show.
                    If LastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First address line, passed through.
    ''' </summary>
    Public ReadOnly Property AddressLine1 As String Implements ILKDebtorViewModel.AddressLine1
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(AddressLine1 Value)"
            Else
                Return LKDebtorModel.AddressLine1
            End If
        End Get
    End Property
    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(AddressLine1), strRes) = True Then
                Return strRes
            End If
            Return XperiosLanguage.GetLanguageString(NameOf(AddressLine1), "Address Line 1")
        End Get
    End Property
    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AddressLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty first line hides the row by default.
                    If AddressLine1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Second address line, passed through.
    ''' </summary>
    Public ReadOnly Property AddressLine2 As String Implements ILKDebtorViewModel.AddressLine2
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(AddressLine2 Value)"
            Else
                Return LKDebtorModel.AddressLine2
            End If
        End Get
    End Property
    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(AddressLine2), strRes) = True Then
                Return strRes
            End If
            Return XperiosLanguage.GetLanguageString(NameOf(AddressLine2), "Address Line 2")
        End Get
    End Property
    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AddressLine2))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty second line hides the row, so short addresses do not leave a blank
                    ' line.
                    If AddressLine2 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Town, passed through from the model.
    ''' </summary>
    Public ReadOnly Property Town As String Implements ILKDebtorViewModel.Town
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(Town Value)"
            Else
                Return LKDebtorModel.Town
            End If
        End Get
    End Property
    Public ReadOnly Property Town_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(Town), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Town".
            Return XperiosLanguage.GetLanguageString(NameOf(Town), "Town")
        End Get
    End Property
    Public ReadOnly Property Town_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Town))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No town means the row is hidden by default.
                    If Town = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' County, passed through.
    ''' </summary>
    Public ReadOnly Property County As String Implements ILKDebtorViewModel.County
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(County Value)"
            Else
                Return LKDebtorModel.County
            End If
        End Get
    End Property
    Public ReadOnly Property County_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(County), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "County".
            Return XperiosLanguage.GetLanguageString(NameOf(County), "County")
        End Get
    End Property
    Public ReadOnly Property County_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(County))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty county hides the row by default.
                    If County = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Post code, passed through unchanged with no formatting.
    ''' </summary>
    Public ReadOnly Property PostCode As String Implements ILKDebtorViewModel.PostCode
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(PostCode Value)"
            Else
                Return LKDebtorModel.PostCode
            End If
        End Get
    End Property
    Public ReadOnly Property PostCode_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(PostCode), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Post Code".
            Return XperiosLanguage.GetLanguageString(NameOf(PostCode), "Post Code")
        End Get
    End Property
    Public ReadOnly Property PostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PostCode))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A missing post code hides the row by default.
                    If PostCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' General email address, passed through. It is separate from the sign-in address that
    ''' ZendevioSignIn reads from the contact model.
    ''' </summary>
    Public ReadOnly Property Email As String Implements ILKDebtorViewModel.Email
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(Email Value)"
            Else
                Return LKDebtorModel.Email
            End If
        End Get
    End Property
    Public ReadOnly Property Email_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(Email), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Email".
            Return XperiosLanguage.GetLanguageString(NameOf(Email), "Email")
        End Get
    End Property
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Email))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty email hides the row by default.
                    If Email = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Finance email address, passed through.
    ''' </summary>
    Public ReadOnly Property FinanceEmail As String Implements ILKDebtorViewModel.FinanceEmail
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(FinanceEmail Value)"
            Else
                Return LKDebtorModel.FinanceEmail
            End If
        End Get
    End Property
    Public ReadOnly Property FinanceEmail_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(FinanceEmail), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Finance Email".
            Return XperiosLanguage.GetLanguageString(NameOf(FinanceEmail), "Finance Email")
        End Get
    End Property
    Public ReadOnly Property FinanceEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(FinanceEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty finance email hides the row by default.
                    If FinanceEmail = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First mobile number, passed through.
    ''' </summary>
    Public ReadOnly Property Mobile1 As String Implements ILKDebtorViewModel.Mobile1
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(Mobile1 Value)"
            Else
                Return LKDebtorModel.Mobile1
            End If
        End Get
    End Property
    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(Mobile1), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Mobile 1".
            Return XperiosLanguage.GetLanguageString(NameOf(Mobile1), "Mobile 1")
        End Get
    End Property
    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Mobile1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No mobile number means the row is hidden by default.
                    If Mobile1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' First landline number, passed through.
    ''' </summary>
    Public ReadOnly Property LandLine1 As String Implements ILKDebtorViewModel.LandLine1
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return "(LandLine1 Value)"
            Else
                Return LKDebtorModel.LandLine1
            End If
        End Get
    End Property
    Public ReadOnly Property LandLine1_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(LandLine1), strRes) = True Then
                Return strRes
            End If
            Return XperiosLanguage.GetLanguageString(NameOf(LandLine1), "Land Line 1")
        End Get
    End Property
    Public ReadOnly Property LandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LandLine1))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An empty landline hides the row by default.
                    If LandLine1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable link to a contact in the sign-in service. Nothing means there is no link, which
    ''' hides ZendevioSignIn and prevents any load.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID As Guid? Implements ILKDebtorViewModel.ZendevioContactID
        Get
            ' Same guard as the other value getters. Here the constant branch returns a
            ' non-Nothing GUID, which makes ZendevioSignIn_Visible True and lets a read of
            ' ZendevioContactModel queue a load with that GUID.
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Reached only with a model set, so a Nothing ID from the model comes back as
                ' Nothing.
                If LKDebtorModel IsNot Nothing AndAlso LKDebtorModel.ZendevioContactID IsNot Nothing Then
                    Return LKDebtorModel.ZendevioContactID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(ZendevioContactID), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Zendevio Contact ID".
            Return XperiosLanguage.GetLanguageString(NameOf(ZendevioContactID), "Zendevio Contact ID")
        End Get
    End Property
    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ZendevioContactID))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Hidden by default when no contact is linked. HasValue is not needed because
                    ' Is Nothing works directly on a nullable.
                    If ZendevioContactID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Communication block flag, passed through from the model.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKDebtorViewModel.BlockAllCommunication
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return False
            Else
                Return LKDebtorModel.BlockAllCommunication
            End If
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(BlockAllCommunication), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Block All Communication".
            Return XperiosLanguage.GetLanguageString(NameOf(BlockAllCommunication), "Block All Communication")
        End Get
    End Property
    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BlockAllCommunication))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Boolean rows have no empty state, so an unspecified setting always shows
                    ' this one.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base Archive flag with the debtor's own value, or False in design mode or with
    ''' no model.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode = True OrElse LKDebtorModel Is Nothing Then
                Return False
            Else
                Return LKDebtorModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim strRes As String = ""
            If UserGetLabelDsc(NameOf(Archive), strRes) = True Then
                Return strRes
            End If
            ' Fallback label "Archive".
            Return XperiosLanguage.GetLanguageString(NameOf(Archive), "Archive")
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Shown unless it is explicitly set to Hide, whatever the flag's value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Takes the name from GetDisplayName and uses the account number only when that name is "".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strDisp As String = GetDisplayName()
            ' For an individual, GetDisplayName always contains at least the joining space, so
            ' this fallback applies only to a non-individual with an empty or Nothing ContactName.
            ' For example, Individual False with ContactName "" gives the AccountNo.
            If strDisp = "" Then
                strDisp = AccountNo
            End If

            Return strDisp
        End Get
    End Property

    ''' <summary>
    ''' Person name built from title, first and last name with single spaces, or ContactName for
    ''' non-individuals.
    ''' </summary>
    Public ReadOnly Property FullName As String
        Get
            If Individual = True Then
                Dim strRes As String = Title
                ' The first name is added only when present, so an empty first name does not leave
                ' a double space.
                If FirstName <> "" Then
                    ' With no title, the first name starts the string without a leading space.
                    If strRes = "" Then
                        strRes = strRes & FirstName
                    Else
                        strRes = strRes & " " & FirstName
                    End If
                End If

                ' The last name is appended the same way. For example, Title "Dr" with FirstName
                ' "A" and LastName "B" traces to "Dr A B", and an empty title with an empty first
                ' name gives just "B".
                If strRes = "" Then
                    strRes = LastName
                Else
                    ' The separating space is added whenever something precedes it, even if
                    ' LastName is empty. For example, Title "Dr" alone yields "Dr ".
                    strRes = strRes & " " & LastName
                End If
                Return strRes
            Else
                Return ContactName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Sort key: the last name directly followed by the first name, or ContactName for
    ''' non-individuals.
    ''' </summary>
    Public ReadOnly Property SortName As String
        Get
            If Individual = True Then
                ' No separator is inserted. For example, LastName "B" and FirstName "A" give "BA",
                ' and Nothing parts concatenate as empty.
                Return LastName & FirstName
            Else
                Return ContactName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Name for addressing an email: the first name when it is longer than two characters,
    ''' otherwise title and last name.
    ''' </summary>
    Public ReadOnly Property EmailName As String
        Get
            If Individual = True Then
                ' OrElse short-circuits, so a Nothing first name (which equals "") never reaches
                ' .Length. A two-letter first name such as "Al" also takes the title branch.
                If FirstName = "" OrElse FirstName.Length <= 2 Then
                    ' Title and LastName are passed to the CombineWithSpace extension, whose
                    ' result is returned as is.
                    Return Title.CombineWithSpace(LastName)
                Else
                    Return FirstName
                End If
            Else
                Return ContactName
            End If
        End Get
    End Property

    ''' <summary>
    ''' Base display name used by DisplayName: first and last name joined by one space for
    ''' individuals, otherwise ContactName.
    ''' </summary>
    Public Overrides Function GetDisplayName() As String
        If Individual = True Then
            ' No trimming is done. An empty first name gives " B" and both names empty give " ".
            Return FirstName & " " & LastName
        Else
            Return ContactName
        End If
    End Function

    ''' <summary>
    ''' Passes the same name text as GetDisplayName to CoreFunctions.GetAbbreviation and returns its
    ''' result.
    ''' </summary>
    Public Overrides Function GetAbbrv() As String
        If Individual = True Then
            Return CoreFunctions.GetAbbreviation(FirstName & " " & LastName)
        Else
            Return CoreFunctions.GetAbbreviation(ContactName)
        End If
    End Function

    ''' <summary>
    ''' Sign-in name of the linked contact. It returns an empty string until the background load
    ''' finishes, and reading it starts that load through ZendevioContactModel.
    ''' </summary>
    Public ReadOnly Property ZendevioSignIn As String
        Get
            ' Reading ZendevioContactModel here is the step that queues the first load. While that
            ' load runs, this returns "".
            If ZendevioContactModel Is Nothing Then
                Return ""
            End If

            ' The ?. operator makes the whole chain Nothing when Identities is Nothing. Otherwise
            ' the first identity whose SignInType equals "emailAddress" is taken.
            Dim zendevioIdentityEmail = ZendevioContactModel.Identities?.Where(Function(i) i.SignInType = "emailAddress").FirstOrDefault()

            If zendevioIdentityEmail IsNot Nothing Then
                ' An email-type identity wins over the contact's Email field.
                Return zendevioIdentityEmail.IssuerAssignedId
            Else
                ' Used when there is no identity list or no email-type identity in it.
                Return ZendevioContactModel.Email
            End If
        End Get
    End Property

    ''' <summary>
    ''' Depends only on whether a contact is linked, not on whether the load finished or failed, and
    ''' it does not consult UserCodeCheckVisibility.
    ''' </summary>
    Public ReadOnly Property ZendevioSignIn_Visible As Boolean
        Get
            Return ZendevioContactID IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Reads the language table directly under the key "ZendevioSignIn_Label". Unlike the field
    ''' labels, it does not consult UserGetLabelDsc.
    ''' </summary>
    Public ReadOnly Property ZendevioSignIn_Label As String
        Get
            ' The key already carries the _Label suffix, unlike the field labels, which use bare
            ' NameOf keys.
            Return XperiosLanguage.GetLanguageString("ZendevioSignIn_Label", "Zendevio Sign In")
        End Get
    End Property

    ''' <summary>
    ''' Label for FullName, looked up under the shared key "Name_Label" with no override hook.
    ''' </summary>
    Public ReadOnly Property FullName_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Name_Label", "Name")
        End Get
    End Property

    ''' <summary>
    ''' Loads the debtor by the given ID only when no model is assigned yet. The parameter ID
    ''' shadows the ID property inside this method.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
        ' An existing model is kept as it is, even if its ID differs from the argument. In that
        ' case no remote call is made.
        If LKDebtorModel Is Nothing Then
            ' A new DebtorProxy is created for each call, and the lookup is awaited before
            ' anything changes.
            Dim remoteRes = Await New DebtorProxy().DebtorLookupItemAsync(ID)
            If remoteRes.Success = False Then
                ' On failure the proxy's reply is converted and returned, and LKDebtorModel stays
                ' Nothing, so a later call will try again.
                Return remoteRes.ToServerReplyContext
            End If
            ' Goes through the property setter, so LKBaseModel is updated and the LKDebtorModel
            ' change is raised.
            LKDebtorModel = remoteRes.Model
        End If
        ' Returns a newly constructed ServerReplyContext both when the model was already present
        ' and after a successful load.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Fetches the contact for ZendevioContactID and stores it through the ZendevioContactModel
    ''' setter. It is started from that getter and runs at most once per instance.
    ''' </summary>
    Private Async Function GetZendevioDetailsAsync() As Task
        ' The flag is set before the first Await, so a read of ZendevioContactModel during the
        ' remote call sees the load as started and does not begin a second call.
        ZendevioLoaded = True
        Dim rpy As New ServerReplyContext
        '
        ' Load Zendevio if it's setup ...
        '
        If ZendevioContactID IsNot Nothing Then
            ' .Value is reached only after the IsNot Nothing test. The property is read again
            ' here, so it reflects whatever model is current when the task runs.
            Dim srpy = Await New ZendevioADMgrProxy().GetZendevioContactModelByIDAsync(ZendevioContactID.Value)
            ' On success the setter raises ZendevioContactModel, ZendevioSignIn and
            ' ZendevioSignIn_Visible, but only if the model actually changed.
            If srpy.Success Then
                ' Assigned through the property setter, which compares it with the backing field
                ' before raising anything.
                ZendevioContactModel = srpy.Model
                ' Cleared after a successful load, so a value set by an earlier failed attempt
                ' would not persist.
                ZendevioNotAvailable = False
            Else
                ' Only a lost connection is recorded. Any other failure leaves the model Nothing
                ' with no flag and no notification, so ZendevioSignIn stays empty.
                If srpy.InternetConnection = False Then
                    ' Set only in the lost-connection case. No other code here reads it.
                    ZendevioNotAvailable = True
                    ' The model is unchanged, so a re-read of ZendevioSignIn still returns "".
                    ' Because ZendevioLoaded is already True, that read does not queue another
                    ' load.
                    RaisePropertyChanged("ZendevioSignIn")
                    RaisePropertyChanged("ZendevioSignIn_Visible")
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Guards the single load of the contact. The LKDebtorModel setter does not clear it, so
    ''' assigning a different debtor to the same instance does not fetch that debtor's contact.
    ''' </summary>
    Private ZendevioLoaded As Boolean = False
    ''' <summary>
    ''' Records that the last load failed for lack of an internet connection. It is True only after
    ''' such a failure and False after a success.
    ''' </summary>
    Private ZendevioNotAvailable As Boolean = False
    ''' <summary>
    ''' Backing field for ZendevioContactModel. It is written only through ChangePropertyValue in
    ''' the setter below.
    ''' </summary>
    Private m_ZendevioContactModel As ZendevioContactModel
    ''' <summary>
    ''' Contact from the sign-in service, loaded on demand. The first read while ZendevioContactID
    ''' is set starts a background load. The getter does not wait for it, so it returns Nothing
    ''' until the load finishes and the setter raises change notifications.
    ''' </summary>
    Public Property ZendevioContactModel As ZendevioContactModel
        Get
            ' ZendevioLoaded is set here, before the load task is queued. After that first
            ' attempt, whether it succeeds or fails, later reads do not start another load.
            If ZendevioContactID IsNot Nothing AndAlso ZendevioLoaded = False Then
                ' Task.Run runs the load on a thread pool thread. The await continuations inside
                ' it have no captured context, so the setter's change notifications are raised
                ' from that pool thread.
                ZendevioLoaded = True
                ' The task returned by Task.Run is neither awaited nor stored, so this getter
                ' returns at once.
                Task.Run(Function() GetZendevioDetailsAsync())
            End If
            ' Returns the current backing value. It is Nothing on the first read and whenever the
            ' load has not succeeded.
            Return m_ZendevioContactModel
        End Get
        Set(value As ZendevioContactModel)
            ' ChangePropertyValue receives the backing field and the new value, and the three
            ' names are raised only when it reports True, meaning the value actually changed.
            If ChangePropertyValue(m_ZendevioContactModel, value, "") = True Then
                RaisePropertyChanged("ZendevioContactModel")
                RaisePropertyChanged("ZendevioSignIn")
                RaisePropertyChanged("ZendevioSignIn_Visible")
            End If
        End Set
    End Property

End Class
