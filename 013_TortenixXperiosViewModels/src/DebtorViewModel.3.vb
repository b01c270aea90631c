' Exposes a debtor's last invoice, payment and reminder dates, its outstanding balance and its
' scheduled-payment amount to the UI, each with label, tooltip, visibility and formatted-text
' companions. Each field getter tries a fixed sample in design mode, then the loaded item model,
' then the attached lookup view model. Setters write only to the item model, raise change
' notifications for the field and its dependents, and then record the modification. The
' constructor wires the root, parent and optional contact view models before initialisation. That
' root is later asked for the shared activity, diary, ledger and plan collections, while lookup
' lists for selectable codes are held here and filtered per field on demand.
Imports System.Threading
Imports Tortenix.Xperios.Core

Partial Public Class DebtorViewModel
    Implements IContactTypeViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityClientViewModel

#Region "Properties"

#Region "Public Fields"

    ''' <summary>
    ''' The getter tries its sources in a fixed order: a fixed sample date in design mode, then a
    ''' loaded ItemModel, then LKDebtorViewModel read by column name, and Nothing when none of these
    ''' is present.
    ''' </summary>
    <VSEditor("tblDebtor", "LastInvoiceDate")>
    Public Property LastInvoiceDate As Date?
        Get
            ' Design mode returns a sample value so the field renders without any data loaded.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' Once an ItemModel exists its value wins even when it is empty: an unset date
                ' returns Nothing and never falls through to the lookup view model.
                If ItemModel.LastInvoiceDate.HasValue Then
                    Return ItemModel.LastInvoiceDate
                Else
                    Return Nothing
                End If
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Date?)("LastInvoiceDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Writes reach only the item model; with no ItemModel, as for lookup-only rows, the
            ' assignment is dropped and no change events fire.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue receives the model property, so the
                ' modification record still gets the value that was there before the write.
                Dim oldValue As Date? = ItemModel.LastInvoiceDate
                ' Dependent notifications go out only when ChangePropertyValue reports a change,
                ' because the formatted text and the View-mode visibility are both derived from
                ' this date.
                If ChangePropertyValue(Of Date?)(ItemModel.LastInvoiceDate, value, "LastInvoiceDate") Then
                    RaisePropertyChanged("LastInvoiceDate")
                    RaisePropertyChanged("LastInvoiceDate_Formatted")
                    RaisePropertyChanged("LastInvoiceDate_Visible")
                End If
                ' Runs whether or not the value changed, so assigning the same date again still
                ' makes a modification call carrying the unchanged old value.
                PropertyModified(Of Date?)("LastInvoiceDate", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A label from UserGetLabelDsc takes precedence; only when it returns False is the language
    ''' string keyed by the field name used, with the English wording also passed.
    ''' </summary>
    Public ReadOnly Property LastInvoiceDate_Label As String
        Get
            Dim tmpStr As String = ""
            If Not UserGetLabelDsc("LastInvoiceDate", tmpStr) Then
                tmpStr = XperiosLanguage.GetLanguageString("LastInvoiceDate", "Last Invoice Date")
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' Checkbox front end for the nullable date: the box is checked exactly when a date is present.
    ''' </summary>
    Public Property LastInvoiceDate_IsChecked As Boolean
        Get
            Return LastInvoiceDate.HasValue
        End Get
        Set(value As Boolean)
            ' Read before the assignment below, so PropertyModified receives the checked state as
            ' it was before the toggle.
            Dim oldValue As Boolean = LastInvoiceDate.HasValue
            ' Checking stamps today's date with the time part dropped and replaces any existing
            ' date, so unchecking and rechecking loses the original value. Both branches go
            ' through the LastInvoiceDate setter, which raises its own events.
            If value = True Then
                LastInvoiceDate = Now.Date
            Else
                LastInvoiceDate = Nothing
            End If
            ' Raised unconditionally, even when there is no ItemModel and the date setter
            ' therefore changed nothing.
            RaisePropertyChanged("LastInvoiceDate_IsChecked")
            RaisePropertyChanged("LastInvoiceDate_Visible")
            PropertyModified(Of Boolean)("LastInvoiceDate_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' A user visibility rule wins outright. With no rule, View mode hides the field when the date
    ''' is empty, and every other mode shows it so it can be entered. For example, ViewMode View
    ''' with an empty date gives False, while the same record in another mode gives True. Any other
    ''' enum value hides the field.
    ''' </summary>
    Public ReadOnly Property LastInvoiceDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastInvoiceDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not LastInvoiceDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' An empty string from UserDefinedToolTip means no override. VB's = treats Nothing as equal to
    ''' an empty string, so a Nothing result also falls back to the language string.
    ''' </summary>
    Public ReadOnly Property LastInvoiceDate_ToolTip As String
        Get
            Dim tmpStr As String = UserDefinedToolTip("LastInvoiceDate")
            If tmpStr = "" Then
                tmpStr = XperiosLanguage.GetLanguageString("LastInvoiceDate_ToolTip", "Enter Last Invoice Date")
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' A user formatter wins when UserGetFormattedValue returns True. Otherwise a set date is
    ''' rendered in the UI culture as two-digit day, abbreviated month name and two-digit year, and
    ''' an empty date gives an empty string.
    ''' </summary>
    Public ReadOnly Property LastPaymentDate_Formatted As String
        Get
            Dim tmpStr As String = ""
            If Not UserGetFormattedValue("LastPaymentDate", tmpStr) Then
                If LastPaymentDate.HasValue Then
                    tmpStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastPaymentDate)
                End If
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' Uses the same read order as LastInvoiceDate: sample in design mode, then ItemModel, then the
    ''' lookup, then Nothing. Writes are likewise dropped when no ItemModel is loaded.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentDate")>
    Public Property LastPaymentDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LastPaymentDate.HasValue Then
                    Return ItemModel.LastPaymentDate
                Else
                    Return Nothing
                End If
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Date?)("LastPaymentDate")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.LastPaymentDate
                If ChangePropertyValue(Of Date?)(ItemModel.LastPaymentDate, value, "LastPaymentDate") Then
                    RaisePropertyChanged("LastPaymentDate")
                    RaisePropertyChanged("LastPaymentDate_Formatted")
                    RaisePropertyChanged("LastPaymentDate_Visible")
                End If
                PropertyModified(Of Date?)("LastPaymentDate", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastPaymentDate_Label As String
        Get
            Dim tmpStr As String = ""
            If Not UserGetLabelDsc("LastPaymentDate", tmpStr) Then
                tmpStr = XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' Unchecked means no payment date. Checking stamps today's date over any existing payment
    ''' date.
    ''' </summary>
    Public Property LastPaymentDate_IsChecked As Boolean
        Get
            Return LastPaymentDate.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = LastPaymentDate.HasValue
            If value = True Then
                LastPaymentDate = Now.Date
            Else
                LastPaymentDate = Nothing
            End If
            RaisePropertyChanged("LastPaymentDate_IsChecked")
            RaisePropertyChanged("LastPaymentDate_Visible")
            PropertyModified(Of Boolean)("LastPaymentDate_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' In View mode an empty payment date hides the field; in other modes it stays visible so a
    ''' date can be entered.
    ''' </summary>
    Public ReadOnly Property LastPaymentDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastPaymentDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not LastPaymentDate.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LastPaymentDate_ToolTip As String
        Get
            Dim tmpStr As String = UserDefinedToolTip("LastPaymentDate")
            If tmpStr = "" Then
                tmpStr = XperiosLanguage.GetLanguageString("LastPaymentDate_ToolTip", "Enter Last Payment Date")
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' Rendered like the payment date: a user formatter first, then the dd-MMM-yy pattern in the UI
    ''' culture, and an empty string when no reminder is set.
    ''' </summary>
    Public ReadOnly Property LastPaymentReminder_Formatted As String
        Get
            Dim tmpStr As String = ""
            If Not UserGetFormattedValue("LastPaymentReminder", tmpStr) Then
                If LastPaymentReminder.HasValue Then
                    tmpStr = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LastPaymentReminder)
                End If
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' Same source order and write rules as the other date fields; with an ItemModel loaded, an
    ''' empty reminder stays empty and the lookup is not consulted.
    ''' </summary>
    <VSEditor("tblDebtor", "LastPaymentReminder")>
    Public Property LastPaymentReminder As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.LastPaymentReminder.HasValue Then
                    Return ItemModel.LastPaymentReminder
                Else
                    Return Nothing
                End If
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Date?)("LastPaymentReminder")
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Date? = ItemModel.LastPaymentReminder
                If ChangePropertyValue(Of Date?)(ItemModel.LastPaymentReminder, value, "LastPaymentReminder") Then
                    RaisePropertyChanged("LastPaymentReminder")
                    RaisePropertyChanged("LastPaymentReminder_Formatted")
                    RaisePropertyChanged("LastPaymentReminder_Visible")
                End If
                PropertyModified(Of Date?)("LastPaymentReminder", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property LastPaymentReminder_Label As String
        Get
            Dim tmpStr As String = ""
            If Not UserGetLabelDsc("LastPaymentReminder", tmpStr) Then
                tmpStr = XperiosLanguage.GetLanguageString("LastPaymentReminder", "Last Payment Reminder")
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' Checking records today's date as the reminder date, with no time part; unchecking clears it
    ''' through the LastPaymentReminder setter.
    ''' </summary>
    Public Property LastPaymentReminder_IsChecked As Boolean
        Get
            Return LastPaymentReminder.HasValue
        End Get
        Set(value As Boolean)
            Dim oldValue As Boolean = LastPaymentReminder.HasValue
            If value = True Then
                LastPaymentReminder = Now.Date
            Else
                LastPaymentReminder = Nothing
            End If
            RaisePropertyChanged("LastPaymentReminder_IsChecked")
            RaisePropertyChanged("LastPaymentReminder_Visible")
            PropertyModified(Of Boolean)("LastPaymentReminder_IsChecked", oldValue, True)
        End Set
    End Property
    ''' <summary>
    ''' Visibility follows the date-field rule: a user rule first, then hidden in View mode only
    ''' when no reminder date exists.
    ''' </summary>
    Public ReadOnly Property LastPaymentReminder_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastPaymentReminder")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not LastPaymentReminder.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LastPaymentReminder_ToolTip As String
        Get
            Dim tmpStr As String = UserDefinedToolTip("LastPaymentReminder")
            If tmpStr = "" Then
                tmpStr = XperiosLanguage.GetLanguageString("LastPaymentReminder_ToolTip", "Enter Last Payment Reminder")
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' The {0:c} specifier has no provider here, so the amount follows the thread's CurrentCulture
    ''' rather than the CurrentUICulture used for the dates. For example, 1234.5 renders as
    ''' £1,234.50 under en-GB and $1,234.50 under en-US. A user formatter overrides both.
    ''' </summary>
    Public ReadOnly Property OutstandingBalance_Formatted As String
        Get
            Dim tmpStr As String = ""
            If Not UserGetFormattedValue("OutstandingBalance", tmpStr) Then
                tmpStr = String.Format("{0:c}", OutstandingBalance)
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable amount: design mode shows 1, and with neither an ItemModel nor a lookup the
    ''' value is 0, which cannot be told apart from a real zero balance.
    ''' </summary>
    <VSEditor("tblDebtor", "OutstandingBalance")>
    Public Property OutstandingBalance As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.OutstandingBalance
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Decimal)("OutstandingBalance")
            Else
                Return 0
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.OutstandingBalance
                ' Amounts have no IsChecked companion; a real change notifies the value and its
                ' formatted text.
                If ChangePropertyValue(Of Decimal)(ItemModel.OutstandingBalance, value, "OutstandingBalance") Then
                    RaisePropertyChanged("OutstandingBalance")
                    RaisePropertyChanged("OutstandingBalance_Formatted")
                End If
                PropertyModified(Of Decimal)("OutstandingBalance", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property OutstandingBalance_Label As String
        Get
            Dim tmpStr As String = ""
            If Not UserGetLabelDsc("OutstandingBalance", tmpStr) Then
                tmpStr = XperiosLanguage.GetLanguageString("OutstandingBalance", "Outstanding Balance")
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' For amounts, zero plays the role of an empty date. In View mode a balance of exactly 0 hides
    ''' the field, so 0.00 is hidden while 0.01 or -5 are shown.
    ''' </summary>
    Public ReadOnly Property OutstandingBalance_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OutstandingBalance")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If OutstandingBalance = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property OutstandingBalance_ToolTip As String
        Get
            Dim tmpStr As String = UserDefinedToolTip("OutstandingBalance")
            If tmpStr = "" Then
                tmpStr = XperiosLanguage.GetLanguageString("OutstandingBalance_ToolTip", "Enter Outstanding Balance")
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' Currency text follows the thread's CurrentCulture unless a user formatter supplies the text.
    ''' </summary>
    Public ReadOnly Property ScheduledPayments_Formatted As String
        Get
            Dim tmpStr As String = ""
            If Not UserGetFormattedValue("ScheduledPayments", tmpStr) Then
                tmpStr = String.Format("{0:c}", ScheduledPayments)
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' Reads and writes like OutstandingBalance, including 0 when no source is attached and 1 in
    ''' design mode.
    ''' </summary>
    <VSEditor("tblDebtor", "ScheduledPayments")>
    Public Property ScheduledPayments As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                Return ItemModel.ScheduledPayments
            ElseIf LKDebtorViewModel IsNot Nothing Then
                Return LKDebtorViewModel.GetValue(Of Decimal)("ScheduledPayments")
            Else
                Return 0
            End If
        End Get
        Set(value As Decimal)
            If ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = ItemModel.ScheduledPayments
                If ChangePropertyValue(Of Decimal)(ItemModel.ScheduledPayments, value, "ScheduledPayments") Then
                    RaisePropertyChanged("ScheduledPayments")
                    RaisePropertyChanged("ScheduledPayments_Formatted")
                End If
                PropertyModified(Of Decimal)("ScheduledPayments", oldValue, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ScheduledPayments_Label As String
        Get
            Dim tmpStr As String = ""
            If Not UserGetLabelDsc("ScheduledPayments", tmpStr) Then
                tmpStr = XperiosLanguage.GetLanguageString("ScheduledPayments", "Scheduled Payments")
            End If
            Return tmpStr
        End Get
    End Property
    Public ReadOnly Property ScheduledPayments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ScheduledPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Scheduled payments of exactly 0 hide the field in View mode, matching
                        ' the balance rule.
                        If ScheduledPayments = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ScheduledPayments_ToolTip As String
        Get
            Dim tmpStr As String = UserDefinedToolTip("ScheduledPayments")
            If tmpStr = "" Then
                tmpStr = XperiosLanguage.GetLanguageString("ScheduledPayments_ToolTip", "Enter Scheduled Payments")
            End If
            Return tmpStr
        End Get
    End Property

#End Region 'Public Fields

    ''' <summary>
    ''' Assigned by the constructor when IncludeContact is True. DisplayName reads its ContactName
    ''' when no lookup view model is attached.
    ''' </summary>
    Public Property ContactViewModel As ContactViewModel
        Get
            Return _ContactViewModel
        End Get
        Set(value As ContactViewModel)
            _ContactViewModel = value
        End Set
    End Property
    ''' <summary>
    ''' Picks an abbreviation in order: AB in design mode, then any value from GetAbbrv, then,
    ''' without a lookup view model, one derived from DisplayName by CoreFunctions.GetAbbreviation,
    ''' and otherwise the lookup's own AbbrvDsc. Only an empty GetAbbrv result triggers the
    ''' fallbacks.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            Else
                Dim tmpStr As String = GetAbbrv()
                If tmpStr = "" Then
                    If LKViewModel Is Nothing Then
                        tmpStr = CoreFunctions.GetAbbreviation(DisplayName)
                    Else
                        tmpStr = LKViewModel.AbbrvDsc
                    End If
                End If
                Return tmpStr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Resolves the name in order: GetDisplayName, then the contact's name, then a placeholder for
    ''' a newly added record that has no name yet; when a lookup view model is attached, its
    ''' DisplayName replaces the contact steps. For example, a freshly added debtor with no contact
    ''' name shows Adding New Record.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim tmpStr As String = GetDisplayName()
            If tmpStr = "" Then
                If LKViewModel Is Nothing Then
                    ' Reads ContactViewModel whenever no lookup view model is attached. The
                    ' constructor only creates it when IncludeContact is True and the
                    ' parameterless constructor never does; a missing ContactViewModel or
                    ' ContactName is turned into an empty string.
                    tmpStr = If(ContactViewModel?.ContactName, "")
                    If tmpStr = "" AndAlso ItemModel IsNot Nothing AndAlso ItemModel.IsAdded() Then
                        tmpStr = "Adding New Record"
                    End If
                Else
                    tmpStr = LKViewModel.DisplayName
                End If
            End If
            Return tmpStr
        End Get
    End Property
    ''' <summary>
    ''' A stored flag only; changing it after construction neither creates nor removes
    ''' ContactViewModel.
    ''' </summary>
    Public Property IncludeContact As Boolean
        Get
            Return _IncludeContact
        End Get
        Set(value As Boolean)
            _IncludeContact = value
        End Set
    End Property
    ''' <summary>
    ''' Returns LKViewModel typed as LKDebtorViewModel, which the field getters use as their
    ''' fallback source when no ItemModel is loaded.
    ''' </summary>
    ReadOnly Property LKDebtorViewModel As LKDebtorViewModel
        Get
            Return LKViewModel
        End Get
    End Property
    ''' <summary>
    ''' Assigned only through SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As DebtorViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As DebtorViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

#End Region 'Properties

#Region "Constructors"

    ''' <summary>
    ''' Leaves IncludeContact False and ContactViewModel Nothing and runs no initialisation, so
    ''' DisplayName falls back to the empty-contact path.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Root, parent, complex flag and IncludeContact are set before InitialiseViewModel runs, so it
    ''' sees the full wiring. ComplexViewModel defaults to True when omitted.
    ''' </summary>
    Public Sub New(IncludeContact As Boolean, RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.IncludeContact = IncludeContact
        ' The contact view model is created only here, with the same root, parent and complex flag
        ' as the debtor.
        If IncludeContact = True Then
            ContactViewModel = New ContactViewModel(RootViewModel, ParentViewModel, ComplexViewModel)

        End If
        InitialiseViewModel()

    End Sub

    ''' <summary>
    ''' Debtors have no lookup values to resolve here, so this simply reports success.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' DirectCast throws InvalidCastException for anything other than a DebtorViewModel; Nothing
    ''' passes through and clears the reference.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = DirectCast(ParentExtractViewModel, DebtorViewModel)

    End Sub

    ''' <summary>
    ''' No dependency lists are kept by this view model, so there is nothing to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

    End Sub

    ''' <summary>
    ''' The incoming record ID is stored through the Debtor property.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Debtor = ID

    End Sub

#End Region 'Constructors

#Region "ExamBoard"

    ''' <summary>
    ''' List is a reference type, so the assigned list instance itself is held, and later changes to
    ''' that list are seen by AvailableExamBoardLK.
    ''' </summary>
    Public Property ExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            Return _ExamBoardLK
        End Get
        Set(value As List(Of LKExamBoardViewModel))
            _ExamBoardLK = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the list filtered by FilterLookup for the ExamBoard field, or Nothing when no list
    ''' has been assigned, so bindings must cope with Nothing as well as an empty list. Each lookup
    ''' region below repeats this pattern, keyed by its own field name.
    ''' </summary>
    Public ReadOnly Property AvailableExamBoardLK As List(Of LKExamBoardViewModel)
        Get
            If ExamBoardLK IsNot Nothing Then Return FilterLookup(Of LKExamBoardViewModel)("ExamBoard", ExamBoardLK)
            Return Nothing
        End Get
    End Property

#End Region 'ExamBoard

#Region "LeaveReason"

    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            Return _LeaveReasonLK
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            _LeaveReasonLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If LeaveReasonLK IsNot Nothing Then Return FilterLookup(Of LKLeaveReasonViewModel)("LeaveReason", LeaveReasonLK)
            Return Nothing
        End Get
    End Property

#End Region 'LeaveReason

#Region "DiscountCode"

    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            Return _DiscountCodeLK
        End Get
        Set(value As List(Of LKDiscountCodeViewModel))
            _DiscountCodeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)
        Get
            If DiscountCodeLK IsNot Nothing Then Return FilterLookup(Of LKDiscountCodeViewModel)("DiscountCode", DiscountCodeLK)
            Return Nothing
        End Get
    End Property

#End Region 'DiscountCode

#Region "LearningDuration"

    Public Property LearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            Return _LearningDurationLK
        End Get
        Set(value As List(Of LKLearningDurationViewModel))
            _LearningDurationLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableLearningDurationLK As List(Of LKLearningDurationViewModel)
        Get
            ' As with the other lookups, an unassigned LearningDurationLK yields Nothing rather
            ' than an empty list.
            If LearningDurationLK IsNot Nothing Then Return FilterLookup(Of LKLearningDurationViewModel)("LearningDuration", LearningDurationLK)
            Return Nothing
        End Get
    End Property

#End Region 'LearningDuration

#Region "Genre"

    Public Property GenreLK As List(Of LKGenreViewModel)
        Get
            Return _GenreLK
        End Get
        Set(value As List(Of LKGenreViewModel))
            _GenreLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableGenreLK As List(Of LKGenreViewModel)
        Get
            If GenreLK IsNot Nothing Then Return FilterLookup(Of LKGenreViewModel)("Genre", GenreLK)
            Return Nothing
        End Get
    End Property

#End Region 'Genre

#Region "Subject"

    Public Property SubjectLK As List(Of LKSubjectViewModel)
        Get
            Return _SubjectLK
        End Get
        Set(value As List(Of LKSubjectViewModel))
            _SubjectLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableSubjectLK As List(Of LKSubjectViewModel)
        Get
            If SubjectLK IsNot Nothing Then Return FilterLookup(Of LKSubjectViewModel)("Subject", SubjectLK)
            Return Nothing
        End Get
    End Property

#End Region 'Subject

#Region "LedgerCode"

    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            Return _LedgerCodeLK
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            _LedgerCodeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If LedgerCodeLK IsNot Nothing Then Return FilterLookup(Of LKLedgerCodeViewModel)("LedgerCode", LedgerCodeLK)
            Return Nothing
        End Get
    End Property

#End Region 'LedgerCode

#Region "VATCode"

    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            Return _VATCodeLK
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            _VATCodeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            ' VATCode choices come from FilterLookup applied to VATCodeLK under the VATCode field
            ' name.
            If VATCodeLK IsNot Nothing Then Return FilterLookup(Of LKVATCodeViewModel)("VATCode", VATCodeLK)
            Return Nothing
        End Get
    End Property

#End Region 'VATCode

#Region "ServiceType"

    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            Return _ServiceTypeLK
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            _ServiceTypeLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If ServiceTypeLK IsNot Nothing Then Return FilterLookup(Of LKServiceTypeViewModel)("ServiceType", ServiceTypeLK)
            Return Nothing
        End Get
    End Property

#End Region 'ServiceType

#Region "EthnicGroup"

    Public Property EthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            Return _EthnicGroupLK
        End Get
        Set(value As List(Of LKEthnicGroupViewModel))
            _EthnicGroupLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableEthnicGroupLK As List(Of LKEthnicGroupViewModel)
        Get
            If EthnicGroupLK IsNot Nothing Then Return FilterLookup(Of LKEthnicGroupViewModel)("EthnicGroup", EthnicGroupLK)
            Return Nothing
        End Get
    End Property

#End Region 'EthnicGroup

#Region "Bursary"

    Public Property BursaryLK As List(Of LKBursaryViewModel)
        Get
            Return _BursaryLK
        End Get
        Set(value As List(Of LKBursaryViewModel))
            _BursaryLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)
        Get
            ' Bursary choices follow the same pattern: Nothing until BursaryLK is set, then the
            ' filtered result.
            If BursaryLK IsNot Nothing Then Return FilterLookup(Of LKBursaryViewModel)("Bursary", BursaryLK)
            Return Nothing
        End Get
    End Property

#End Region 'Bursary

#Region "Collections"

    ''' <summary>
    ''' The collection is not stored here; it is fetched from the root view model, which must
    ''' implement IActivityServiceViewModel. With no root, RootViewModel?.GetType() gives Nothing
    ''' and IsAssignableFrom(Nothing) is False, so a missing root also takes the error path. That
    ''' path shows an error message and returns Nothing, so callers must check the result.
    ''' </summary>
    Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection

            Else
                BaseViewModel.DisplayErrorMessage("Ref to ContactLedgerViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same root lookup, exposed as the IActivityClientViewModel member so activity code
    ''' can reach the diary collection through the debtor.
    ''' </summary>
    Public ReadOnly Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityClientViewModel.DiaryViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).DiaryViewModelCollection

            Else
                BaseViewModel.DisplayErrorMessage("Ref to DiaryViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Also an IActivityClientViewModel member and resolved from the root in the same way; on
    ''' failure it returns Nothing after the error message.
    ''' </summary>
    Public ReadOnly Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityClientViewModel.ContactActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).ContactActivityViewModelCollection

            Else
                BaseViewModel.DisplayErrorMessage("Ref to ContactActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns whatever the root exposes, and no copy is kept here, so the result follows any
    ''' replacement of RootViewModel.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection

            Else
                BaseViewModel.DisplayErrorMessage("Ref to ActivityPlanViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same root check and error path as the collections above.
    ''' </summary>
    Public ReadOnly Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType()) Then
                Return DirectCast(RootViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection

            Else
                BaseViewModel.DisplayErrorMessage("Ref to PupilActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

#End Region 'Collections

End Class
