' Exposes the direct-debit and account fields of a debtor record to the view, one group of
' properties per column: the value itself plus a label, a visibility flag, a tooltip and, for
' amounts and dates, a formatted string and a tick-box toggle. Reads use ItemModel first, then
' fall back to LKDebtorViewModel.GetValue keyed by the column name, and return Nothing when
' neither is present. Writes go only to ItemModel and follow a fixed order: keep the old value,
' call ChangePropertyValue, raise change notifications only when it reports a change, then call
' PropertyModified with the old value. Labels, tooltips, formatting and visibility each ask a
' User* hook first and use a built-in default only when that hook gives nothing.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports VelneNor

Partial Public Class DebtorViewModel
    Inherits RecordCardBaseViewModel(Of DebtorModel)
    Implements IContactTypeViewModel, IPupilActivityParentViewModel, IActivityClientViewModel

#Region "View Properties"
#Region "Student Contact Link"
    Private _ContactViewModel As ContactViewModel
    Private _IncludeContact As Boolean
    Private _ParentExtractViewModel As DebtorViewModel

#Region " LK Lists"
    Private _ExamBoardLK As List(Of LKExamBoardViewModel)
    Private _LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private _DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    Private _LearningDurationLK As List(Of LKLearningDurationViewModel)
    Private _GenreLK As List(Of LKGenreViewModel)
    Private _SubjectLK As List(Of LKSubjectViewModel)
    Private _LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Private _VATCodeLK As List(Of LKVATCodeViewModel)
    Private _ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private _EthnicGroupLK As List(Of LKEthnicGroupViewModel)
    Private _BursaryLK As List(Of LKBursaryViewModel)
#End Region

#End Region

#Region "Loaded Flags - For Sub-Collections loaded within Parent Object"
    Private m_DebtorActivityLoaded As Boolean
#End Region

#End Region

#Region "LK Objects"


    Private PaymentSchedulesLoaded As Boolean
    Private DepositsLoaded As Boolean

#End Region

