' Exposes fields of the loaded debtor lookup, Debtor_DebtorLK, to the card transaction view model
' as read-only properties. Each field comes as a group: the value, a label, usually a visibility
' flag and, for the amount and dates, a formatted string. Every value getter returns a fixed
' placeholder in design mode and otherwise reads the lookup through ?., so a lookup that is not
' loaded yields Nothing. Label, visibility and formatted getters first ask a user hook keyed by
' the property name and fall back to built-in text or rules only when the hook declines. Most
' _Visible getters read their own value property, so a visibility result depends on the
' design-mode check, the lookup and ViewMode together.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Partial Public Class CardTransactionViewModel
    Inherits Tortenix.Core.ViewModels.ListModifyItemBaseViewModel

#Region "Lookup Item Values"

#Region "Collection Specific Values"

    ''' <summary>
    ''' Label getters build a fresh string on every read and cache nothing, so a changed user label
    ''' or text resource appears the next time a binding reads the property. The same two-step
    ''' lookup repeats for every _Label property below.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Label As String
        Get
            ' The ByRef argument needs a starting value; "" is what comes back if the user hook
            ' reports True without writing to it.
            Dim result As String = ""
            ' UserGetLabelDsc fills result by reference and returns True when a user-defined label
            ' exists for this key. Only then is the localised text skipped. The key is the
            ' property name written as a string, so keep the two in step when renaming.
            If Me.UserGetLabelDsc("Debtor_DebtAllowanceDate", result) = False Then
                ' DebtAllowanceDate is the text resource key, and the second argument is the
                ' default text given with it.
                result = EnsembleViewModel.GetTextString("DebtAllowanceDate", "Debt Allowance Date")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The getter raises no change notification itself, so a bound view gets a new result only when
    ''' it reads the property again.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceDate_Visible As Boolean
        Get
            ' HideField and ShowField are final. ConditionField hides the field only in read-only
            ' view when it has no value, and always shows it while editing.
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceDate")
                ' HideField wins in both view modes, even when the field has a value.
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                ' ShowField shows the field even when its value is empty or no debtor lookup is
                ' loaded.
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    ' Only a ViewMode equal to ReadOnly applies the emptiness test; every other
                    ' ViewMode value goes to the Else branch and shows the field.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An unset date counts as empty.
                        If Me.Debtor_DebtAllowanceDate.HasValue = False Then Return False
                        ' Reached only in read-only view with a date set.
                        Return True
                    Else
                        Return True
                    End If

                ' Any other enum value hides the field rather than showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the DebtAllowanceNotes column of tblDebtor with a
    ''' MaxLength of 4000; this getter neither trims nor checks length and returns whatever the
    ''' lookup holds.
    ''' </summary>
    <VSEditor("tblDebtor", "DebtAllowanceNotes", MaxLength:=4000)>
    Public ReadOnly Property Debtor_DebtAllowanceNotes As String
        Get
            ' In design mode a placeholder naming the column is returned, so the designer shows
            ' text without a loaded debtor.
            If Bootstrapper.isDesignMode Then Return "(DebtAllowanceNotes Value)"
            ' ?. yields Nothing when no debtor lookup is loaded, and the visibility check treats
            ' that like an empty string.
            Return Debtor_DebtorLK?.DebtAllowanceNotes
        End Get
    End Property
    ''' <summary>
    ''' The user label key keeps the Debtor_ prefix, while the text resource key is the bare column
    ''' name, so a user label set for Debtor_DebtAllowanceNotes leaves the DebtAllowanceNotes
    ''' resource text as it is.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DebtAllowanceNotes", result) = False Then
                result = EnsembleViewModel.GetTextString("DebtAllowanceNotes", "Debt Allowance Notes")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Reads Debtor_DebtAllowanceNotes, so in design mode the placeholder text counts as a value
    ''' and a ConditionField rule keeps the notes visible in read-only view.
    ''' </summary>
    Public ReadOnly Property Debtor_DebtAllowanceNotes_Visible As Boolean
        Get
            ' Same rule as the date above. Here an empty string, or Nothing, counts as no value.
            Select Case Me.UserCodeCheckVisibility("Debtor_DebtAllowanceNotes")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' VB's string = operator treats Nothing as equal to "", so a missing
                        ' debtor lookup and a blank value both hide the notes here.
                        If Me.Debtor_DebtAllowanceNotes = "" Then Return False
                        ' Notes made only of spaces are not equal to "" and so still show in
                        ' read-only view.
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 8 on the sort code column; the getter does no padding, masking or length check.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDSortCode As String
        Get
            ' This placeholder is 18 characters, more than the column's MaxLength of 8, and
            ' nothing here clips it, so the designer lays the field out with longer text than a
            ' real value can have.
            If Bootstrapper.isDesignMode Then Return "(DDSortCode Value)"
            ' Nothing when no debtor lookup is loaded.
            Return Debtor_DebtorLK?.DDSortCode
        End Get
    End Property
    Public ReadOnly Property Debtor_DDSortCode_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DDSortCode", result) = False Then
                result = EnsembleViewModel.GetTextString("DDSortCode", "DDSort Code")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' With no debtor lookup loaded, a ConditionField rule hides the sort code in read-only view
    ''' but still shows an empty field in any other view mode.
    ''' </summary>
    Public ReadOnly Property Debtor_DDSortCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both count as empty here, as in the other string fields.
                        If Me.Debtor_DDSortCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The account number column also has MaxLength 8. As with the sort code, the value passes
    ''' through as the lookup holds it.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public ReadOnly Property Debtor_DDAccountNo As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDAccountNo Value)"
            ' Nothing when no debtor lookup is loaded, which the visibility check below treats as
            ' an empty account number.
            Return Debtor_DebtorLK?.DDAccountNo
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountNo_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DDAccountNo", result) = False Then
                result = EnsembleViewModel.GetTextString("DDAccountNo", "DDAccount No")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The test compares text with "" and not with zero, so an account number of "0" still shows
    ''' under a ConditionField rule in read-only view.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountNo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide the account number in read-only view.
                        If Me.Debtor_DDAccountNo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 60 on the account name column.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public ReadOnly Property Debtor_DDAccountName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDAccountName Value)"
            ' The account name passes through unchanged, including any leading or trailing spaces,
            ' and those spaces also keep it visible under ConditionField.
            Return Debtor_DebtorLK?.DDAccountName
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAccountName_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DDAccountName", result) = False Then
                ' The default text "DDAccount Name" keeps the DD prefix fused to the first word,
                ' as the other direct-debit labels here do.
                result = EnsembleViewModel.GetTextString("DDAccountName", "DDAccount Name")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' A blank account name is hidden only in read-only view; in an editable view the user sees the
    ''' empty field.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAccountName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide the account name in read-only view.
                        If Me.Debtor_DDAccountName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute carries no MaxLength here, unlike the string columns above.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAmount")>
    Public ReadOnly Property Debtor_DDAmount As Decimal
        Get
            ' The placeholder is non-zero, so a ConditionField rule in read-only view does not
            ' hide this field in the designer.
            If Bootstrapper.isDesignMode Then Return 1
            ' The ?. result is a nullable Decimal, converted to the plain Decimal return type on
            ' the way out.
            Return Debtor_DebtorLK?.DDAmount
        End Get
    End Property
    ''' <summary>
    ''' Reads Debtor_DDAmount, so in design mode it formats the placeholder 1, which gives "£1.00"
    ''' under en-GB when no user format exists.
    ''' </summary>
    Public ReadOnly Property Debtor_DDAmount_Formatted As String
        Get
            Dim result As String = ""
            ' A user-defined format takes precedence and is returned as it stands. Currency
            ' formatting applies only when none exists.
            If UserGetFormattedValue("Debtor_DDAmount", result) = False Then
                ' The c format uses the thread's CurrentCulture, but the dates below use
                ' CurrentUICulture. If the two cultures differ, amounts and dates follow different
                ' regional rules. For 1234.5 under en-GB this gives "£1,234.50".
                result = String.Format("{0:c}", Debtor_DDAmount)
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DDAmount", result) = False Then
                ' The key and the default text are both "DDAmount", so the default adds no spacing
                ' here, unlike "DDSort Code" or "DDAccount No".
                result = EnsembleViewModel.GetTextString("DDAmount", "DDAmount")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDAmount_Visible As Boolean
        Get
            ' Same three-way rule, with zero standing for no amount.
            Select Case Me.UserCodeCheckVisibility("Debtor_DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    ' A negative amount is not zero, so it still shows in read-only view under
                    ' ConditionField; only exactly 0 is hidden.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Zero counts as empty, so an amount of exactly 0 is hidden in read-only
                        ' view, the same as a missing one.
                        If Me.Debtor_DDAmount = 0 Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 50 on the reference column.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public ReadOnly Property Debtor_DDRef As String
        Get
            If Bootstrapper.isDesignMode Then Return "(DDRef Value)"
            Return Debtor_DebtorLK?.DDRef
        End Get
    End Property
    Public ReadOnly Property Debtor_DDRef_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DDRef", result) = False Then
                ' DDRef is both the key and the default text, as DDAmount is.
                result = EnsembleViewModel.GetTextString("DDRef", "DDRef")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Reads Debtor_DDRef; in design mode the placeholder makes the reference count as set.
    ''' </summary>
    Public ReadOnly Property Debtor_DDRef_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide the reference in read-only view.
                        If Me.Debtor_DDRef = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column. HasValue tells an unset date apart, and both the formatted and the
    ''' visibility getters test it.
    ''' </summary>
    <VSEditor("tblDebtor", "DDStartDate")>
    Public ReadOnly Property Debtor_DDStartDate As Date?
        Get
            ' CDate parses the placeholder text using the current culture's date rules. The result
            ' has a value, so HasValue checks pass in the designer and the formatted getter prints
            ' it.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing when no debtor lookup is loaded, which HasValue then reports as False.
            Return Debtor_DebtorLK?.DDStartDate
        End Get
    End Property
    ''' <summary>
    ''' Reads Debtor_DDStartDate once for the HasValue test and again for the format, and each read
    ''' goes through the design-mode check and the lookup.
    ''' </summary>
    Public ReadOnly Property Debtor_DDStartDate_Formatted As String
        Get
            Dim result As String = ""
            ' A user-defined format wins and is returned as it stands, even when the date is
            ' unset.
            If UserGetFormattedValue("Debtor_DDStartDate", result) = False Then
                ' With no user format and no date, the result stays "" rather than holding
                ' placeholder text.
                If Debtor_DDStartDate.HasValue Then
                    ' dd-MMM-yy gives a two-digit day, the UI culture's month abbreviation and a
                    ' two-digit year, so the century is not shown.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_DDStartDate)
                End If
            End If
            ' Under en-GB, a start date on day 5 of March comes out as 05-Mar followed by a hyphen
            ' and the last two digits of its year. The hyphens are literal separators in the
            ' pattern.
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_DDStartDate", result) = False Then
                result = EnsembleViewModel.GetTextString("DDStartDate", "DDStart Date")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_DDStartDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An unset start date counts as empty.
                        If Me.Debtor_DDStartDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date column from tblDebtor, handled the same way as DDStartDate.
    ''' </summary>
    <VSEditor("tblDebtor", "GiftAidAgreementDate")>
    Public ReadOnly Property Debtor_GiftAidAgreementDate As Date?
        Get
            ' Uses the same placeholder as the start date, so in the designer both dates show
            ' identical text.
            If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")
            Return Debtor_DebtorLK?.GiftAidAgreementDate
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Formatted As String
        Get
            Dim result As String = ""
            ' A user-defined format wins. Otherwise an unset date gives "".
            If UserGetFormattedValue("Debtor_GiftAidAgreementDate", result) = False Then
                If Debtor_GiftAidAgreementDate.HasValue Then
                    ' Same pattern and UI culture as the start date, so both dates display alike.
                    result = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Debtor_GiftAidAgreementDate)
                End If
            End If
            ' Returns the user format if one exists, otherwise the formatted date, otherwise "".
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_GiftAidAgreementDate", result) = False Then
                ' The default text "Gift Aid Agreement Date" is spaced at every capital, unlike
                ' the DD labels.
                result = EnsembleViewModel.GetTextString("GiftAidAgreementDate", "Gift Aid Agreement Date")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Reads Debtor_GiftAidAgreementDate; in design mode the placeholder date keeps it visible
    ''' under ConditionField.
    ''' </summary>
    Public ReadOnly Property Debtor_GiftAidAgreementDate_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_GiftAidAgreementDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' An unset agreement date counts as empty.
                        If Me.Debtor_GiftAidAgreementDate.HasValue = False Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This column comes from tblContact but is still read through the debtor lookup, so it is
    ''' Nothing whenever that lookup is.
    ''' </summary>
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public ReadOnly Property Debtor_ContactName As String
        Get
            ' The attribute gives ContactName a MaxLength of 100. Among the contact text columns
            ' in this file, only Email shares that limit.
            If Bootstrapper.isDesignMode Then Return "(ContactName Value)"
            ' Reads through the same Debtor_DebtorLK as the tblDebtor fields, so debtor and
            ' contact values come from one lookup and change together on their next read.
            Return Debtor_DebtorLK?.ContactName
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactName_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_ContactName", result) = False Then
                result = EnsembleViewModel.GetTextString("ContactName", "Contact Name")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Reads Debtor_ContactName; with no debtor lookup loaded, ConditionField hides it in read-only
    ''' view.
    ''' </summary>
    Public ReadOnly Property Debtor_ContactName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide the contact name in read-only view.
                        If Me.Debtor_ContactName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean column from tblContact; the attribute has no MaxLength.
    ''' </summary>
    <VSEditor("tblContact", "Individual")>
    Public ReadOnly Property Debtor_Individual As Boolean
        Get
            ' The placeholder is False, but the visibility getter below never reads this value, so
            ' the placeholder has no effect on whether the field shows.
            If Bootstrapper.isDesignMode Then Return False
            ' The ?. result is a nullable Boolean, converted to the plain Boolean return type on
            ' the way out.
            Return Debtor_DebtorLK?.Individual
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_Individual", result) = False Then
                result = EnsembleViewModel.GetTextString("Individual", "Individual")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_Individual_Visible As Boolean
        Get
            ' Unlike the other fields, ConditionField has no value test here, so only HideField or
            ' an unknown value hides it.
            Select Case Me.UserCodeCheckVisibility("Debtor_Individual")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    ' A Boolean has no empty state, so under ConditionField this field shows in
                    ' both view modes.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Integer column from tblContact.
    ''' </summary>
    <VSEditor("tblContact", "ContactCategory")>
    Public ReadOnly Property Debtor_ContactCategory As Integer
        Get
            ' The placeholder 1 is not zero, so a ConditionField rule keeps the category visible
            ' in the designer's read-only view.
            If Bootstrapper.isDesignMode Then Return 1
            ' The ?. result is a nullable Integer, converted to the plain Integer return type on
            ' the way out.
            Return Debtor_DebtorLK?.ContactCategory
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_ContactCategory", result) = False Then
                result = EnsembleViewModel.GetTextString("ContactCategory", "Contact Category")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_ContactCategory_Visible As Boolean
        Get
            ' Same three-way rule, with zero standing for no category.
            Select Case Me.UserCodeCheckVisibility("Debtor_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' A category of 0 counts as no category and is hidden in read-only view.
                        If Me.Debtor_ContactCategory = 0 Then Return False
                        ' Any category other than 0, including a negative one, shows in read-only
                        ' view.
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 10 on the title column, the same limit as PostCode.
    ''' </summary>
    <VSEditor("tblContact", "Title", MaxLength:=10)>
    Public ReadOnly Property Debtor_Title As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Title Value)"
            Return Debtor_DebtorLK?.Title
        End Get
    End Property
    Public ReadOnly Property Debtor_Title_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_Title", result) = False Then
                ' Title is both the resource key and the default text.
                result = EnsembleViewModel.GetTextString("Title", "Title")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Reads Debtor_Title; in design mode the placeholder counts as filled.
    ''' </summary>
    Public ReadOnly Property Debtor_Title_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide the title in read-only view.
                        If Me.Debtor_Title = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' FirstName and LastName each allow 30 characters.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public ReadOnly Property Debtor_FirstName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(FirstName Value)"
            ' Returned as stored, with no casing or trimming applied.
            Return Debtor_DebtorLK?.FirstName
        End Get
    End Property
    Public ReadOnly Property Debtor_FirstName_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_FirstName", result) = False Then
                result = EnsembleViewModel.GetTextString("FirstName", "First Name")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' A first name of a single space is not "" and so still shows in read-only view.
    ''' </summary>
    Public ReadOnly Property Debtor_FirstName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide the first name in read-only view.
                        If Me.Debtor_FirstName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public ReadOnly Property Debtor_LastName As String
        Get
            If Bootstrapper.isDesignMode Then Return "(LastName Value)"
            Return Debtor_DebtorLK?.LastName
        End Get
    End Property
    Public ReadOnly Property Debtor_LastName_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_LastName", result) = False Then
                result = EnsembleViewModel.GetTextString("LastName", "Last Name")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' First and last name are tested separately. Under ConditionField, a contact with only a last
    ''' name shows that field and hides the first name in read-only view.
    ''' </summary>
    Public ReadOnly Property Debtor_LastName_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide the last name in read-only view.
                        If Me.Debtor_LastName = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The two address lines, Town and County each allow 50 characters.
    ''' </summary>
    <VSEditor("tblContact", "AddressLine1", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine1 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine1 Value)"
            ' Each address line maps to its own column, and nothing here joins them into one
            ' block.
            Return Debtor_DebtorLK?.AddressLine1
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine1_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_AddressLine1", result) = False Then
                result = EnsembleViewModel.GetTextString("AddressLine1", "Address Line 1")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Reads Debtor_AddressLine1 and, through it, the debtor lookup each time the getter runs.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine1_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine1")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide this address line in read-only view.
                        If Me.Debtor_AddressLine1 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "AddressLine2", MaxLength:=50)>
    Public ReadOnly Property Debtor_AddressLine2 As String
        Get
            If Bootstrapper.isDesignMode Then Return "(AddressLine2 Value)"
            Return Debtor_DebtorLK?.AddressLine2
        End Get
    End Property
    Public ReadOnly Property Debtor_AddressLine2_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_AddressLine2", result) = False Then
                result = EnsembleViewModel.GetTextString("AddressLine2", "Address Line 2")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Each address part has its own check, so in read-only view a blank AddressLine2 can be hidden
    ''' while AddressLine1 and Town stay visible.
    ''' </summary>
    Public ReadOnly Property Debtor_AddressLine2_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_AddressLine2")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide this address line in read-only view.
                        If Me.Debtor_AddressLine2 = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "Town", MaxLength:=50)>
    Public ReadOnly Property Debtor_Town As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Town Value)"
            Return Debtor_DebtorLK?.Town
        End Get
    End Property
    Public ReadOnly Property Debtor_Town_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_Town", result) = False Then
                result = EnsembleViewModel.GetTextString("Town", "Town")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Reads Debtor_Town; with no debtor lookup loaded it is Nothing and is hidden in read-only
    ''' view under ConditionField.
    ''' </summary>
    Public ReadOnly Property Debtor_Town_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_Town")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide the town in read-only view.
                        If Me.Debtor_Town = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblContact", "County", MaxLength:=50)>
    Public ReadOnly Property Debtor_County As String
        Get
            If Bootstrapper.isDesignMode Then Return "(County Value)"
            Return Debtor_DebtorLK?.County
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_County", result) = False Then
                ' County is both the key and the default text.
                result = EnsembleViewModel.GetTextString("County", "County")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Debtor_County_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_County")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide the county in read-only view.
                        If Me.Debtor_County = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The post code column allows 10 characters; the value is not reformatted or upper-cased here.
    ''' </summary>
    <VSEditor("tblContact", "PostCode", MaxLength:=10)>
    Public ReadOnly Property Debtor_PostCode As String
        Get
            If Bootstrapper.isDesignMode Then Return "(PostCode Value)"
            Return Debtor_DebtorLK?.PostCode
        End Get
    End Property
    Public ReadOnly Property Debtor_PostCode_Label As String
        Get
            Dim result As String = ""
            If Me.UserGetLabelDsc("Debtor_PostCode", result) = False Then
                result = EnsembleViewModel.GetTextString("PostCode", "Post Code")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Under ConditionField, read-only view hides a blank post code even when the other address
    ''' parts are set.
    ''' </summary>
    Public ReadOnly Property Debtor_PostCode_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("Debtor_PostCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.HideField
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ShowField
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.ConditionField
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ReadOnly Then
                        ' Nothing and "" both hide the post code in read-only view.
                        If Me.Debtor_PostCode = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If

                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Email shares its 100-character limit with ContactName.
    ''' </summary>
    <VSEditor("tblContact", "Email", MaxLength:=100)>
    Public ReadOnly Property Debtor_Email As String
        Get
            If Bootstrapper.isDesignMode Then Return "(Email Value)"
            ' Returned as stored; nothing here checks its form.
            Return Debtor_DebtorLK?.Email
        End Get
    End Property
    Public ReadOnly Property Debtor_Email_Label As String
        Get
            Dim result As String = ""
            ' The user-defined label wins. Otherwise the Email text resource is used, with "Email"
            ' as its default text.
            If Me.UserGetLabelDsc("Debtor_Email", result) = False Then
                result = EnsembleViewModel.GetTextString("Email", "Email")
            End If
            Return result
        End Get
    End Property

#End Region 'Collection Specific Values

#End Region 'Lookup Items

End Class
