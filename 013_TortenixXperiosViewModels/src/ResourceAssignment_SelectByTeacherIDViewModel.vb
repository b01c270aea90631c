' Wraps one row of a resource-assignment list in a view model that a UI can bind to. Each field
' getter reads the wrapped ItemModel. In design mode it returns a fixed sample value instead, and
' with no model it returns Nothing. Field setters hand the new value to ChangePropertyValue, raise
' notifications only when that returns True, and then mark the model, this item and (if attached)
' the parent collection as modified before logging the old value through PropertyModified.
' Companion _Label, _ToolTip, _Visible, _Formatted and _IsChecked properties first consult user
' overrides from the base class, then fall back to language strings or view-mode rules. The
' constructor must link the parent collection before InitialiseViewModel runs.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' One item of a ResourceAssignment_SelectByTeacherIDViewModelCollection. It inherits list-item
''' plumbing (ItemModelBase, ParentListCollection, Attached, Modified, ViewMode and the User*
''' override hooks) from ListItemBaseViewModel and adds typed access to each column of the row
''' model.
''' </summary>
Public Class ResourceAssignment_SelectByTeacherIDViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' Typed view of the base class's ParentListCollection. It stays Nothing when the item was
    ''' built in design mode, because the constructor skips the assignment there.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As ResourceAssignment_SelectByTeacherIDViewModelCollection
        Get
            Return ParentListCollection
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over the base class's ItemModelBase. Every field property below reads and
    ''' writes through it, and treats Nothing as "no row loaded".
    ''' </summary>
    Public Property ItemModel() As ResourceAssignment_SelectByTeacherIDModel
        Get
            Return ItemModelBase
        End Get
        Set(ByVal Value As ResourceAssignment_SelectByTeacherIDModel)
            ItemModelBase = Value
        End Set
    End Property

#Region "Properties"
    ''' <summary>
    ''' Boolean column. In design mode, or when no model is loaded, the getter reports False, so
    ''' bound check boxes start unchecked.
    ''' </summary>
    <VSEditor("", "Archive")>
    Public Property Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            If ItemModel IsNot Nothing Then Return ItemModel.Archive
            Return False
        End Get
        Set(Value As Boolean)
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                ' The old value is captured before ChangePropertyValue runs, so PropertyModified
                ' below still receives the pre-change value after the model has been updated.
                Dim OrigValue As Boolean = ItemModel.Archive
                ' Change notification is raised only when ChangePropertyValue returns True, so
                ' writing the current value again does not make bound controls refresh.
                If ChangePropertyValue(ItemModel.Archive, Value, "Archive") Then
                    RaisePropertyChanged("Archive")
                End If
                ' This and the flags below are set whether or not ChangePropertyValue reported a
                ' change, so any write through the setter, even of the same value, leaves the row
                ' marked modified.
                ItemModel.MarkAsModified()
                ' Only attached items are in the parent's VmList, so only they flag the parent
                ' collection. A detached item keeps its own Modified flag without dirtying the
                ' list.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Reports the field name and its previous value to the base class after all
                ' modified flags are set, so any handler there sees the row already marked dirty.
                PropertyModified("Archive", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for the Archive field. A user-level label override wins; otherwise the language
    ''' table is asked for key "Archive", with "Archive" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Archive_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("Archive", LabelDsc) = False Then
                ' Reached only when UserGetLabelDsc returns False. Any text it wrote into LabelDsc
                ' before returning False is discarded here.
                LabelDsc = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility resolves in two stages. A user-code override (Hide or Show) decides outright;
    ''' Notspecified defers to this field's own view-mode rule; any other enum value hides the
    ''' field.
    ''' </summary>
    Public ReadOnly Property Archive_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    ' With no override, Archive is shown in every view mode, including Edit,
                    ' whatever its current value.
                    Return True
                ' Any CheckVisibilityEnum value other than the three handled above falls through
                ' to hidden.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Archive. An empty result from UserDefinedToolTip means no user tooltip, so the
    ''' language string "Archive_ToolTip" (default "Enter Archive") is used.
    ''' </summary>
    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Archive")
            ' In Visual Basic, Nothing compares equal to "", so a Nothing returned by
            ' UserDefinedToolTip also triggers the language fallback.
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Display text for DateAssigned. A user formatter gets first chance through
    ''' UserGetFormattedValue; otherwise the date is rendered as two-digit day, abbreviated month
    ''' name and two-digit year.
    ''' </summary>
    Public ReadOnly Property DateAssigned_Formatted() As String
        Get
            Dim DateStr As String = ""
            If UserGetFormattedValue("DateAssigned", DateStr) = False Then
                ' The month abbreviation comes from the current thread's UI culture, so the same
                ' date renders differently under different UI languages. Since DateAssigned is
                ' never Nothing, this branch always yields text, even for a default date.
                DateStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateAssigned)
            End If
            Return DateStr
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable date column. With no model loaded the getter's Nothing becomes
    ''' DateTime.MinValue, which DateAssigned_Visible treats as empty.
    ''' </summary>
    <VSEditor("", "DateAssigned")>
    Public Property DateAssigned() As DateTime
        Get
            ' Design-mode sample date, parsed with CDate under the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.DateAssigned
            ' Nothing converts to the DateTime default (DateTime.MinValue) here, not to a null.
            Return Nothing
        End Get
        Set(Value As DateTime)
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                Dim OrigValue As DateTime = ItemModel.DateAssigned
                ' On a real change both the raw value and DateAssigned_Formatted are announced,
                ' because the formatted text is derived from this property and would otherwise
                ' show stale text.
                If ChangePropertyValue(ItemModel.DateAssigned, Value, "DateAssigned") Then
                    RaisePropertyChanged("DateAssigned")
                    RaisePropertyChanged("DateAssigned_Formatted")
                End If
                ' Same dirty-marking order as the other field setters: model first, then the
                ' parent collection if attached, then this item, then the PropertyModified log.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DateAssigned", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption lookup for DateAssigned, with "Date Assigned" as the built-in English fallback when
    ''' neither a user override nor a translation exists.
    ''' </summary>
    Public ReadOnly Property DateAssigned_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("DateAssigned", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DateAssigned", "Date Assigned")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' In Edit mode the field hides while DateAssigned still holds the DateTime default; in every
    ''' other view mode it is shown.
    ''' </summary>
    Public ReadOnly Property DateAssigned_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateAssigned")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' DateAssigned = Nothing compares against DateTime.MinValue, so a row
                            ' without a model (where the getter yields that default) is hidden in
                            ' Edit mode.
                            If DateAssigned = Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for DateAssigned: the user tooltip if non-empty, otherwise the
    ''' "DateAssigned_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property DateAssigned_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DateAssigned")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("DateAssigned_ToolTip", "Enter Date Assigned")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Formatted text for the optional DateLastStockTake. A user formatter wins; otherwise the text
    ''' is built only when a date is present.
    ''' </summary>
    Public ReadOnly Property DateLastStockTake_Formatted() As String
        Get
            Dim DateStr As String = ""
            If UserGetFormattedValue("DateLastStockTake", DateStr) = False Then
                ' Without a value the result stays "", so an empty nullable date shows as blank
                ' rather than as a formatted default date.
                If DateLastStockTake.HasValue Then
                    ' Passing the Nullable boxes its underlying DateTime, so the dd-MMM-yy pattern
                    ' applies just as it does for the non-nullable dates.
                    DateStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateLastStockTake)
                End If
            End If
            Return DateStr
        End Get
    End Property

    ''' <summary>
    ''' Optional date column. Nothing means "no stock take recorded" and drives both the _IsChecked
    ''' flag and edit-mode visibility.
    ''' </summary>
    <VSEditor("", "DateLastStockTake")>
    Public Property DateLastStockTake() As Nullable(Of DateTime)
        Get
            ' In design mode a sample date is returned, so DateLastStockTake_IsChecked reads True
            ' there.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.DateLastStockTake
            Return Nothing
        End Get
        Set(Value As Nullable(Of DateTime))
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                Dim OrigValue As Nullable(Of DateTime) = ItemModel.DateLastStockTake
                ' When the value changes, the Visible flag is raised along with the raw and
                ' formatted values, because edit-mode visibility depends on whether a date is
                ' present.
                If ChangePropertyValue(ItemModel.DateLastStockTake, Value, "DateLastStockTake") Then
                    RaisePropertyChanged("DateLastStockTake")
                    RaisePropertyChanged("DateLastStockTake_Formatted")
                    RaisePropertyChanged("DateLastStockTake_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DateLastStockTake", OrigValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for DateLastStockTake. The fallback text is "Date Last Stock Take" when no override
    ''' or translation exists.
    ''' </summary>
    Public ReadOnly Property DateLastStockTake_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("DateLastStockTake", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DateLastStockTake", "Date Last Stock Take")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Check-box view of DateLastStockTake. Checked means a date is present; setting the flag
    ''' writes through the DateLastStockTake setter, so all its modified tracking happens there.
    ''' </summary>
    Public Property DateLastStockTake_IsChecked As Boolean
        Get
            Return DateLastStockTake.HasValue
        End Get
        Set(Value As Boolean)
            'SECTION BELOW HANDLES VALUE CHANGING
            Dim OrigValue As Boolean = DateLastStockTake.HasValue
            ' Checking the box always stamps today's date, replacing any date already stored;
            ' unchecking clears it.
            If Value Then
                ' DateTime.Now.Date is local midnight of the current day, so the stored value
                ' carries no time-of-day part.
                DateLastStockTake = DateTime.Now.Date
            Else
                ' Assigning Nothing to the nullable setter clears the date. That setter's own null
                ' check is only on ItemModel, so clearing does take effect when a model is loaded.
                DateLastStockTake = Nothing
            End If
            ' These notifications are raised even when no model is loaded and the date setter did
            ' nothing, so bound controls re-read the flag, which then stays False.
            RaisePropertyChanged("DateLastStockTake_IsChecked")
            RaisePropertyChanged("DateLastStockTake_Visible")
            ' Logged under the flag's own name with the old HasValue, in addition to the
            ' DateLastStockTake entry already logged by the date setter.
            PropertyModified("DateLastStockTake_IsChecked", OrigValue, True) 'So Data Binding can bind to checked property
        End Set
    End Property
    ''' <summary>
    ''' With no user override, Edit mode shows the field only when a stock-take date exists; other
    ''' view modes always show it.
    ''' </summary>
    Public ReadOnly Property DateLastStockTake_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateLastStockTake")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' For example, in Edit mode with DateLastStockTake = Nothing this
                            ' returns False, and as soon as the box is checked (stamping today) it
                            ' returns True.
                            If Not DateLastStockTake.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for DateLastStockTake, falling back to the "DateLastStockTake_ToolTip" language
    ''' string.
    ''' </summary>
    Public ReadOnly Property DateLastStockTake_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DateLastStockTake")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("DateLastStockTake_ToolTip", "Enter Date Last Stock Take")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Display text for DateProvided: the user formatter if it supplies one, otherwise dd-MMM-yy in
    ''' the UI culture, or "" when no date is set.
    ''' </summary>
    Public ReadOnly Property DateProvided_Formatted() As String
        Get
            Dim DateStr As String = ""
            If UserGetFormattedValue("DateProvided", DateStr) = False Then
                If DateProvided.HasValue Then
                    DateStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateProvided)
                End If
            End If
            Return DateStr
        End Get
    End Property

    ''' <summary>
    ''' Optional date column with the same null-means-absent rules as DateLastStockTake.
    ''' </summary>
    <VSEditor("", "DateProvided")>
    Public Property DateProvided() As Nullable(Of DateTime)
        Get
            ' Design mode returns a sample date, so designers see a formatted value and a checked
            ' box.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.DateProvided
            Return Nothing
        End Get
        Set(Value As Nullable(Of DateTime))
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                Dim OrigValue As Nullable(Of DateTime) = ItemModel.DateProvided
                ' A change announces the raw value, its formatted text and its visibility, since
                ' all three are derived from DateProvided.
                If ChangePropertyValue(ItemModel.DateProvided, Value, "DateProvided") Then
                    RaisePropertyChanged("DateProvided")
                    RaisePropertyChanged("DateProvided_Formatted")
                    RaisePropertyChanged("DateProvided_Visible")
                End If
                ' Runs after any real change and also after a no-op write, so the row is dirtied
                ' either way.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DateProvided", OrigValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for DateProvided, with fallback text "Date Provided".
    ''' </summary>
    Public ReadOnly Property DateProvided_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("DateProvided", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DateProvided", "Date Provided")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Check-box view of DateProvided; the getter is simply whether a date is present.
    ''' </summary>
    Public Property DateProvided_IsChecked As Boolean
        Get
            Return DateProvided.HasValue
        End Get
        Set(Value As Boolean)
            'SECTION BELOW HANDLES VALUE CHANGING
            Dim OrigValue As Boolean = DateProvided.HasValue
            If Value Then
                ' Ticking the box stamps today's date at midnight, overwriting any previous
                ' DateProvided.
                DateProvided = DateTime.Now.Date
            Else
                ' Unticking writes Nothing through the setter, clearing the stored date and
                ' logging the old one.
                DateProvided = Nothing
            End If
            ' The flag's own change notice is raised here because the DateProvided setter never
            ' announces DateProvided_IsChecked.
            RaisePropertyChanged("DateProvided_IsChecked")
            RaisePropertyChanged("DateProvided_Visible")
            PropertyModified("DateProvided_IsChecked", OrigValue, True) 'So Data Binding can bind to checked property
        End Set
    End Property
    ''' <summary>
    ''' Visibility for DateProvided. Overrides decide first; with none, an empty date hides the
    ''' field only in Edit mode.
    ''' </summary>
    Public ReadOnly Property DateProvided_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' A Nullable without a value hides the field. Any stored date, even
                            ' DateTime.MinValue, makes it visible.
                            If Not DateProvided.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for DateProvided, falling back to "DateProvided_ToolTip" / "Enter Date Provided".
    ''' </summary>
    Public ReadOnly Property DateProvided_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DateProvided")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("DateProvided_ToolTip", "Enter Date Provided")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Formatted DateReturnDue, built the same way as the other optional dates: user formatter,
    ''' then dd-MMM-yy, then "" when no date is present.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Formatted() As String
        Get
            Dim DateStr As String = ""
            If UserGetFormattedValue("DateReturnDue", DateStr) = False Then
                If DateReturnDue.HasValue Then
                    DateStr = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateReturnDue)
                End If
            End If
            Return DateStr
        End Get
    End Property

    ''' <summary>
    ''' Optional due date. Nothing means no return is due and hides the field in Edit mode.
    ''' </summary>
    <VSEditor("", "DateReturnDue")>
    Public Property DateReturnDue() As Nullable(Of DateTime)
        Get
            ' Design-mode sample date for DateReturnDue.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            If ItemModel IsNot Nothing Then Return ItemModel.DateReturnDue
            Return Nothing
        End Get
        Set(Value As Nullable(Of DateTime))
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                Dim OrigValue As Nullable(Of DateTime) = ItemModel.DateReturnDue
                ' On change, DateReturnDue_Formatted and DateReturnDue_Visible are raised too,
                ' since both are computed from this value.
                If ChangePropertyValue(ItemModel.DateReturnDue, Value, "DateReturnDue") Then
                    RaisePropertyChanged("DateReturnDue")
                    RaisePropertyChanged("DateReturnDue_Formatted")
                    RaisePropertyChanged("DateReturnDue_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DateReturnDue", OrigValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption for DateReturnDue, with fallback text "Date Return Due".
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("DateReturnDue", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DateReturnDue", "Date Return Due")
            End If
            Return LabelDsc
        End Get
    End Property
    ''' <summary>
    ''' Check-box view of DateReturnDue. Setting it routes through the DateReturnDue setter, so the
    ''' parent collection and model are flagged there.
    ''' </summary>
    Public Property DateReturnDue_IsChecked As Boolean
        Get
            Return DateReturnDue.HasValue
        End Get
        Set(Value As Boolean)
            'SECTION BELOW HANDLES VALUE CHANGING
            Dim OrigValue As Boolean = DateReturnDue.HasValue
            If Value Then
                ' Checking sets the due date to today, even if a different due date was already
                ' stored.
                DateReturnDue = DateTime.Now.Date
            Else
                DateReturnDue = Nothing
            End If
            ' Raised after the date setter has run, so listeners reading DateReturnDue_Visible
            ' already see the new presence or absence of a date.
            RaisePropertyChanged("DateReturnDue_IsChecked")
            RaisePropertyChanged("DateReturnDue_Visible")
            PropertyModified("DateReturnDue_IsChecked", OrigValue, True) 'So Data Binding can bind to checked property
        End Set
    End Property
    ''' <summary>
    ''' With no user override, Edit mode hides an absent due date; other modes always show it.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateReturnDue")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            If Not DateReturnDue.HasValue Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for DateReturnDue, falling back to the "DateReturnDue_ToolTip" language string.
    ''' </summary>
    Public ReadOnly Property DateReturnDue_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DateReturnDue")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("DateReturnDue_ToolTip", "Enter Date Return Due")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Text column. MaxLength:=30 is only attribute metadata here; the setter itself neither trims
    ''' nor checks length.
    ''' </summary>
    <VSEditor("", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName() As String
        Get
            ' Design mode shows a placeholder naming the field, so layouts display text in each
            ' bound box.
            If Bootstrapper.IsDesignMode Then Return "(DebtorFirstName Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.DebtorFirstName
            ' With no model this returns Nothing, which DebtorFirstName_Visible treats the same as
            ' "".
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Reached only when both Value and ItemModel are non-Nothing. Assigning Nothing is
                ' silently ignored and keeps the old name, so clearing the field needs "".
                Dim OrigValue As String = ItemModel.DebtorFirstName
                If ChangePropertyValue(ItemModel.DebtorFirstName, Value, "DebtorFirstName") Then
                    RaisePropertyChanged("DebtorFirstName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DebtorFirstName", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for DebtorFirstName, with fallback text "Debtor First Name".
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("DebtorFirstName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for DebtorFirstName. With no override, Edit mode hides an empty name; other modes
    ''' always show the field.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Because Nothing = "" is True in Visual Basic, both a missing model
                            ' and an empty string hide the field in Edit mode.
                            If DebtorFirstName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for DebtorFirstName, falling back to "Enter Debtor First Name".
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DebtorFirstName")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("DebtorFirstName_ToolTip", "Enter Debtor First Name")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Text column with MaxLength:=30 metadata. It follows the same null-rejecting setter rule as
    ''' DebtorFirstName.
    ''' </summary>
    <VSEditor("", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DebtorLastName Value)"
            ' Pass-through read of the model's last name; Nothing when no model is loaded.
            If ItemModel IsNot Nothing Then Return ItemModel.DebtorLastName
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Only non-Nothing values get here, so DebtorLastName can be emptied with "" but
                ' not reset to Nothing through this property.
                Dim OrigValue As String = ItemModel.DebtorLastName
                If ChangePropertyValue(ItemModel.DebtorLastName, Value, "DebtorLastName") Then
                    RaisePropertyChanged("DebtorLastName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DebtorLastName", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for DebtorLastName, with fallback text "Debtor Last Name".
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("DebtorLastName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode a blank or Nothing last name hides the field.
                            If DebtorLastName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for DebtorLastName, falling back to the "DebtorLastName_ToolTip" string.
    ''' </summary>
    Public ReadOnly Property DebtorLastName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DebtorLastName")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("DebtorLastName_ToolTip", "Enter Debtor Last Name")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Optional Guid column. Nothing means no hire is linked and hides the field in Edit mode.
    ''' </summary>
    <VSEditor("", "HireID")>
    Public Property HireID() As System.Nullable(Of System.Guid)
        Get
            ' In design mode a fixed Guid parsed from a literal is returned, so HireID_IsChecked
            ' reads True there.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.HireID
            Return Nothing
        End Get
        Set(Value As System.Nullable(Of System.Guid))
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                Dim OrigValue As System.Nullable(Of System.Guid) = ItemModel.HireID
                ' On a real change HireID_Visible is raised along with HireID, because edit-mode
                ' visibility depends on whether a Guid is present.
                If ChangePropertyValue(ItemModel.HireID, Value, "HireID") Then
                    RaisePropertyChanged("HireID")
                    RaisePropertyChanged("HireID_Visible")
                End If
                ' The model, this item and (when attached) the parent collection are all flagged
                ' modified even when ChangePropertyValue reports no change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("HireID", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for HireID, with fallback text "Hire ID".
    ''' </summary>
    Public ReadOnly Property HireID_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("HireID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box view over HireID; the getter reports whether a Guid is present. The setter writes
    ''' through the HireID setter, then logs the flag under its own name.
    ''' </summary>
    Public Property HireID_IsChecked As Boolean
        Get
            Return HireID.HasValue
        End Get
        Set(Value As Boolean)
            'SECTION BELOW HANDLES VALUE CHANGING
            Dim OrigValue As Boolean = HireID.HasValue
            If Not Value Then
                HireID = Nothing
            Else
                HireID = Nothing
            End If
            ' These notices go out after the HireID setter has run, so bound controls re-read the
            ' flag and visibility from the stored value.
            RaisePropertyChanged("HireID_IsChecked")
            RaisePropertyChanged("HireID_Visible")
            PropertyModified("HireID_IsChecked", OrigValue, True) 'So Data Binding can bind to checked property
        End Set
    End Property

    ''' <summary>
    ''' Visibility for HireID. Overrides decide first; with none, Edit mode hides it when no Guid is
    ''' stored.
    ''' </summary>
    Public ReadOnly Property HireID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Is Nothing on a Nullable(Of Guid) is True exactly when it has no
                            ' value, matching HireID_IsChecked being False.
                            If HireID Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for HireID, falling back to "Enter Hire ID".
    ''' </summary>
    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("HireID")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("HireID_ToolTip", "Enter Hire ID")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Text column with MaxLength:=30 metadata. The setter ignores Nothing and requires a loaded
    ''' model.
    ''' </summary>
    <VSEditor("", "LocationSection", MaxLength:=30)>
    Public Property LocationSection() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(LocationSection Value)"
            ' Read straight from the model; Nothing when the row has no model.
            If ItemModel IsNot Nothing Then Return ItemModel.LocationSection
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Old value captured first, so the PropertyModified call below can report what
                ' LocationSection held before this write.
                Dim OrigValue As String = ItemModel.LocationSection
                If ChangePropertyValue(ItemModel.LocationSection, Value, "LocationSection") Then
                    RaisePropertyChanged("LocationSection")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("LocationSection", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for LocationSection, with fallback text "Location Section".
    ''' </summary>
    Public ReadOnly Property LocationSection_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("LocationSection", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property LocationSection_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Nothing or "" hides LocationSection in Edit mode; Visual Basic's
                            ' string equality treats the two alike.
                            If LocationSection = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for LocationSection, falling back to "Enter Location Section".
    ''' </summary>
    Public ReadOnly Property LocationSection_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LocationSection")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("LocationSection_ToolTip", "Enter Location Section")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Text column with MaxLength:=50 metadata. Writes of Nothing are dropped by the setter.
    ''' </summary>
    <VSEditor("", "Make", MaxLength:=50)>
    Public Property Make() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Make Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.Make
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OrigValue As String = ItemModel.Make
                ' Make raises no extra derived-property notices, since no other property here is
                ' computed from it except Make_Visible, which is not re-raised.
                If ChangePropertyValue(ItemModel.Make, Value, "Make") Then
                    RaisePropertyChanged("Make")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Make", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Make; key and fallback text are both "Make".
    ''' </summary>
    Public ReadOnly Property Make_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("Make", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Make", "Make")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Make_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Make")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' In Edit mode an empty Make hides the field; in any other view mode
                            ' it stays visible.
                            If Make = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Make, falling back to "Enter Make".
    ''' </summary>
    Public ReadOnly Property Make_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Make")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Make_ToolTip", "Enter Make")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Text column named Model with MaxLength:=50 metadata. It is unrelated to ItemModel, which is
    ''' the whole wrapped row.
    ''' </summary>
    <VSEditor("", "Model", MaxLength:=50)>
    Public Property Model() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Model Value)"
            ' Reads the row's Model column, not the model object itself.
            If ItemModel IsNot Nothing Then Return ItemModel.Model
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Only non-Nothing values reach this write, keeping the stored Model as a string
                ' once set.
                Dim OrigValue As String = ItemModel.Model
                If ChangePropertyValue(ItemModel.Model, Value, "Model") Then
                    RaisePropertyChanged("Model")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Model", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Model, with fallback text "Model".
    ''' </summary>
    Public ReadOnly Property Model_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("Model", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Model", "Model")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Model_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Model")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Nothing or "" hides Model in Edit mode.
                            If Model = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Model, falling back to "Enter Model".
    ''' </summary>
    Public ReadOnly Property Model_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Model")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Model_ToolTip", "Enter Model")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Free-text column with MaxLength:=1000 metadata, much larger than the other text fields. The
    ''' setter does not enforce the limit.
    ''' </summary>
    <VSEditor("", "Notes", MaxLength:=1000)>
    Public Property Notes() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Notes Value)"
            ' Returns the model's notes, or Nothing without a model.
            If ItemModel IsNot Nothing Then Return ItemModel.Notes
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Nothing is rejected above, so clearing notes has to assign "".
                Dim OrigValue As String = ItemModel.Notes
                If ChangePropertyValue(ItemModel.Notes, Value, "Notes") Then
                    RaisePropertyChanged("Notes")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Notes", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Notes, with fallback text "Notes".
    ''' </summary>
    Public ReadOnly Property Notes_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("Notes", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Notes_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Notes")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Empty notes hide the field in Edit mode.
                            If Notes = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Notes, falling back to "Enter Notes".
    ''' </summary>
    Public ReadOnly Property Notes_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Notes")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Notes_ToolTip", "Enter Notes")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Text column with MaxLength:=30 metadata; assigning Nothing leaves it unchanged.
    ''' </summary>
    <VSEditor("", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilFirstName Value)"
            ' Pass-through read of PupilFirstName from the model.
            If ItemModel IsNot Nothing Then Return ItemModel.PupilFirstName
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Original first name kept for the PropertyModified entry.
                Dim OrigValue As String = ItemModel.PupilFirstName
                If ChangePropertyValue(ItemModel.PupilFirstName, Value, "PupilFirstName") Then
                    RaisePropertyChanged("PupilFirstName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PupilFirstName", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PupilFirstName, with fallback text "Pupil First Name".
    ''' </summary>
    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("PupilFirstName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Edit mode hides a blank pupil first name; other modes always show
                            ' it.
                            If PupilFirstName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for PupilFirstName, falling back to "Enter Pupil First Name".
    ''' </summary>
    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilFirstName")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "Enter Pupil First Name")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Text column with MaxLength:=30 metadata, handled exactly like PupilFirstName.
    ''' </summary>
    <VSEditor("", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(PupilLastName Value)"
            ' Pass-through read of PupilLastName; Nothing with no model.
            If ItemModel IsNot Nothing Then Return ItemModel.PupilLastName
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Reached only for a non-Nothing value with a loaded model.
                Dim OrigValue As String = ItemModel.PupilLastName
                If ChangePropertyValue(ItemModel.PupilLastName, Value, "PupilLastName") Then
                    RaisePropertyChanged("PupilLastName")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("PupilLastName", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for PupilLastName, with fallback text "Pupil Last Name".
    ''' </summary>
    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("PupilLastName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Nothing or "" hides PupilLastName in Edit mode.
                            If PupilLastName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for PupilLastName, falling back to "Enter Pupil Last Name".
    ''' </summary>
    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("PupilLastName")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "Enter Pupil Last Name")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Reference text column with MaxLength:=20 metadata. Nothing assignments are ignored.
    ''' </summary>
    <VSEditor("", "RefID", MaxLength:=20)>
    Public Property RefID() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RefID Value)"
            ' Returns the model's RefID string, or Nothing with no model.
            If ItemModel IsNot Nothing Then Return ItemModel.RefID
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Prior RefID captured before the change so the log records it.
                Dim OrigValue As String = ItemModel.RefID
                If ChangePropertyValue(ItemModel.RefID, Value, "RefID") Then
                    RaisePropertyChanged("RefID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("RefID", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for RefID, with fallback text "Ref ID".
    ''' </summary>
    Public ReadOnly Property RefID_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("RefID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property RefID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' An empty RefID hides the field in Edit mode.
                            If RefID = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for RefID, falling back to "Enter Ref ID".
    ''' </summary>
    Public ReadOnly Property RefID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("RefID")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("RefID_ToolTip", "Enter Ref ID")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable Guid column. With no model the getter's Nothing becomes the Guid type's default
    ''' value rather than a null.
    ''' </summary>
    <VSEditor("", "ResourceAssignment")>
    Public Property ResourceAssignment() As System.Guid
        Get
            ' Design mode returns a fixed Guid parsed from a literal.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ResourceAssignment
            ' Nothing converts to the default Guid here, because System.Guid is a value type.
            Return Nothing
        End Get
        Set(Value As System.Guid)
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                Dim OrigValue As System.Guid = ItemModel.ResourceAssignment
                ' Only ResourceAssignment itself is announced; its visibility has no
                ' value-dependent rule, so no _Visible notice is needed.
                If ChangePropertyValue(ItemModel.ResourceAssignment, Value, "ResourceAssignment") Then
                    RaisePropertyChanged("ResourceAssignment")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ResourceAssignment", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ResourceAssignment, with fallback text "Resource Assignment".
    ''' </summary>
    Public ReadOnly Property ResourceAssignment_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("ResourceAssignment", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceAssignment", "Resource Assignment")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceAssignment_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    ' With no override, ResourceAssignment is visible in every view mode
                    ' regardless of its value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ResourceAssignment, falling back to "Enter Resource Assignment".
    ''' </summary>
    Public ReadOnly Property ResourceAssignment_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceAssignment")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ResourceAssignment_ToolTip", "Enter Resource Assignment")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Description text column with MaxLength:=100 metadata. The setter drops Nothing.
    ''' </summary>
    <VSEditor("", "ResourceDsc", MaxLength:=100)>
    Public Property ResourceDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceDsc Value)"
            ' Returns the model's ResourceDsc, or Nothing without a model.
            If ItemModel IsNot Nothing Then Return ItemModel.ResourceDsc
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Prior description saved for the PropertyModified call.
                Dim OrigValue As String = ItemModel.ResourceDsc
                If ChangePropertyValue(ItemModel.ResourceDsc, Value, "ResourceDsc") Then
                    RaisePropertyChanged("ResourceDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ResourceDsc", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ResourceDsc. Its fallback text is "Resource", not a spelled-out form of the key.
    ''' </summary>
    Public ReadOnly Property ResourceDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("ResourceDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' An empty description hides the field in Edit mode.
                            If ResourceDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ResourceDsc, falling back to "Enter Resource".
    ''' </summary>
    Public ReadOnly Property ResourceDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceDsc")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ResourceDsc_ToolTip", "Enter Resource")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable Guid column. With no model it reads as the Guid default.
    ''' </summary>
    <VSEditor("", "ResourceGroup")>
    Public Property ResourceGroup() As System.Guid
        Get
            ' Design-mode sample Guid for ResourceGroup.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ResourceGroup
            Return Nothing
        End Get
        Set(Value As System.Guid)
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                Dim OrigValue As System.Guid = ItemModel.ResourceGroup
                ' Only ResourceGroup is announced on change; its visibility does not depend on its
                ' value.
                If ChangePropertyValue(ItemModel.ResourceGroup, Value, "ResourceGroup") Then
                    RaisePropertyChanged("ResourceGroup")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ResourceGroup", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ResourceGroup, with fallback text "Resource Group".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("ResourceGroup", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    ' With no override, ResourceGroup is shown in all view modes.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ResourceGroup, falling back to "Enter Resource Group".
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceGroup")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Description text column with MaxLength:=100 metadata; Nothing assignments are ignored.
    ''' </summary>
    <VSEditor("", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceGroupDsc Value)"
            ' Returns the model's ResourceGroupDsc, or Nothing without a model.
            If ItemModel IsNot Nothing Then Return ItemModel.ResourceGroupDsc
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OrigValue As String = ItemModel.ResourceGroupDsc
                ' Change is announced for ResourceGroupDsc only; its Edit-mode visibility is not
                ' re-raised here.
                If ChangePropertyValue(ItemModel.ResourceGroupDsc, Value, "ResourceGroupDsc") Then
                    RaisePropertyChanged("ResourceGroupDsc")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ResourceGroupDsc", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ResourceGroupDsc. Its fallback text "Resource Group" is the same as the caption
    ''' for ResourceGroup.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("ResourceGroupDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceGroupDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Blank group description hides the field in Edit mode.
                            If ResourceGroupDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ResourceGroupDsc, falling back to "Enter Resource Group", the same text used for
    ''' ResourceGroup.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceGroupDsc")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ResourceGroupDsc_ToolTip", "Enter Resource Group")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Non-nullable Guid column, defaulting to the Guid default when no model is loaded.
    ''' </summary>
    <VSEditor("", "ResourceID")>
    Public Property ResourceID() As System.Guid
        Get
            ' Design-mode sample Guid for ResourceID.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ResourceID
            Return Nothing
        End Get
        Set(Value As System.Guid)
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                Dim OrigValue As System.Guid = ItemModel.ResourceID
                ' Only ResourceID is announced on change.
                If ChangePropertyValue(ItemModel.ResourceID, Value, "ResourceID") Then
                    RaisePropertyChanged("ResourceID")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ResourceID", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ResourceID, with fallback text "Resource ID".
    ''' </summary>
    Public ReadOnly Property ResourceID_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("ResourceID", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                    End Select
                    ' With no override, ResourceID is visible in every view mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ResourceID, falling back to "Enter Resource ID".
    ''' </summary>
    Public ReadOnly Property ResourceID_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceID")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ResourceID_ToolTip", "Enter Resource ID")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Integer column. Design mode returns 1 and a missing model returns 0, so the field shows in
    ''' design but hides in Edit mode when there is no row.
    ''' </summary>
    <VSEditor("", "ResourceRelationship")>
    Public Property ResourceRelationship() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.ResourceRelationship
            ' Nothing converts to 0 for Integer.
            Return Nothing
        End Get
        Set(Value As Integer)
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                Dim OrigValue As Integer = ItemModel.ResourceRelationship
                ' Only ResourceRelationship is announced; ResourceRelationship_Visible is not
                ' re-raised even though it depends on the value being 0.
                If ChangePropertyValue(ItemModel.ResourceRelationship, Value, "ResourceRelationship") Then
                    RaisePropertyChanged("ResourceRelationship")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ResourceRelationship", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ResourceRelationship, with fallback text "Resource Relationship".
    ''' </summary>
    Public ReadOnly Property ResourceRelationship_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("ResourceRelationship", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceRelationship", "Resource Relationship")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceRelationship_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceRelationship")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Zero counts as empty. For example, a value of 0 hides the field in
                            ' Edit mode and a value of 1 shows it.
                            If ResourceRelationship = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ResourceRelationship, falling back to "Enter Resource Relationship".
    ''' </summary>
    Public ReadOnly Property ResourceRelationship_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceRelationship")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ResourceRelationship_ToolTip", "Enter Resource Relationship")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Integer column following the same rules as ResourceRelationship: design mode gives 1, no
    ''' model gives 0.
    ''' </summary>
    <VSEditor("", "ResourceStatus")>
    Public Property ResourceStatus() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.ResourceStatus
            ' Returns 0 without a model, because Nothing converts to the Integer default.
            Return Nothing
        End Get
        Set(Value As Integer)
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                Dim OrigValue As Integer = ItemModel.ResourceStatus
                ' Only ResourceStatus is announced on change.
                If ChangePropertyValue(ItemModel.ResourceStatus, Value, "ResourceStatus") Then
                    RaisePropertyChanged("ResourceStatus")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ResourceStatus", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ResourceStatus, with fallback text "Resource Status".
    ''' </summary>
    Public ReadOnly Property ResourceStatus_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("ResourceStatus", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceStatus", "Resource Status")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceStatus_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' A status of 0 hides the field in Edit mode; any other number,
                            ' including negatives, shows it.
                            If ResourceStatus = 0 Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ResourceStatus, falling back to "Enter Resource Status".
    ''' </summary>
    Public ReadOnly Property ResourceStatus_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceStatus")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ResourceStatus_ToolTip", "Enter Resource Status")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Optional Guid column. Presence of a value drives ResourceType_IsChecked and Edit-mode
    ''' visibility.
    ''' </summary>
    <VSEditor("", "ResourceType")>
    Public Property ResourceType() As System.Nullable(Of System.Guid)
        Get
            ' Design-mode sample Guid, so ResourceType_IsChecked reads True in design mode.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then Return ItemModel.ResourceType
            Return Nothing
        End Get
        Set(Value As System.Nullable(Of System.Guid))
            'SECTION BELOW HANDLES VALUE CHANGING
            If ItemModel IsNot Nothing Then
                Dim OrigValue As System.Nullable(Of System.Guid) = ItemModel.ResourceType
                ' On a real change ResourceType_Visible is raised too, since Edit-mode visibility
                ' depends on whether a Guid is present.
                If ChangePropertyValue(ItemModel.ResourceType, Value, "ResourceType") Then
                    RaisePropertyChanged("ResourceType")
                    RaisePropertyChanged("ResourceType_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ResourceType", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ResourceType, with fallback text "Resource Type".
    ''' </summary>
    Public ReadOnly Property ResourceType_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("ResourceType", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return LabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Check-box view over ResourceType; the getter reports whether a Guid is stored. The setter
    ''' writes through the ResourceType setter and then logs the flag under its own name.
    ''' </summary>
    Public Property ResourceType_IsChecked As Boolean
        Get
            Return ResourceType.HasValue
        End Get
        Set(Value As Boolean)
            'SECTION BELOW HANDLES VALUE CHANGING
            Dim OrigValue As Boolean = ResourceType.HasValue
            If Not Value Then
                ResourceType = Nothing
            Else
                ResourceType = Nothing
            End If
            ' Raised after the ResourceType setter has run, so listeners re-read the flag and
            ' visibility from the stored value.
            RaisePropertyChanged("ResourceType_IsChecked")
            RaisePropertyChanged("ResourceType_Visible")
            PropertyModified("ResourceType_IsChecked", OrigValue, True) 'So Data Binding can bind to checked property
        End Set
    End Property

    ''' <summary>
    ''' Visibility for ResourceType. Overrides decide first; with none, Edit mode hides it when no
    ''' Guid is stored.
    ''' </summary>
    Public ReadOnly Property ResourceType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Is Nothing is True for a Nullable(Of Guid) without a value, which is
                            ' the same case in which ResourceType_IsChecked is False.
                            If ResourceType Is Nothing Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ResourceType, falling back to "Enter Resource Type".
    ''' </summary>
    Public ReadOnly Property ResourceType_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceType")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ResourceType_ToolTip", "Enter Resource Type")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Description text column with MaxLength:=100 metadata; the setter drops Nothing.
    ''' </summary>
    <VSEditor("", "ResourceTypeDsc", MaxLength:=100)>
    Public Property ResourceTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ResourceTypeDsc Value)"
            ' Returns the model's ResourceTypeDsc, or Nothing without a model.
            If ItemModel IsNot Nothing Then Return ItemModel.ResourceTypeDsc
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OrigValue As String = ItemModel.ResourceTypeDsc
                ' A change also raises ResourceTypeDsc_Visible, because Edit-mode visibility flips
                ' when the text becomes empty or non-empty.
                If ChangePropertyValue(ItemModel.ResourceTypeDsc, Value, "ResourceTypeDsc") Then
                    RaisePropertyChanged("ResourceTypeDsc")
                    RaisePropertyChanged("ResourceTypeDsc_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ResourceTypeDsc", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for ResourceTypeDsc. Its fallback text "Resource Type" is the same as the caption
    ''' for ResourceType.
    ''' </summary>
    Public ReadOnly Property ResourceTypeDsc_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("ResourceTypeDsc", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Nothing or "" hides ResourceTypeDsc in Edit mode.
                            If ResourceTypeDsc = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for ResourceTypeDsc, falling back to "Enter Resource Type".
    ''' </summary>
    Public ReadOnly Property ResourceTypeDsc_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ResourceTypeDsc")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("ResourceTypeDsc_ToolTip", "Enter Resource Type")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Text column with MaxLength:=100 metadata; Nothing assignments are ignored.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public Property SchoolName() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SchoolName Value)"
            ' Returns the model's SchoolName, or Nothing without a model.
            If ItemModel IsNot Nothing Then Return ItemModel.SchoolName
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                Dim OrigValue As String = ItemModel.SchoolName
                ' A change also raises SchoolName_Visible, since an empty name hides the field in
                ' Edit mode.
                If ChangePropertyValue(ItemModel.SchoolName, Value, "SchoolName") Then
                    RaisePropertyChanged("SchoolName")
                    RaisePropertyChanged("SchoolName_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("SchoolName", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for SchoolName, with fallback text "School Name".
    ''' </summary>
    Public ReadOnly Property SchoolName_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("SchoolName", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SchoolName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' An empty school name hides the field in Edit mode; other modes
                            ' always show it.
                            If SchoolName = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for SchoolName, falling back to "Enter School Name".
    ''' </summary>
    Public ReadOnly Property SchoolName_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SchoolName")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("SchoolName_ToolTip", "Enter School Name")
            End If
            Return ToolTip
        End Get
    End Property
    ''' <summary>
    ''' Text column with MaxLength:=30 metadata, using the same null-rejecting setter as the other
    ''' strings.
    ''' </summary>
    <VSEditor("", "Variation", MaxLength:=30)>
    Public Property Variation() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Variation Value)"
            ' Returns the model's Variation, or Nothing without a model.
            If ItemModel IsNot Nothing Then Return ItemModel.Variation
            Return Nothing
        End Get
        Set(Value As String)
            'SECTION BELOW HANDLES VALUE CHANGING
            If Value IsNot Nothing AndAlso ItemModel IsNot Nothing Then
                ' Prior Variation saved for the PropertyModified call below.
                Dim OrigValue As String = ItemModel.Variation
                If ChangePropertyValue(ItemModel.Variation, Value, "Variation") Then
                    RaisePropertyChanged("Variation")
                End If
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Variation", OrigValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Caption for Variation; key and fallback text are both "Variation".
    ''' </summary>
    Public ReadOnly Property Variation_Label As String
        Get
            Dim LabelDsc As String = ""
            'If no language overrides found then use labeldsc
            If UserGetLabelDsc("Variation", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Variation", "Variation")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Variation_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Variation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                            ' Nothing or "" hides Variation in Edit mode.
                            If Variation = "" Then Return False Else Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip for Variation, falling back to "Enter Variation".
    ''' </summary>
    Public ReadOnly Property Variation_ToolTip As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("Variation")
            If ToolTip = "" Then
                ToolTip = XperiosLanguage.GetLanguageString("Variation_ToolTip", "Enter Variation")
            End If
            Return ToolTip
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Delegates to the owning collection's RootViewModel. An item with no parent, including every
    ''' item built in design mode, reports Nothing rather than throwing.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds an item for the given collection. When Attach is True the item also joins the
    ''' collection's VmList, and its setters will flag the collection modified.
    ''' </summary>
    Public Sub New(ByVal ParentCollection As ResourceAssignment_SelectByTeacherIDViewModelCollection, ByVal Attach As Boolean)
        ' The base constructor runs before any parent link exists, so base initialisation cannot
        ' reach ParentCollection.
        MyBase.New()
        ' In design mode the item is left unlinked: ParentListCollection stays unset, Attached
        ' keeps its default and nothing is added to VmList.
        If Bootstrapper.IsDesignMode = False Then
            ' Must come before the VmList add below. Inside this constructor the parameter hides
            ' the ParentCollection property, so Me.ParentCollection reads this freshly assigned
            ' ParentListCollection.
            ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                ' Adds this item to the parent's list only when attached. Constructing twice for
                ' the same parent therefore adds two separate items, with no duplicate check here.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' ItemTypeDsc is set in both design and runtime mode, before InitialiseViewModel, so
        ' initialisation can read it.
        ItemTypeDsc = "ResourceAssignment_SelectByTeacherIDs"
        ' Called last, after parent, attachment and ItemTypeDsc are in place, so any base-class
        ' initialisation sees the fully linked item.
        InitialiseViewModel()
    End Sub

End Class
