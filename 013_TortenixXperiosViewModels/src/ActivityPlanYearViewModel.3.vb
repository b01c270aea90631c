' Exposes the term 2 to term 4 cost, invoiced amount, session count and start date values of an
' activity plan year as bindable properties, each with label, visibility and tooltip companions
' (the last field has a label only). Every value getter reads the loaded ItemModel first, then
' falls back to the LKActivityPlanYearViewModel lookup by column name, and returns a fixed sample
' while Bootstrapper reports design mode. Every setter writes only to ItemModel, raises change
' notifications when ChangePropertyValue reports a change, then marks the row, parent collection
' and view model as modified and reports the old value to PropertyModified. Label, formatted text,
' visibility and tooltip each ask a user hook first (UserGetLabelDsc, UserGetFormattedValue,
' UserCodeCheckVisibility, UserDefinedToolTip) and only use built-in defaults when the hook does
' not supply an answer. Date fields add an IsChecked switch that sets or clears the nullable date
' through the date setter.
Imports Tortenix.Xperios.Core

Partial Public Class ActivityPlanYearViewModel

#Region "Properties"

#Region "Term2Cost"
    ''' <summary>
    ''' Reads prefer the loaded row (ItemModel) and fall back to the LKActivityPlanYearViewModel
    ''' lookup, which is keyed by the string "Term2Cost", so that string must match the name the
    ''' lookup knows. The VSEditor attribute tags the property with the same table and column
    ''' strings.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2Cost")>
    Public Property Term2Cost As Decimal
        Get
            ' Design mode returns a fixed 1 before ItemModel or the lookup is touched, so a
            ' designer surface gets a value without any data source being read.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Term2Cost
                Else
                    If Me.LKActivityPlanYearViewModel IsNot Nothing Then
                        Return Me.LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term2Cost")
                    Else
                        ' Nothing converted to Decimal is 0, so with neither source present the
                        ' property reads as zero, which the ViewMode visibility rule below treats
                        ' the same as a stored zero.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            ' Writes are dropped silently when there is no ItemModel; the lookup used as a read
            ' fallback is never written, so a value shown from the lookup cannot be changed
            ' through this setter.
            If Me.ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified at the end
                ' receives the pre-edit value rather than the new one.
                Dim oldValue As Decimal = Me.ItemModel.Term2Cost
                ' Notifications for the value and its formatted text are raised only when
                ' ChangePropertyValue returns True, but the dirty-marking steps after this block
                ' run on every assignment, including one that writes the same value again.
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Term2Cost, value, "Term2Cost") Then
                    RaisePropertyChanged("Term2Cost")
                    RaisePropertyChanged("Term2Cost_Formatted")
                End If
                ' Marks the row, then the parent collection, then this view model, so dirty checks
                ' at all three levels see the edit; ParentCollection is only touched while
                ' Attached is True.
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Runs last, after every modified flag is set, so anything PropertyModified
                ' triggers already sees the item as modified; the column name and old value
                ' identify the edit.
                Me.PropertyModified("Term2Cost", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' UserGetLabelDsc gets first say on the caption. Only when it returns False is the localized
    ''' string for key Term2Cost used, with "Term 2 Cost" as the default text; when it returns True,
    ''' tmp is returned as it stands after that call.
    ''' </summary>
    Public ReadOnly Property Term2Cost_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("Term2Cost", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Term2Cost", "Term 2 Cost")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' UserCodeCheckVisibility decides first: Hide and Show are final, Notspecified falls through
    ''' to the built-in rule, and any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property Term2Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Empty values are hidden only in ViewMode; in every other mode the field
                    ' shows. Example: in ViewMode a Term2Cost of 0 returns False and 12.50 returns
                    ' True; in any other mode both return True.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.Term2Cost = 0 Then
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
    ''' A non-empty tooltip from UserDefinedToolTip wins. VB string = treats Nothing as equal to "",
    ''' so a Nothing result also falls back to the localized Term2Cost_ToolTip text.
    ''' </summary>
    Public ReadOnly Property Term2Cost_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("Term2Cost")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("Term2Cost_ToolTip", "Enter Term 2 Cost")
            End If
            Return tmp
        End Get
    End Property

#End Region

#Region "Term2Invoiced"

    ''' <summary>
    ''' When UserGetFormattedValue returns False, {0:c} formats with the current thread culture's
    ''' currency settings, so 1234.5 renders as $1,234.50 under en-US and differently under other
    ''' cultures. When the hook returns True, the built-in format is skipped and tmp is returned as
    ''' the hook left it.
    ''' </summary>
    Public ReadOnly Property Term2Invoiced_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue("Term2Invoiced", tmp) = False Then
                tmp = String.Format("{0:c}", Me.Term2Invoiced)
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Same read order and write bookkeeping as Term2Cost; the setter also raises
    ''' Term2Invoiced_Formatted, because the currency text above is rebuilt from this value on each
    ''' read.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2Invoiced")>
    Public Property Term2Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Term2Invoiced
                Else
                    If Me.LKActivityPlanYearViewModel IsNot Nothing Then
                        Return Me.LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term2Invoiced")
                    Else
                        ' With no row and no lookup this reads as 0, the same as an amount that
                        ' was never invoiced.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = Me.ItemModel.Term2Invoiced
                ' The old amount captured just above goes to PropertyModified even when
                ' ChangePropertyValue returns False and no notification is raised.
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Term2Invoiced, value, "Term2Invoiced") Then
                    RaisePropertyChanged("Term2Invoiced")
                    RaisePropertyChanged("Term2Invoiced_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Term2Invoiced", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term2Invoiced_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("Term2Invoiced", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Term2Invoiced", "Term 2 Invoiced")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Same hook-first rule as Term2Cost_Visible, applied to the invoiced amount.
    ''' </summary>
    Public ReadOnly Property Term2Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' The test is exact equality with 0, so in ViewMode a negative amount such
                        ' as -5 stays visible and only a zero amount hides.
                        If Me.Term2Invoiced = 0 Then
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
    ''' Falls back to the localized Term2Invoiced_ToolTip key, with "Enter Term 2 Invoiced" as the
    ''' default text.
    ''' </summary>
    Public ReadOnly Property Term2Invoiced_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("Term2Invoiced")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("Term2Invoiced_ToolTip", "Enter Term 2 Invoiced")
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Term2Sessions"
    ''' <summary>
    ''' Integer counterpart of the decimal properties, with the same sources and bookkeeping; the
    ''' setter raises only the Term2Sessions name, with no _Formatted companion.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2Sessions")>
    Public Property Term2Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode shows 1 session, matching the sample value the decimal properties
                ' use.
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Term2Sessions
                Else
                    If Me.LKActivityPlanYearViewModel IsNot Nothing Then
                        Return Me.LKActivityPlanYearViewModel.GetValue(Of Integer)("Term2Sessions")
                    Else
                        ' Nothing converted to Integer is 0, so a missing row and a missing lookup
                        ' both read as zero sessions.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Integer = Me.ItemModel.Term2Sessions
                ' ChangePropertyValue is called with the Integer type argument here, so the
                ' comparison and assignment it makes use the Integer session count.
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.Term2Sessions, value, "Term2Sessions") Then
                    RaisePropertyChanged("Term2Sessions")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Term2Sessions", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term2Sessions_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("Term2Sessions", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Term2Sessions", "Term 2 Sessions")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property Term2Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In ViewMode a count of 0 hides the field and any non-zero count shows
                        ' it; outside ViewMode it always shows unless the hook says Hide.
                        If Me.Term2Sessions = 0 Then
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

    Public ReadOnly Property Term2Sessions_ToolTip As String
        Get
            ' The user tooltip hook is checked first; the language key Term2Sessions_ToolTip is
            ' only used when it yields an empty or Nothing string.
            Dim tmp As String = UserDefinedToolTip("Term2Sessions")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("Term2Sessions_ToolTip", "Enter Term 2 Sessions")
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Term2StartDate"

    ''' <summary>
    ''' Unlike the currency fields, this uses the UI culture, giving a two-digit day, abbreviated
    ''' month name and two-digit year joined by hyphens. With no hook text and no date, the result
    ''' stays an empty string.
    ''' </summary>
    Public ReadOnly Property Term2StartDate_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue("Term2StartDate", tmp) = False Then
                If Me.Term2StartDate.HasValue Then
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Term2StartDate)
                End If
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Nullable date: Nothing means no start date is set, and Term2StartDate_IsChecked below
    ''' switches between that state and today's date.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term2StartDate")>
    Public Property Term2StartDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the literal with the current culture's rules to give the designer a
                ' fixed sample date.
                Return CDate("01-Jan-2000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    ' Returning .Value, or Nothing for the empty case, yields the same nullable
                    ' result as returning the row's value directly.
                    If Me.ItemModel.Term2StartDate.HasValue Then
                        Return Me.ItemModel.Term2StartDate.Value
                    Else
                        Return Nothing
                    End If
                Else
                    If Me.LKActivityPlanYearViewModel IsNot Nothing Then
                        ' GetValue is asked for Date? so that an absent date from the lookup can
                        ' come back as Nothing rather than a default date.
                        Return Me.LKActivityPlanYearViewModel.GetValue(Of Date?)("Term2StartDate")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Date? = Me.ItemModel.Term2StartDate
                ' Unlike the decimal setters, this one also raises Term2StartDate_Visible, because
                ' the ViewMode visibility rule depends on HasValue, which an assignment can flip.
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.Term2StartDate, value, "Term2StartDate") Then
                    RaisePropertyChanged("Term2StartDate")
                    RaisePropertyChanged("Term2StartDate_Formatted")
                    RaisePropertyChanged("Term2StartDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Logs the previous nullable date, which is Nothing when no start date had been
                ' set before.
                Me.PropertyModified("Term2StartDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term2StartDate_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("Term2StartDate", tmp) = False Then
                ' Falls back to the localized Term2StartDate key with "Term 2 Start Date" as the
                ' default caption.
                tmp = XperiosLanguage.GetLanguageString("Term2StartDate", "Term 2 Start Date")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Checkbox switch for the optional date. Reading reports whether a date exists; writing stamps
    ''' or clears the date through the Term2StartDate setter, so that setter's row and collection
    ''' dirty marking applies.
    ''' </summary>
    Public Property Term2StartDate_IsChecked As Boolean
        Get
            Return Me.Term2StartDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Me.Term2StartDate.HasValue
            ' Checking always writes today's local date with the time stripped, even when a date
            ' is already set, so checking again overwrites an earlier date. Unchecking writes
            ' Nothing.
            If value = True Then
                Me.Term2StartDate = Date.Now.Date
            Else
                Me.Term2StartDate = Nothing
            End If
            ' These notifications and the PropertyModified call run even when there is no
            ' ItemModel and the date setter ignored the write. Term2StartDate_Visible may also be
            ' raised a second time after the date setter already raised it.
            RaisePropertyChanged("Term2StartDate_IsChecked")
            RaisePropertyChanged("Term2StartDate_Visible")
            ' oldValue is the previous HasValue flag, so PropertyModified gets a Boolean old value
            ' under the IsChecked name, separate from the Date? old value the date setter reports.
            Me.PropertyModified("Term2StartDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Term2StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term2StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In ViewMode, an unset date hides the field and any set date shows it,
                        ' whatever the date is.
                        If Me.Term2StartDate.HasValue = False Then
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

    Public ReadOnly Property Term2StartDate_ToolTip As String
        Get
            ' Same tooltip rule as the other fields, keyed by Term2StartDate_ToolTip.
            Dim tmp As String = UserDefinedToolTip("Term2StartDate")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("Term2StartDate_ToolTip", "Enter Term 2 Start Date")
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Term3Cost"

    ''' <summary>
    ''' Term 3 repeats the term 2 pattern field for field, with only names and language keys
    ''' changed, so the strings passed to GetValue, RaisePropertyChanged and PropertyModified must
    ''' stay in step with each property name when editing.
    ''' </summary>
    Public ReadOnly Property Term3Cost_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue("Term3Cost", tmp) = False Then
                tmp = String.Format("{0:c}", Me.Term3Cost)
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Decimal cost for term 3: the row is read first, then the lookup by "Term3Cost", then 0.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term3Cost")>
    Public Property Term3Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Term3Cost
                Else
                    If Me.LKActivityPlanYearViewModel IsNot Nothing Then
                        Return Me.LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term3Cost")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = Me.ItemModel.Term3Cost
                ' Term3Cost_Formatted is raised with the value because its currency text is
                ' derived from Term3Cost on every read.
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Term3Cost, value, "Term3Cost") Then
                    RaisePropertyChanged("Term3Cost")
                    RaisePropertyChanged("Term3Cost_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                ' The collection flag is set only while this item is Attached; a detached item's
                ' edits mark only the row and the view model.
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Term3Cost", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term3Cost_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("Term3Cost", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Term3Cost", "Term 3 Cost")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then in ViewMode a zero cost hides the field; for example, a term 3 cost of 0 is
    ''' hidden in ViewMode and shown in any edit mode.
    ''' </summary>
    Public ReadOnly Property Term3Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        If Me.Term3Cost = 0 Then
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

    Public ReadOnly Property Term3Cost_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("Term3Cost")
            If tmp = "" Then
                ' Localized Term3Cost_ToolTip key, with "Enter Term 3 Cost" as the default text.
                tmp = XperiosLanguage.GetLanguageString("Term3Cost_ToolTip", "Enter Term 3 Cost")
            End If
            Return tmp
        End Get
    End Property

#End Region

#Region "Term3Invoiced"

    ''' <summary>
    ''' Currency text for the term 3 invoiced amount, using the current culture unless
    ''' UserGetFormattedValue returns True.
    ''' </summary>
    Public ReadOnly Property Term3Invoiced_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue("Term3Invoiced", tmp) = False Then
                tmp = String.Format("{0:c}", Me.Term3Invoiced)
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Reads and writes the term 3 invoiced amount with the same fallback chain and dirty marking
    ''' as Term2Invoiced.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term3Invoiced")>
    Public Property Term3Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Term3Invoiced
                Else
                    If Me.LKActivityPlanYearViewModel IsNot Nothing Then
                        Return Me.LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term3Invoiced")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = Me.ItemModel.Term3Invoiced
                ' Both the raw value and its formatted text are announced only when
                ' ChangePropertyValue returns True.
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Term3Invoiced, value, "Term3Invoiced") Then
                    RaisePropertyChanged("Term3Invoiced")
                    RaisePropertyChanged("Term3Invoiced_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Term3Invoiced", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term3Invoiced_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("Term3Invoiced", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Term3Invoiced", "Term 3 Invoiced")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property Term3Invoiced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3Invoiced")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Exact comparison with 0: in ViewMode, 0.00 hides the field and 0.01
                        ' shows it.
                        If Me.Term3Invoiced = 0 Then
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

    Public ReadOnly Property Term3Invoiced_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("Term3Invoiced")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("Term3Invoiced_ToolTip", "Enter Term 3 Invoiced")
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Term3Sessions"
    ''' <summary>
    ''' Integer term 3 session count; only Term3Sessions is raised on change, since no formatted
    ''' text is derived from it here.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term3Sessions")>
    Public Property Term3Sessions As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Term3Sessions
                Else
                    If Me.LKActivityPlanYearViewModel IsNot Nothing Then
                        Return Me.LKActivityPlanYearViewModel.GetValue(Of Integer)("Term3Sessions")
                    Else
                        ' Nothing converted to Integer gives 0 when neither the row nor the lookup
                        ' is present.
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Integer)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Integer = Me.ItemModel.Term3Sessions
                If Me.ChangePropertyValue(Of Integer)(Me.ItemModel.Term3Sessions, value, "Term3Sessions") Then
                    RaisePropertyChanged("Term3Sessions")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Term3Sessions", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term3Sessions_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("Term3Sessions", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Term3Sessions", "Term 3 Sessions")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property Term3Sessions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3Sessions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Zero sessions hide the field in ViewMode, and any other count shows it.
                        If Me.Term3Sessions = 0 Then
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

    Public ReadOnly Property Term3Sessions_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("Term3Sessions")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("Term3Sessions_ToolTip", "Enter Term 3 Sessions")
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Term3StartDate"

    ''' <summary>
    ''' Same day, abbreviated month, two-digit year layout as the term 2 date, formatted with the UI
    ''' culture; empty when the date is unset.
    ''' </summary>
    Public ReadOnly Property Term3StartDate_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue("Term3StartDate", tmp) = False Then
                If Me.Term3StartDate.HasValue Then
                    tmp = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.Term3StartDate)
                End If
            End If
            Return tmp
        End Get
    End Property
    <VSEditor("tblActivityPlanYear", "Term3StartDate")>
    Public Property Term3StartDate As Date?
        Get
            ' Design mode returns the same parsed sample date as Term2StartDate.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                If Me.ItemModel IsNot Nothing Then
                    If Me.ItemModel.Term3StartDate.HasValue Then
                        Return Me.ItemModel.Term3StartDate.Value
                    Else
                        Return Nothing
                    End If
                Else
                    If Me.LKActivityPlanYearViewModel IsNot Nothing Then
                        Return Me.LKActivityPlanYearViewModel.GetValue(Of Date?)("Term3StartDate")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Date?)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Date? = Me.ItemModel.Term3StartDate
                ' On a real change, the date, its formatted text and its visibility are all
                ' announced, because each is derived from this value.
                If Me.ChangePropertyValue(Of Date?)(Me.ItemModel.Term3StartDate, value, "Term3StartDate") Then
                    RaisePropertyChanged("Term3StartDate")
                    RaisePropertyChanged("Term3StartDate_Formatted")
                    RaisePropertyChanged("Term3StartDate_Visible")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The previous Date?, possibly Nothing, is reported after all modified flags are
                ' set.
                Me.PropertyModified("Term3StartDate", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term3StartDate_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("Term3StartDate", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Term3StartDate", "Term 3 Start Date")
            End If
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Reading reports whether a term 3 start date exists; writing goes through Term3StartDate so
    ''' the usual dirty marking applies.
    ''' </summary>
    Public Property Term3StartDate_IsChecked As Boolean
        Get
            Return Me.Term3StartDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = Me.Term3StartDate.HasValue
            ' True always stamps today's date with the time removed, replacing any existing date;
            ' False clears the date to Nothing.
            If value = True Then
                Me.Term3StartDate = Date.Now.Date
            Else
                Me.Term3StartDate = Nothing
            End If
            RaisePropertyChanged("Term3StartDate_IsChecked")
            RaisePropertyChanged("Term3StartDate_Visible")
            ' Reports the prior HasValue flag under the IsChecked name, independent of whether the
            ' date setter accepted the write.
            Me.PropertyModified("Term3StartDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property Term3StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term3StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' Only an unset date hides the field in ViewMode; other modes show it so a
                        ' date can be entered.
                        If Me.Term3StartDate.HasValue = False Then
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

    Public ReadOnly Property Term3StartDate_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("Term3StartDate")
            If tmp = "" Then
                tmp = XperiosLanguage.GetLanguageString("Term3StartDate_ToolTip", "Enter Term 3 Start Date")
            End If
            Return tmp
        End Get
    End Property
#End Region

#Region "Term4Cost"

    ''' <summary>
    ''' Term 4 cost currency text; the built-in {0:c} format applies only when the formatting hook
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property Term4Cost_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue("Term4Cost", tmp) = False Then
                tmp = String.Format("{0:c}", Me.Term4Cost)
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Term 4 cost uses the same design-mode sample, row-then-lookup read order and zero default as
    ''' the other decimal fields.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term4Cost")>
    Public Property Term4Cost As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Term4Cost
                Else
                    If Me.LKActivityPlanYearViewModel IsNot Nothing Then
                        ' Me is implicit here, so this is the same lookup the other getters use.
                        Return LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term4Cost")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = Me.ItemModel.Term4Cost
                ' The old cost captured just above is what PropertyModified receives, even if
                ' ChangePropertyValue reports no change.
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Term4Cost, value, "Term4Cost") Then
                    RaisePropertyChanged("Term4Cost")
                    RaisePropertyChanged("Term4Cost_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Term4Cost", oldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Term4Cost_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("Term4Cost", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Term4Cost", "Term 4 Cost")
            End If
            Return tmp
        End Get
    End Property

    Public ReadOnly Property Term4Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Term4Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode Then
                        ' In ViewMode a term 4 cost of exactly 0 hides the field; any non-zero
                        ' amount, positive or negative, shows it.
                        If Me.Term4Cost = 0 Then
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

    Public ReadOnly Property Term4Cost_ToolTip As String
        Get
            Dim tmp As String = UserDefinedToolTip("Term4Cost")
            If tmp = "" Then
                ' Localized Term4Cost_ToolTip key, with "Enter Term 4 Cost" as the default text.
                tmp = XperiosLanguage.GetLanguageString("Term4Cost_ToolTip", "Enter Term 4 Cost")
            End If
            Return tmp
        End Get
    End Property

#End Region

#Region "Term4Invoiced"

    ''' <summary>
    ''' Currency text for the term 4 invoiced amount, built from Term4Invoiced on each read so it
    ''' tracks the value after each change notification.
    ''' </summary>
    Public ReadOnly Property Term4Invoiced_Formatted As String
        Get
            Dim tmp As String = ""
            If UserGetFormattedValue("Term4Invoiced", tmp) = False Then
                tmp = String.Format("{0:c}", Me.Term4Invoiced)
            End If
            Return tmp
        End Get
    End Property
    ''' <summary>
    ''' Term 4 invoiced amount, with the same read fallback chain and write bookkeeping as the other
    ''' invoiced properties.
    ''' </summary>
    <VSEditor("tblActivityPlanYear", "Term4Invoiced")>
    Public Property Term4Invoiced As Decimal
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                If Me.ItemModel IsNot Nothing Then
                    Return Me.ItemModel.Term4Invoiced
                Else
                    If Me.LKActivityPlanYearViewModel IsNot Nothing Then
                        Return Me.LKActivityPlanYearViewModel.GetValue(Of Decimal)("Term4Invoiced")
                    Else
                        Return Nothing
                    End If
                End If
            End If
        End Get
        Set(ByVal value As Decimal)
            If Me.ItemModel IsNot Nothing Then
                Dim oldValue As Decimal = Me.ItemModel.Term4Invoiced
                ' Raises the value and its formatted text only on a reported change; the modified
                ' flags below are set regardless.
                If Me.ChangePropertyValue(Of Decimal)(Me.ItemModel.Term4Invoiced, value, "Term4Invoiced") Then
                    RaisePropertyChanged("Term4Invoiced")
                    RaisePropertyChanged("Term4Invoiced_Formatted")
                End If
                Me.ItemModel.MarkAsModified()
                If Me.Attached Then
                    Me.ParentCollection.Modified = True
                End If
                Me.Modified = True
                Me.PropertyModified("Term4Invoiced", oldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the term 4 invoiced amount: the localized Term4Invoiced key with "Term 4
    ''' Invoiced" as the default, unless UserGetLabelDsc returns True.
    ''' </summary>
    Public ReadOnly Property Term4Invoiced_Label As String
        Get
            Dim tmp As String = ""
            If UserGetLabelDsc("Term4Invoiced", tmp) = False Then
                tmp = XperiosLanguage.GetLanguageString("Term4Invoiced", "Term 4 Invoiced")
            End If
            Return tmp
        End Get
    End Property

#End Region

#End Region

End Class