#Region "Model Barraged Properties"
    ''' <summary>
    ''' The attribute ties the property to the AccountNo column of tblDebtor with a 30-character
    ''' limit; the setter does not check length itself, so any limit must be applied by whatever
    ''' reads the attribute or by ChangePropertyValue.
    ''' </summary>
    <VSEditor("tblDebtor", "AccountNo", MaxLength:=30)>
    Public Property AccountNo As String
        Get
            ' Design mode returns a placeholder before ItemModel is touched, so a designer can
            ' render the field without a loaded record.
            If Bootstrapper.IsDesignMode Then Return "(AccountNo Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.AccountNo
            End If

            ' With no ItemModel, the value comes from the lookup view model by column name, so the
            ' string must match the column name exactly or the lookup will not find the field.
            If LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of String)("AccountNo")
            End If

            ' Nothing here means neither a model nor a lookup row is attached; VB treats Nothing
            ' as equal to "" in the visibility check below.
            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored, so a binding can never clear the field to Nothing; an
            ' empty string is still written through.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then

                ' The old value is kept before ChangePropertyValue runs, because PropertyModified
                ' needs the value as it was before the change.
                Dim oV As String = ItemModel.AccountNo
                ' ChangePropertyValue receives the property name and returns True only when it
                ' reports a change; that result controls notification but not the modification
                ' record.
                Dim bR As Boolean = ChangePropertyValue(ItemModel.AccountNo, value, "AccountNo")
                If bR Then
                    RaisePropertyChanged("AccountNo")
                End If
                ' PropertyModified runs whether or not bR is True, so it also sees writes that
                ' leave the value the same.
                PropertyModified("AccountNo", oV)
            End If
        End Set
    End Property


    Public ReadOnly Property AccountNo_Label As String
        Get
            Dim dsc As String = ""
            ' When UserGetLabelDsc returns False, the label comes from the language table under
            ' the column key, with "Account No" as the default; otherwise dsc is returned as it
            ' stands after that call.
            If UserGetLabelDsc("AccountNo", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("AccountNo", "Account No")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property AccountNo_Visible As Boolean
        Get
            ' A user-code rule wins: Hide and Show are final, and only Notspecified falls through
            ' to the built-in rule.
            Select Case UserCodeCheckVisibility("AccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In ViewMode 0 an empty field is hidden, while any other mode always shows
                    ' it. For example, AccountNo of Nothing or "" in mode 0 gives False, and
                    ' "A123" gives True.
                    If Me.ViewMode = 0 Then
                        If Me.AccountNo = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
            End Select

            ' Reached only for a CheckVisibilityEnum value other than the three handled cases,
            ' which hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property AccountNo_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("AccountNo")
            ' Because VB compares Nothing as equal to "", both a Nothing and an empty result from
            ' UserDefinedToolTip fall back to the language-table tooltip.
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("AccountNo_ToolTip", "Enter Account No")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same read, write and presentation pattern as AccountNo, bound to DDAccountName with a
    ''' 60-character limit in the attribute.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountName", MaxLength:=60)>
    Public Property DDAccountName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountName Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.DDAccountName
            End If

            If LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of String)("DDAccountName")
            End If

            Return Nothing
        End Get
        Set(ByVal value As String)
            ' As with AccountNo, a Nothing value is dropped, so this field can be emptied only
            ' with "".
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then

                Dim oV As String = ItemModel.DDAccountName
                Dim bR As Boolean = ChangePropertyValue(ItemModel.DDAccountName, value, "DDAccountName")
                If bR Then
                    RaisePropertyChanged("DDAccountName")
                End If
                PropertyModified("DDAccountName", oV)
            End If
        End Set
    End Property


    Public ReadOnly Property DDAccountName_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DDAccountName", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DDAccountName", "DDAccount Name")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DDAccountName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DDAccountName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' When the name is blank in ViewMode 0 the row is hidden, so a debtor with
                        ' no direct-debit name shows no name row in that mode.
                        If Me.DDAccountName = "" Then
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

    Public ReadOnly Property DDAccountName_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("DDAccountName")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("DDAccountName_ToolTip", "Enter DDAccount Name")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Bank account number for the direct debit, with an 8-character limit declared in the
    ''' attribute; the setter stores the string as given, with no format checking.
    ''' </summary>
    <VSEditor("tblDebtor", "DDAccountNo", MaxLength:=8)>
    Public Property DDAccountNo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDAccountNo Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.DDAccountNo
            End If

            If LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of String)("DDAccountNo")
            End If

            Return Nothing
        End Get
        Set(ByVal value As String)
            ' Drops a Nothing value before anything else runs, so neither the notification nor
            ' PropertyModified fires in that case.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then

                Dim oV As String = ItemModel.DDAccountNo
                Dim bR As Boolean = ChangePropertyValue(ItemModel.DDAccountNo, value, "DDAccountNo")
                If bR Then
                    RaisePropertyChanged("DDAccountNo")
                End If
                PropertyModified("DDAccountNo", oV)
            End If
        End Set
    End Property


    Public ReadOnly Property DDAccountNo_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DDAccountNo", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DDAccountNo", "DDAccount No")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DDAccountNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DDAccountNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' A blank account number hides the field in ViewMode 0; in any other mode
                        ' it is always shown unless user code says Hide.
                        If Me.DDAccountNo = "" Then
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

    Public ReadOnly Property DDAccountNo_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("DDAccountNo")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("DDAccountNo_ToolTip", "Enter DDAccount No")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' A user format hook can override the text; otherwise the amount is formatted as currency.
    ''' </summary>
    Public ReadOnly Property DDAmount_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("DDAmount", sFormatted) = False Then
                ' String.Format with no provider uses the current culture for the currency symbol
                ' and decimals. For example, 12.5 under en-GB gives £12.50, and 0 gives £0.00
                ' rather than an empty string.
                sFormatted = String.Format("{0:c}", Me.DDAmount)
            End If
            Return sFormatted
        End Get
    End Property

    <VSEditor("tblDebtor", "DDAmount")>
    Public Property DDAmount As Decimal
        Get
            ' The design-mode placeholder is 1 rather than 0, so that under the mode-0 rule below
            ' the field counts as having a value.
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.DDAmount
            End If

            If LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Decimal)("DDAmount")
            End If

            ' In a Decimal property, Nothing converts to 0, so "no source" cannot be told apart
            ' from a stored zero.
            Return Nothing
        End Get
        Set(ByVal value As Decimal)

            ' There is no Nothing guard here because a Decimal cannot be Nothing; every
            ' assignment, including 0, reaches ChangePropertyValue.
            If ItemModel IsNot Nothing Then

                Dim oV As Decimal = ItemModel.DDAmount
                Dim bR As Boolean = ChangePropertyValue(ItemModel.DDAmount, value, "DDAmount")
                If bR Then
                    RaisePropertyChanged("DDAmount")
                    ' The formatted text depends on DDAmount, so it is re-notified together with
                    ' the value for bindings to refresh the currency string.
                    RaisePropertyChanged("DDAmount_Formatted")
                End If
                PropertyModified("DDAmount", oV)
            End If
        End Set
    End Property

    Public ReadOnly Property DDAmount_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DDAmount", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DDAmount", "DDAmount")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DDAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DDAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' Only exactly 0 hides the amount in ViewMode 0; a negative amount such as
                        ' -5 is non-zero and stays visible.
                        If Me.DDAmount = 0 Then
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

    Public ReadOnly Property DDAmount_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("DDAmount")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("DDAmount_ToolTip", "Enter DDAmount")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Gives an empty string when there is no date and no user format, so an unset date shows blank
    ''' instead of a default date.
    ''' </summary>
    Public ReadOnly Property DDNextPaymentDate_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("DDNextPaymentDate", sFormatted) = False Then
                If Me.DDNextPaymentDate.HasValue Then
                    ' The dd-MMM-yy pattern uses the UI culture for the month abbreviation, so the
                    ' same date shows a different month name under another UI language.
                    sFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DDNextPaymentDate)
                End If
            End If
            Return sFormatted
        End Get
    End Property

    <VSEditor("tblDebtor", "DDNextPaymentDate")>
    Public Property DDNextPaymentDate As Date?
        Get
            ' Design mode returns a fixed placeholder date, so the mode-0 visibility rule treats
            ' the field as filled.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' The model value is returned only when it has a date; an empty model date falls
                ' through to the lookup view model, so a lookup date can appear even while
                ' ItemModel holds none.
                If ItemModel.DDNextPaymentDate.HasValue Then
                    Return ItemModel.DDNextPaymentDate
                End If
            End If

            If LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Date?)("DDNextPaymentDate")
            End If

            Return Nothing
        End Get
        Set(ByVal value As Date?)

            ' Unlike the string setters, Nothing is accepted here and clears the date.
            If ItemModel IsNot Nothing Then

                Dim oV As Date? = ItemModel.DDNextPaymentDate
                Dim bR As Boolean = ChangePropertyValue(ItemModel.DDNextPaymentDate, value, "DDNextPaymentDate")
                If bR Then
                    RaisePropertyChanged("DDNextPaymentDate")
                    RaisePropertyChanged("DDNextPaymentDate_Formatted")
                    ' Visibility is re-notified because in ViewMode 0 it depends on whether the
                    ' date has a value.
                    RaisePropertyChanged("DDNextPaymentDate_Visible")
                End If
                PropertyModified("DDNextPaymentDate", oV)
            End If
        End Set
    End Property

    Public ReadOnly Property DDNextPaymentDate_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DDNextPaymentDate", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DDNextPaymentDate", "DDNext Payment Date")
            End If
            Return dsc
        End Get
    End Property

    ''' <summary>
    ''' Backs a tick box: ticked means a date is present, so the getter reflects both a model date
    ''' and a lookup fallback date.
    ''' </summary>
    Public Property DDNextPaymentDate_IsChecked As Boolean
        Get
            Return Me.DDNextPaymentDate.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.DDNextPaymentDate.HasValue
            ' Ticking sets today's date with the time cut off, and unticking clears it. Ticking an
            ' already-ticked box replaces the existing date with today's date.
            Me.DDNextPaymentDate = If(value, Date.Now.Date, New Date?)
            ' These notifications fire even when the date setter changed nothing, for example when
            ' ItemModel is Nothing.
            RaisePropertyChanged("DDNextPaymentDate_IsChecked")
            RaisePropertyChanged("DDNextPaymentDate_Visible")
            ' Records the change to the tick state as its own entry, using the old Boolean, in
            ' addition to the entry the date setter records for the date itself.
            Me.PropertyModified("DDNextPaymentDate_IsChecked", originalValue)
        End Set
    End Property


    Public ReadOnly Property DDNextPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DDNextPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' A missing date hides the field in ViewMode 0, and the tick box above is
                        ' the only way these properties supply a date from a blank state.
                        If Me.DDNextPaymentDate.HasValue = False Then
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

    Public ReadOnly Property DDNextPaymentDate_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("DDNextPaymentDate")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("DDNextPaymentDate_ToolTip", "Enter DDNext Payment Date")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Direct-debit reference, limited to 50 characters in the attribute; it follows the same
    ''' string pattern as AccountNo, including the Nothing guard.
    ''' </summary>
    <VSEditor("tblDebtor", "DDRef", MaxLength:=50)>
    Public Property DDRef As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDRef Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.DDRef
            End If

            If LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of String)("DDRef")
            End If

            Return Nothing
        End Get
        Set(ByVal value As String)
            ' A Nothing value is ignored here as well; clearing the reference takes an empty
            ' string.
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then

                Dim oV As String = ItemModel.DDRef
                Dim bR As Boolean = ChangePropertyValue(ItemModel.DDRef, value, "DDRef")
                If bR Then
                    RaisePropertyChanged("DDRef")
                End If
                PropertyModified("DDRef", oV)
            End If
        End Set
    End Property


    Public ReadOnly Property DDRef_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DDRef", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DDRef", "DDRef")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DDRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DDRef")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' An empty reference in ViewMode 0 hides the row; any non-empty text, even
                        ' a single space, keeps it visible.
                        If Me.DDRef = "" Then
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

    Public ReadOnly Property DDRef_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("DDRef")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("DDRef_ToolTip", "Enter DDRef")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Sort code as free text with an 8-character limit in the attribute; nothing in the setter
    ''' checks digits or separators.
    ''' </summary>
    <VSEditor("tblDebtor", "DDSortCode", MaxLength:=8)>
    Public Property DDSortCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DDSortCode Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.DDSortCode
            End If

            If LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of String)("DDSortCode")
            End If

            Return Nothing
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then

                Dim oV As String = ItemModel.DDSortCode
                Dim bR As Boolean = ChangePropertyValue(ItemModel.DDSortCode, value, "DDSortCode")
                If bR Then
                    RaisePropertyChanged("DDSortCode")
                End If
                PropertyModified("DDSortCode", oV)
            End If
        End Set
    End Property


    Public ReadOnly Property DDSortCode_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DDSortCode", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DDSortCode", "DDSort Code")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DDSortCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DDSortCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        If Me.DDSortCode = "" Then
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

    Public ReadOnly Property DDSortCode_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("DDSortCode")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("DDSortCode_ToolTip", "Enter DDSort Code")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same formatting as DDNextPaymentDate: empty when there is no date, otherwise dd-MMM-yy in
    ''' the UI culture.
    ''' </summary>
    Public ReadOnly Property DDStartDate_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("DDStartDate", sFormatted) = False Then
                If Me.DDStartDate.HasValue Then
                    sFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DDStartDate)
                End If
            End If
            Return sFormatted
        End Get
    End Property

    <VSEditor("tblDebtor", "DDStartDate")>
    Public Property DDStartDate As Date?
        Get
            ' Design mode shows the placeholder date, so the start-date field appears filled in
            ' the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' An empty model start date defers to the lookup view model instead of returning
                ' Nothing straight away.
                If ItemModel.DDStartDate.HasValue Then
                    Return ItemModel.DDStartDate
                End If
            End If

            If LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Date?)("DDStartDate")
            End If

            Return Nothing
        End Get
        Set(ByVal value As Date?)

            ' The write goes only to ItemModel, so with only a lookup row attached the assignment
            ' has no effect.
            If ItemModel IsNot Nothing Then

                Dim oV As Date? = ItemModel.DDStartDate
                Dim bR As Boolean = ChangePropertyValue(ItemModel.DDStartDate, value, "DDStartDate")
                If bR Then
                    RaisePropertyChanged("DDStartDate")
                    RaisePropertyChanged("DDStartDate_Formatted")
                    ' Re-notifies visibility because the mode-0 rule hides this field when the
                    ' date is empty.
                    RaisePropertyChanged("DDStartDate_Visible")
                End If
                PropertyModified("DDStartDate", oV)
            End If
        End Set
    End Property

    Public ReadOnly Property DDStartDate_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DDStartDate", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DDStartDate", "DDStart Date")
            End If
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' The tick box for the start date, working as DDNextPaymentDate_IsChecked does. Ticking stamps
    ''' today's date; unticking writes Nothing through the DDStartDate setter.
    ''' </summary>
    Public Property DDStartDate_IsChecked As Boolean
        Get
            Return Me.DDStartDate.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.DDStartDate.HasValue
            ' Goes through the DDStartDate property instead of ItemModel, so the date's own
            ' notifications and PropertyModified entry also run.
            Me.DDStartDate = If(value, Date.Now.Date, New Date?)
            RaisePropertyChanged("DDStartDate_IsChecked")
            RaisePropertyChanged("DDStartDate_Visible")
            Me.PropertyModified("DDStartDate_IsChecked", originalValue)
        End Set
    End Property


    Public ReadOnly Property DDStartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DDStartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' In ViewMode 0 the start date is hidden until a date exists, for example
                        ' after the tick box is set.
                        If Me.DDStartDate.HasValue = False Then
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

    Public ReadOnly Property DDStartDate_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("DDStartDate")
            If sToolTip = "" Then
                ' The default tooltip tells the user to tick the box first, which fits the setter
                ' that stamps today's date when the box is ticked.
                sToolTip = XperiosLanguage.GetLanguageString("DDStartDate_ToolTip", "Tick and enter the date this debtor agreed to pay by Direct Debit")
            End If
            Return sToolTip
        End Get
    End Property

    ''' <summary>
    ''' A user format hook takes precedence; otherwise the submitted amount is shown as
    ''' current-culture currency, so zero shows as a currency zero, not blank.
    ''' </summary>
    Public ReadOnly Property DDSubmittedAmount_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("DDSubmittedAmount", sFormatted) = False Then
                ' Formats the value read through the property, so with no ItemModel it shows the
                ' lookup amount, or 0 when there is no source.
                sFormatted = String.Format("{0:c}", Me.DDSubmittedAmount)
            End If
            Return sFormatted
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSubmittedAmount")>
    Public Property DDSubmittedAmount As Decimal
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then
                Return ItemModel.DDSubmittedAmount
            End If

            If LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Decimal)("DDSubmittedAmount")
            End If

            ' With no model and no lookup row, Nothing becomes Decimal 0, which the mode-0
            ' visibility rule then hides.
            Return Nothing
        End Get
        Set(ByVal value As Decimal)

            If ItemModel IsNot Nothing Then

                Dim oV As Decimal = ItemModel.DDSubmittedAmount
                Dim bR As Boolean = ChangePropertyValue(ItemModel.DDSubmittedAmount, value, "DDSubmittedAmount")
                If bR Then
                    RaisePropertyChanged("DDSubmittedAmount")
                    ' The formatted currency string is re-notified together with the amount so
                    ' both bindings stay in step.
                    RaisePropertyChanged("DDSubmittedAmount_Formatted")
                End If
                PropertyModified("DDSubmittedAmount", oV)
            End If
        End Set
    End Property

    Public ReadOnly Property DDSubmittedAmount_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DDSubmittedAmount", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DDSubmittedAmount", "DDSubmitted Amount")
            End If
            Return dsc
        End Get
    End Property

    Public ReadOnly Property DDSubmittedAmount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DDSubmittedAmount")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = 0 Then
                        ' A submitted amount of exactly 0 hides the field in ViewMode 0; any other
                        ' value, positive or negative, shows it.
                        If Me.DDSubmittedAmount = 0 Then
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

    Public ReadOnly Property DDSubmittedAmount_ToolTip As String
        Get
            Dim sToolTip As String = UserDefinedToolTip("DDSubmittedAmount")
            If sToolTip = "" Then
                sToolTip = XperiosLanguage.GetLanguageString("DDSubmittedAmount_ToolTip", "Enter DDSubmitted Amount")
            End If
            Return sToolTip
        End Get
    End Property

    Public ReadOnly Property DDSubmittedDate_Formatted As String
        Get
            Dim sFormatted As String = ""
            If UserGetFormattedValue("DDSubmittedDate", sFormatted) = False Then
                If Me.DDSubmittedDate.HasValue Then
                    ' Empty when there is no submitted date; otherwise dd-MMM-yy formatted with
                    ' the current UI culture.
                    sFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DDSubmittedDate)
                End If
            End If
            Return sFormatted
        End Get
    End Property

    <VSEditor("tblDebtor", "DDSubmittedDate")>
    Public Property DDSubmittedDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then
                ' An empty model submitted date defers to the lookup view model, just as the other
                ' date properties do.
                If ItemModel.DDSubmittedDate.HasValue Then
                    Return ItemModel.DDSubmittedDate
                End If
            End If

            If LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Date?)("DDSubmittedDate")
            End If

            Return Nothing
        End Get
        Set(ByVal value As Date?)

            ' Accepts Nothing to clear the submitted date; a write without an ItemModel has no
            ' effect.
            If ItemModel IsNot Nothing Then

                Dim oV As Date? = ItemModel.DDSubmittedDate
                Dim bR As Boolean = ChangePropertyValue(ItemModel.DDSubmittedDate, value, "DDSubmittedDate")
                If bR Then
                    RaisePropertyChanged("DDSubmittedDate")
                    RaisePropertyChanged("DDSubmittedDate_Formatted")
                    ' Visibility is re-notified because whether the date has a value controls the
                    ' mode-0 rule for this field.
                    RaisePropertyChanged("DDSubmittedDate_Visible")
                End If
                PropertyModified("DDSubmittedDate", oV)
            End If
        End Set
    End Property

    Public ReadOnly Property DDSubmittedDate_Label As String
        Get
            Dim dsc As String = ""
            If UserGetLabelDsc("DDSubmittedDate", dsc) = False Then
                dsc = XperiosLanguage.GetLanguageString("DDSubmittedDate", "DDSubmitted Date")
            End If
            Return dsc
        End Get
    End Property


    ''' <summary>
    ''' The tick state follows DDSubmittedDate.HasValue, so a date that comes from the lookup also
    ''' shows as ticked.
    ''' </summary>
    Public Property DDSubmittedDate_IsChecked As Boolean
        Get
            Return Me.DDSubmittedDate.HasValue
        End Get
        Set(value As Boolean)
            Dim originalValue As Boolean = Me.DDSubmittedDate.HasValue
            ' Ticking sets today's date with no time, and unticking clears the date through the
            ' DDSubmittedDate setter.
            Me.DDSubmittedDate = If(value, Date.Now.Date, New Date?)
            RaisePropertyChanged("DDSubmittedDate_IsChecked")
            RaisePropertyChanged("DDSubmittedDate_Visible")
            ' Records the old tick state as its own modification, separate from the entry the date
            ' setter records.
            Me.PropertyModified("DDSubmittedDate_IsChecked", originalValue)
        End Set
    End Property


#End Region

End Class
