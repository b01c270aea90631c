' Exposes one job-manifest configuration row to the UI by wrapping a
' Configuration_SelectJobManifestModel held in the base class's ItemModelBase. Each of the nine
' nullable integer counters follows the same pattern: a data property that reads and writes the
' model, plus Label, IsChecked, Visible and ToolTip companions that a view binds to. Every write
' goes through ChangePropertyValue, then marks the model, this item and (when attached) the owning
' collection as modified, and reports the old value through PropertyModified. Parent relationships
' come from the collection passed to the constructor, and the constructor decides whether the item
' is also added to that collection's VmList.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Public Class Configuration_SelectJobManifestViewModel
    Inherits ListItemBaseViewModel
    ''' <summary>
    ''' Casts the base class's untyped parent list to the concrete collection type; it yields
    ''' Nothing when no parent was set, as in design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection() As Configuration_SelectJobManifestViewModelCollection
        Get
            Return CType(Me.ParentListCollection, Configuration_SelectJobManifestViewModelCollection)
        End Get
    End Property
    ''' <summary>
    ''' Typed view of ItemModelBase; all data properties below read and write through it, so they do
    ''' nothing useful until a model is assigned.
    ''' </summary>
    Public Property ItemModel() As Xperios.Models.Configuration_SelectJobManifestModel
        Get
            Return CType(Me.ItemModelBase, Xperios.Models.Configuration_SelectJobManifestModel)
        End Get
        Set(value As Xperios.Models.Configuration_SelectJobManifestModel)
            Me.ItemModelBase = value
        End Set
    End Property
#Region " Data Properties "
    ''' <summary>
    ''' The VSEditor attribute ties this property to the editor under the name given in its second
    ''' argument.
    ''' </summary>
    <VSEditor("", "ActiveReportPeriods")>
    Public Property ActiveReportPeriods() As Integer?
        Get
            ' The designer gets a fixed 1 so bound controls show a value without a real model.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then Return Nothing
            ' The null test and the final Return Nothing give the same result as returning the
            ' model value directly: an unset counter comes back as Nothing.
            If ItemModel.ActiveReportPeriods IsNot Nothing Then
                Return ItemModel.ActiveReportPeriods
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            ' Without a model there is nothing to store, so the write is dropped and no modified
            ' flags are raised.
            If ItemModel Is Nothing Then
                Exit Property
            End If
            ' The previous value is captured before ChangePropertyValue replaces it, so
            ' PropertyModified can report old versus new.
            Dim OldValue = ItemModel.ActiveReportPeriods
            ' Change notifications for the value and its visibility are raised only when
            ' ChangePropertyValue returns True; visibility is re-notified because AutoHide depends
            ' on whether the value is zero.
            If ChangePropertyValue(ItemModel.ActiveReportPeriods, value, NameOf(ActiveReportPeriods)) Then
                RaisePropertyChanged(NameOf(ActiveReportPeriods))
                RaisePropertyChanged(NameOf(ActiveReportPeriods_Visible))
            End If
            ' The modified flags and PropertyModified below run even when ChangePropertyValue
            ' reports no change, so assigning the same value still marks the row dirty.
            ItemModel.MarkAsModified()
            ' Only an attached item is in the parent's VmList, so only then is the collection
            ' flagged; a detached item keeps its changes to itself.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(NameOf(ActiveReportPeriods), OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' A user-supplied label wins; otherwise the language table is asked for the property name,
    ''' with the English text as the fallback.
    ''' </summary>
    Public ReadOnly Property ActiveReportPeriods_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(ActiveReportPeriods), label) Then
                label = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(ActiveReportPeriods), "Active Report Periods")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The check state is derived, not stored: it is True exactly when the counter holds a value.
    ''' </summary>
    Public Property ActiveReportPeriods_IsChecked() As Boolean
        Get
            Return ActiveReportPeriods.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = ActiveReportPeriods.HasValue
            ' Unchecking clears the counter through the data property's setter, so the model and
            ' collection are flagged as modified; checking does not set a value, so the getter
            ' stays False until a number is entered.
            If Not value Then
                ActiveReportPeriods = Nothing
            End If
            ' Both notifications are raised even when nothing changed, so bindings refresh after
            ' every toggle.
            RaisePropertyChanged(NameOf(ActiveReportPeriods_IsChecked))
            RaisePropertyChanged(NameOf(ActiveReportPeriods_Visible))
            PropertyModified(NameOf(ActiveReportPeriods_IsChecked), OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility comes from the user-code rule for this field: suppress hides, force shows, and
    ''' any value outside the three listed ones hides.
    ''' </summary>
    Public ReadOnly Property ActiveReportPeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActiveReportPeriods))
                Case TortenixCoreEnums.CheckVisibilityEnum.SuppressVisibility
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibility
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Under AutoHide the field hides only in Normal view and only when the counter
                    ' is exactly 0; every other view mode shows it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' For a Nothing counter the comparison yields Nothing, which VB's If
                        ' treats as False, so the field stays visible; for example 0 hides it
                        ' while 5 or Nothing shows it.
                        Return If(ActiveReportPeriods = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property
    ''' <summary>
    ''' A user-defined tooltip takes priority; VB's "" comparison also matches a Nothing result,
    ''' which falls back to the generated prompt.
    ''' </summary>
    Public ReadOnly Property ActiveReportPeriods_ToolTip() As String
        Get
            Dim tip As String = Me.UserDefinedToolTip(NameOf(ActiveReportPeriods))
            If tip = "" Then tip = "Enter ActiveReportPeriods"
            Return tip
        End Get
    End Property
    ''' <summary>
    ''' Same read/write pattern as ActiveReportPeriods, stored in the model's BookingReminderCount.
    ''' </summary>
    <VSEditor("", "BookingReminderCount")>
    Public Property BookingReminderCount() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.BookingReminderCount IsNot Nothing Then
                Return ItemModel.BookingReminderCount
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            ' A missing model makes the assignment a silent no-op.
            If ItemModel Is Nothing Then
                Exit Property
            End If
            ' Old value is kept for the PropertyModified call that ends this setter.
            Dim OldValue = ItemModel.BookingReminderCount
            If ChangePropertyValue(ItemModel.BookingReminderCount, value, NameOf(BookingReminderCount)) Then
                RaisePropertyChanged(NameOf(BookingReminderCount))
                RaisePropertyChanged(NameOf(BookingReminderCount_Visible))
            End If
            ' Dirty flags are set on the model, the collection (if attached) and this row whether
            ' or not the value differed.
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(NameOf(BookingReminderCount), OldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Label lookup order: user description first, then the language string keyed by the property
    ''' name.
    ''' </summary>
    Public ReadOnly Property BookingReminderCount_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(BookingReminderCount), label) Then
                label = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(BookingReminderCount), "Booking Reminder Count")
            End If
            Return label
        End Get
    End Property

    Public Property BookingReminderCount_IsChecked() As Boolean
        Get
            Return BookingReminderCount.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = BookingReminderCount.HasValue
            ' Passing False nulls the counter via its own setter; passing True leaves the current
            ' value as it is.
            If Not value Then
                BookingReminderCount = Nothing
            End If
            RaisePropertyChanged(NameOf(BookingReminderCount_IsChecked))
            RaisePropertyChanged(NameOf(BookingReminderCount_Visible))
            PropertyModified(NameOf(BookingReminderCount_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property BookingReminderCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(BookingReminderCount))
                Case TortenixCoreEnums.CheckVisibilityEnum.SuppressVisibility
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibility
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' In Normal view a count of 0 hides the field, while a Nothing count keeps it
                    ' visible because the comparison result is not True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return If(BookingReminderCount = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property
    ''' <summary>
    ''' Falls back to "Enter BookingReminderCount" when no user tooltip is defined.
    ''' </summary>
    Public ReadOnly Property BookingReminderCount_ToolTip() As String
        Get
            Dim tip As String = Me.UserDefinedToolTip(NameOf(BookingReminderCount))
            If tip = "" Then tip = "Enter BookingReminderCount"
            Return tip
        End Get
    End Property
    ''' <summary>
    ''' Counter backed by the model's GroupProgressionCount, following the shared get/set pattern.
    ''' </summary>
    <VSEditor("", "GroupProgressionCount")>
    Public Property GroupProgressionCount() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' Outside design mode, a missing model reads as Nothing rather than raising an error.
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.GroupProgressionCount IsNot Nothing Then
                Return ItemModel.GroupProgressionCount
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim OldValue = ItemModel.GroupProgressionCount
            ' The visibility property is re-notified together with the value because a change to
            ' or from 0 can flip AutoHide.
            If ChangePropertyValue(ItemModel.GroupProgressionCount, value, NameOf(GroupProgressionCount)) Then
                RaisePropertyChanged(NameOf(GroupProgressionCount))
                RaisePropertyChanged(NameOf(GroupProgressionCount_Visible))
            End If
            ItemModel.MarkAsModified()
            ' The parent collection is flagged only for attached rows, matching the constructor,
            ' which adds only attached rows to VmList.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(NameOf(GroupProgressionCount), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property GroupProgressionCount_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(GroupProgressionCount), label) Then
                label = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(GroupProgressionCount), "Group Progression Count")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' IsChecked reads True for any stored number, including 0.
    ''' </summary>
    Public Property GroupProgressionCount_IsChecked() As Boolean
        Get
            Return GroupProgressionCount.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = GroupProgressionCount.HasValue
            If Not value Then
                ' Clearing here raises the data property's own notifications and modified flags
                ' before the checkbox notifications below.
                GroupProgressionCount = Nothing
            End If
            RaisePropertyChanged(NameOf(GroupProgressionCount_IsChecked))
            RaisePropertyChanged(NameOf(GroupProgressionCount_Visible))
            PropertyModified(NameOf(GroupProgressionCount_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property GroupProgressionCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupProgressionCount))
                Case TortenixCoreEnums.CheckVisibilityEnum.SuppressVisibility
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibility
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Non-Normal view modes always show the field under AutoHide, whatever the
                    ' value.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return If(GroupProgressionCount = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property GroupProgressionCount_ToolTip() As String
        Get
            Dim tip As String = Me.UserDefinedToolTip(NameOf(GroupProgressionCount))
            If tip = "" Then tip = "Enter GroupProgressionCount"
            Return tip
        End Get
    End Property
    ''' <summary>
    ''' Counter backed by the model's HireProgressCount.
    ''' </summary>
    <VSEditor("", "HireProgressCount")>
    Public Property HireProgressCount() As Integer?
        Get
            ' Design mode shortcut so layouts render with sample data.
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.HireProgressCount IsNot Nothing Then
                Return ItemModel.HireProgressCount
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim OldValue = ItemModel.HireProgressCount
            ' When ChangePropertyValue returns False, neither the value nor its visibility is
            ' re-notified, but PropertyModified still runs.
            If ChangePropertyValue(ItemModel.HireProgressCount, value, NameOf(HireProgressCount)) Then
                RaisePropertyChanged(NameOf(HireProgressCount))
                RaisePropertyChanged(NameOf(HireProgressCount_Visible))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(NameOf(HireProgressCount), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireProgressCount_Label() As String
        Get
            Dim label As String = ""
            ' If UserGetLabelDsc fails, the label it may have written is replaced by the language
            ' lookup.
            If Not UserGetLabelDsc(NameOf(HireProgressCount), label) Then
                label = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(HireProgressCount), "Hire Progress Count")
            End If
            Return label
        End Get
    End Property

    Public Property HireProgressCount_IsChecked() As Boolean
        Get
            Return HireProgressCount.HasValue
        End Get
        Set(value As Boolean)
            ' The previous check state is recorded for PropertyModified, which receives the
            ' IsChecked name rather than the data property name.
            Dim OldValue = HireProgressCount.HasValue
            If Not value Then
                HireProgressCount = Nothing
            End If
            RaisePropertyChanged(NameOf(HireProgressCount_IsChecked))
            RaisePropertyChanged(NameOf(HireProgressCount_Visible))
            PropertyModified(NameOf(HireProgressCount_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property HireProgressCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(HireProgressCount))
                Case TortenixCoreEnums.CheckVisibilityEnum.SuppressVisibility
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibility
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Example: HireProgressCount = 0 in Normal view under AutoHide returns
                        ' False; 3 returns True.
                        Return If(HireProgressCount = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property HireProgressCount_ToolTip() As String
        Get
            Dim tip As String = Me.UserDefinedToolTip(NameOf(HireProgressCount))
            ' Default prompt text is built from the property name.
            If tip = "" Then tip = "Enter HireProgressCount"
            Return tip
        End Get
    End Property
    ''' <summary>
    ''' Counter backed by the model's OpenConsultations.
    ''' </summary>
    <VSEditor("", "OpenConsultations")>
    Public Property OpenConsultations() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.OpenConsultations IsNot Nothing Then
                Return ItemModel.OpenConsultations
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            ' No model means no store, no notifications and no dirty flags.
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim OldValue = ItemModel.OpenConsultations
            If ChangePropertyValue(ItemModel.OpenConsultations, value, NameOf(OpenConsultations)) Then
                RaisePropertyChanged(NameOf(OpenConsultations))
                RaisePropertyChanged(NameOf(OpenConsultations_Visible))
            End If
            ItemModel.MarkAsModified()
            ' Attached rows propagate their dirty state to the owning collection.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(NameOf(OpenConsultations), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property OpenConsultations_Label() As String
        Get
            Dim label As String = ""
            ' Label resolution is the same as for the other counters, with "Open Consultations" as
            ' the English default.
            If Not UserGetLabelDsc(NameOf(OpenConsultations), label) Then
                label = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(OpenConsultations), "Open Consultations")
            End If
            Return label
        End Get
    End Property

    Public Property OpenConsultations_IsChecked() As Boolean
        Get
            Return OpenConsultations.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = OpenConsultations.HasValue
            ' Only an uncheck has an effect on the stored value.
            If Not value Then
                OpenConsultations = Nothing
            End If
            RaisePropertyChanged(NameOf(OpenConsultations_IsChecked))
            RaisePropertyChanged(NameOf(OpenConsultations_Visible))
            PropertyModified(NameOf(OpenConsultations_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property OpenConsultations_Visible As Boolean
        Get
            ' The visibility rule is asked for this field by name, so user code can override it
            ' field by field.
            Select Case UserCodeCheckVisibility(NameOf(OpenConsultations))
                Case TortenixCoreEnums.CheckVisibilityEnum.SuppressVisibility
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibility
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return If(OpenConsultations = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property OpenConsultations_ToolTip() As String
        Get
            ' A user tooltip, when present, is returned unchanged.
            Dim tip As String = Me.UserDefinedToolTip(NameOf(OpenConsultations))
            If tip = "" Then tip = "Enter OpenConsultations"
            Return tip
        End Get
    End Property
    ''' <summary>
    ''' Counter backed by the model's TuitionProgressionCount.
    ''' </summary>
    <VSEditor("", "TuitionProgressionCount")>
    Public Property TuitionProgressionCount() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.TuitionProgressionCount IsNot Nothing Then
                Return ItemModel.TuitionProgressionCount
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim OldValue = ItemModel.TuitionProgressionCount
            ' OldValue was read before this call, so it still holds the pre-change value even if
            ' the model value is replaced here.
            If ChangePropertyValue(ItemModel.TuitionProgressionCount, value, NameOf(TuitionProgressionCount)) Then
                RaisePropertyChanged(NameOf(TuitionProgressionCount))
                RaisePropertyChanged(NameOf(TuitionProgressionCount_Visible))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            ' The row itself is flagged modified last, after the model and collection.
            Me.Modified = True
            PropertyModified(NameOf(TuitionProgressionCount), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TuitionProgressionCount_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(TuitionProgressionCount), label) Then
                label = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(TuitionProgressionCount), "Tuition Progression Count")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' Unchecking sets the counter to Nothing through the data setter, so the model and row are
    ''' flagged as modified.
    ''' </summary>
    Public Property TuitionProgressionCount_IsChecked() As Boolean
        Get
            Return TuitionProgressionCount.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = TuitionProgressionCount.HasValue
            If Not value Then
                TuitionProgressionCount = Nothing
            End If
            RaisePropertyChanged(NameOf(TuitionProgressionCount_IsChecked))
            RaisePropertyChanged(NameOf(TuitionProgressionCount_Visible))
            PropertyModified(NameOf(TuitionProgressionCount_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property TuitionProgressionCount_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(TuitionProgressionCount))
                Case TortenixCoreEnums.CheckVisibilityEnum.SuppressVisibility
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibility
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Only a stored 0 in Normal view hides this field under AutoHide.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return If(TuitionProgressionCount = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property TuitionProgressionCount_ToolTip() As String
        Get
            Dim tip As String = Me.UserDefinedToolTip(NameOf(TuitionProgressionCount))
            If tip = "" Then tip = "Enter TuitionProgressionCount"
            Return tip
        End Get
    End Property
    ''' <summary>
    ''' Counter backed by the model's UnconfirmedLessonCount.
    ''' </summary>
    <VSEditor("", "UnconfirmedLessonCount")>
    Public Property UnconfirmedLessonCount() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.UnconfirmedLessonCount IsNot Nothing Then
                Return ItemModel.UnconfirmedLessonCount
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            ' The setter guards against a missing model in the same way as the getter.
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim OldValue = ItemModel.UnconfirmedLessonCount
            ' Notifications depend on ChangePropertyValue's result; dirty tracking does not.
            If ChangePropertyValue(ItemModel.UnconfirmedLessonCount, value, NameOf(UnconfirmedLessonCount)) Then
                RaisePropertyChanged(NameOf(UnconfirmedLessonCount))
                RaisePropertyChanged(NameOf(UnconfirmedLessonCount_Visible))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(NameOf(UnconfirmedLessonCount), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property UnconfirmedLessonCount_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(UnconfirmedLessonCount), label) Then
                label = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(UnconfirmedLessonCount), "Unconfirmed Lesson Count")
            End If
            Return label
        End Get
    End Property

    Public Property UnconfirmedLessonCount_IsChecked() As Boolean
        Get
            ' True whenever a count is stored, zero included.
            Return UnconfirmedLessonCount.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = UnconfirmedLessonCount.HasValue
            If Not value Then
                UnconfirmedLessonCount = Nothing
            End If
            RaisePropertyChanged(NameOf(UnconfirmedLessonCount_IsChecked))
            RaisePropertyChanged(NameOf(UnconfirmedLessonCount_Visible))
            PropertyModified(NameOf(UnconfirmedLessonCount_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property UnconfirmedLessonCount_Visible As Boolean
        Get
            ' An unrecognised visibility result falls to Case Else and hides the field.
            Select Case UserCodeCheckVisibility(NameOf(UnconfirmedLessonCount))
                Case TortenixCoreEnums.CheckVisibilityEnum.SuppressVisibility
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibility
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return If(UnconfirmedLessonCount = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property UnconfirmedLessonCount_ToolTip() As String
        Get
            Dim tip As String = Me.UserDefinedToolTip(NameOf(UnconfirmedLessonCount))
            If tip = "" Then tip = "Enter UnconfirmedLessonCount"
            Return tip
        End Get
    End Property
    ''' <summary>
    ''' Counter backed by the model's UnpaidInvoices.
    ''' </summary>
    <VSEditor("", "UnpaidInvoices")>
    Public Property UnpaidInvoices() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.UnpaidInvoices IsNot Nothing Then
                Return ItemModel.UnpaidInvoices
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim OldValue = ItemModel.UnpaidInvoices
            ' Both the value and its visibility companion are refreshed on a real change.
            If ChangePropertyValue(ItemModel.UnpaidInvoices, value, NameOf(UnpaidInvoices)) Then
                RaisePropertyChanged(NameOf(UnpaidInvoices))
                RaisePropertyChanged(NameOf(UnpaidInvoices_Visible))
            End If
            ItemModel.MarkAsModified()
            ' Dirty state reaches the collection only for rows that were added to it.
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(NameOf(UnpaidInvoices), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property UnpaidInvoices_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(UnpaidInvoices), label) Then
                label = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(UnpaidInvoices), "Unpaid Invoices")
            End If
            Return label
        End Get
    End Property

    ''' <summary>
    ''' The checkbox mirrors whether a count exists and can only clear it.
    ''' </summary>
    Public Property UnpaidInvoices_IsChecked() As Boolean
        Get
            Return UnpaidInvoices.HasValue
        End Get
        Set(value As Boolean)
            Dim OldValue = UnpaidInvoices.HasValue
            If Not value Then
                UnpaidInvoices = Nothing
            End If
            RaisePropertyChanged(NameOf(UnpaidInvoices_IsChecked))
            RaisePropertyChanged(NameOf(UnpaidInvoices_Visible))
            PropertyModified(NameOf(UnpaidInvoices_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property UnpaidInvoices_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UnpaidInvoices))
                Case TortenixCoreEnums.CheckVisibilityEnum.SuppressVisibility
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibility
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Example: UnpaidInvoices = 0 with AutoHide in Normal view is hidden; any
                    ' other view mode shows it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return If(UnpaidInvoices = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property UnpaidInvoices_ToolTip() As String
        Get
            Dim tip As String = Me.UserDefinedToolTip(NameOf(UnpaidInvoices))
            If tip = "" Then tip = "Enter UnpaidInvoices"
            Return tip
        End Get
    End Property
    ''' <summary>
    ''' Counter backed by the model's UnsignedSLAs; its English label default is "Unsigned SLAs".
    ''' </summary>
    <VSEditor("", "UnsignedSLAs")>
    Public Property UnsignedSLAs() As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.UnsignedSLAs IsNot Nothing Then
                Return ItemModel.UnsignedSLAs
            End If
            Return Nothing
        End Get
        Set(value As Integer?)
            If ItemModel Is Nothing Then
                Exit Property
            End If
            Dim OldValue = ItemModel.UnsignedSLAs
            ' PropertyModified below receives the value captured just before this call.
            If ChangePropertyValue(ItemModel.UnsignedSLAs, value, NameOf(UnsignedSLAs)) Then
                RaisePropertyChanged(NameOf(UnsignedSLAs))
                RaisePropertyChanged(NameOf(UnsignedSLAs_Visible))
            End If
            ItemModel.MarkAsModified()
            If Me.Attached Then
                ParentCollection.Modified = True
            End If
            Me.Modified = True
            PropertyModified(NameOf(UnsignedSLAs), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property UnsignedSLAs_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc(NameOf(UnsignedSLAs), label) Then
                label = Xperios.ViewModels.XperiosLanguage.GetLanguageString(NameOf(UnsignedSLAs), "Unsigned SLAs")
            End If
            Return label
        End Get
    End Property

    Public Property UnsignedSLAs_IsChecked() As Boolean
        Get
            Return UnsignedSLAs.HasValue
        End Get
        Set(value As Boolean)
            ' The old check state is passed to PropertyModified even when the toggle did not clear
            ' anything.
            Dim OldValue = UnsignedSLAs.HasValue
            If Not value Then
                UnsignedSLAs = Nothing
            End If
            RaisePropertyChanged(NameOf(UnsignedSLAs_IsChecked))
            RaisePropertyChanged(NameOf(UnsignedSLAs_Visible))
            PropertyModified(NameOf(UnsignedSLAs_IsChecked), OldValue, True)
        End Set
    End Property

    Public ReadOnly Property UnsignedSLAs_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(UnsignedSLAs))
                Case TortenixCoreEnums.CheckVisibilityEnum.SuppressVisibility
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.ForceVisibility
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.AutoHide
                    ' Zero hides, a positive count or Nothing shows, matching the other counters.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return If(UnsignedSLAs = 0, False, True)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get

    End Property
    Public ReadOnly Property UnsignedSLAs_ToolTip() As String
        Get
            ' Same tooltip fallback rule as the other fields.
            Dim tip As String = Me.UserDefinedToolTip(NameOf(UnsignedSLAs))
            If tip = "" Then tip = "Enter UnsignedSLAs"
            Return tip
        End Get
    End Property
#End Region
#Region " Overriden Core ViewModel Properties "
    ''' <summary>
    ''' The updateable parent is taken from the owning collection; a row without a collection
    ''' returns Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property ParentUpdateableViewModel() As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' The container parent is likewise inherited from the collection, so only collection-owned
    ''' rows report one.
    ''' </summary>
    Public Overrides ReadOnly Property ParentContainerViewModel() As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Outside design mode the row is linked to its collection; with Attach True it is also
    ''' appended to VmList, which the setters rely on when they flag the collection.
    ''' </summary>
    Public Sub New(ParentCollection As Configuration_SelectJobManifestViewModelCollection, Attach As Boolean)
        ' In design mode no parent is stored and Attached keeps its default, so the setters never
        ' touch a collection.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Attached = Attach
            If Attach Then
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' The item type description is assigned before the two initialisation calls, so it is
        ' already set when they run.
        ItemTypeDsc = "Configuration_SelectJobManifests"
        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Builds a sample row for the designer: a fresh collection and an empty model are attached so
    ''' bindings resolve, while the getters return 1 in design mode.
    ''' </summary>
    Public Shared ReadOnly Property Configuration_SelectJobManifestViewModel_DesignMode() As Configuration_SelectJobManifestViewModel
        Get
            Dim selectable As New Configuration_SelectJobManifestViewModel(New Configuration_SelectJobManifestViewModelCollection, True)
            ' An empty model is assigned so ItemModel is not Nothing for design-time bindings.
            selectable.ItemModelBase = New Xperios.Models.Configuration_SelectJobManifestModel
            Return selectable
        End Get
    End Property

#End Region
End Class
