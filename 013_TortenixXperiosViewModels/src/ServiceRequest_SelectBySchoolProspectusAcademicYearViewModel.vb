' Wraps one ServiceRequest_SelectBySchoolProspectusAcademicYearModel row as an item in a list view
' model, exposing each column as a bindable property. Every field property reads from the typed
' model and writes back through ChangePropertyValue. Each write then flags the model, the item
' and, when attached, the parent collection as modified, and reports the old value through
' PropertyModified. Companion _Label, _Visible, _ToolTip and, for dates, _Formatted properties
' first ask the base class's user hooks and then fall back to built-in defaults. Nullable columns
' also get an _IsChecked property that toggles the value on or off.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models

''' <summary>
''' Instances are built by the constructor below, which may register the item in the parent
''' collection's VmList. ParentCollection and ItemModel give typed access to the untyped storage
''' kept by ListItemBaseViewModel.
''' </summary>
Public Class ServiceRequest_SelectBySchoolProspectusAcademicYearViewModel
    Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel


#Region "Parent accessors"
    '''<summary>
    '''Access parent collection
    '''</summary>
    Public ReadOnly Property ParentCollection() As ServiceRequest_SelectBySchoolProspectusAcademicYearViewModelCollection
        Get
            ' The base value is implicitly converted to the typed collection. A collection of any
            ' other type makes this throw InvalidCastException, while Nothing passes through as
            ' Nothing.
            Return Me.ParentListCollection
        End Get
    End Property
#End Region
#Region "Model access"
    '''<summary>
    '''Access item model
    '''</summary>
    Public Property ItemModel() As ServiceRequest_SelectBySchoolProspectusAcademicYearModel
        Get
            ' Typed view over ItemModelBase; the same implicit conversion applies, so storing a
            ' model of another class there makes this getter throw.
            Return Me.ItemModelBase
        End Get
        Set(Value As ServiceRequest_SelectBySchoolProspectusAcademicYearModel)
            ' Swapping the model here does not raise change notifications for the field
            ' properties; bindings keep their old values until something raises them.
            Me.ItemModelBase = Value
        End Set
    End Property
#End Region
#Region "Model Property accessors and models"
    ''' <summary>
    ''' The attribute records the tblServiceRequest table and AcademicYear column for this property;
    ''' every field property below carries the same attribute with its own column name.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "AcademicYear")>
    Public Property AcademicYear() As System.Guid
        Get
            ' Design mode is checked before the model, so a designer surface gets a fixed sample
            ' even when a model is present.
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.AcademicYear
            Else
                ' Nothing in a function returning Guid yields the type's default value, not a
                ' null, so callers cannot tell a missing model from a model holding that default.
                Return Nothing
            End If
        End Get
        Set(Value As System.Guid)
            ' Without a model the assignment is dropped silently: no change notification, no
            ' modified flag and no PropertyModified call.
            If ItemModel Is Nothing = False Then
                ' The old value is captured before ChangePropertyValue runs, because afterwards
                ' the model already holds the new value and PropertyModified needs the previous
                ' one.
                Dim ov As System.Guid = ItemModel.AcademicYear
                ' ChangePropertyValue is given the model property, the incoming value and the
                ' property name; PropertyChanged is raised only when it returns True.
                If ChangePropertyValue(ItemModel.AcademicYear, Value, "AcademicYear") = True Then
                    RaisePropertyChanged("AcademicYear")
                End If
                ' These flags are set whatever ChangePropertyValue returned, so assigning the
                ' current value again still marks the model and the item as modified.
                ItemModel.MarkAsModified()
                ' Only an item registered with its collection pushes the modified flag up; a
                ' detached item keeps the change local to itself.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The final True is passed unchanged in every PropertyModified call in this class,
                ' alongside the property name and the captured old value.
                PropertyModified("AcademicYear", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property AcademicYear_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' UserGetLabelDsc may fill LabelDsc and return True to override the caption; only when
            ' it returns False is the language lookup used, with key "AcademicYear" and fallback
            ' text "Academic Year".
            If UserGetLabelDsc("AcademicYear", LabelDsc) = False Then
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Visible() As Boolean
        Get
            ' UserCodeCheckVisibility yields a tri-state: forced hidden, forced shown, or Auto,
            ' which leaves the choice to the rule in the Auto branch.
            Select Case UserCodeCheckVisibility("AcademicYear")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' For this non-nullable key Auto shows the field in every view mode, unlike the
                ' nullable and numeric fields further down, which may hide empty values.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Dim vm As Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
            End Select
            ' Reached only when the hook returns a value outside the three handled cases; the
            ' field is then hidden.
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property AcademicYear_ToolTip() As String
        Get
            Dim ttp As String = Me.UserDefinedToolTip("AcademicYear")
            ' Visual Basic string "=" treats Nothing as equal to "", so a Nothing tooltip from
            ' UserDefinedToolTip comes back as an empty string rather than Nothing.
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same read/write pattern as AcademicYear, bound to the ActivityRate column of the model.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "ActivityRate")>
    Public Property ActivityRate() As System.Guid
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.ActivityRate
            Else
                ' With no model the getter returns the Guid default, so a binding shows that value
                ' instead of failing.
                Return Nothing
            End If
        End Get
        Set(Value As System.Guid)
            If ItemModel Is Nothing = False Then
                Dim ov As System.Guid = ItemModel.ActivityRate
                ' Old value, change check, notification and modified flags run in the same order
                ' as in AcademicYear; PropertyModified receives "ActivityRate" and the value held
                ' before the write.
                If ChangePropertyValue(ItemModel.ActivityRate, Value, "ActivityRate") = True Then
                    RaisePropertyChanged("ActivityRate")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ActivityRate", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityRate_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Label override hook first; otherwise the language lookup with key "ActivityRate" and
            ' fallback "Activity Rate".
            If UserGetLabelDsc("ActivityRate", LabelDsc) = False Then
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Auto again resolves to visible regardless of view mode, since an always-present
                ' Guid has no empty state to hide.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Dim vm As Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property ActivityRate_ToolTip() As String
        Get
            ' Returns the user-defined tooltip for "ActivityRate", or "" when none is set.
            Dim ttp As String = Me.UserDefinedToolTip("ActivityRate")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    Public ReadOnly Property DateApprovedByTeacher_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            ' A user hook may supply the whole display string; when it declines, the default date
            ' formatting below runs.
            If UserGetFormattedValue("DateApprovedByTeacher", FormattedValue) = False Then
                If Me.DateApprovedByTeacher.HasValue = True Then
                    ' The pattern gives a two-digit day, the culture's abbreviated month name and
                    ' a two-digit year separated by hyphens, with month names taken from the
                    ' current UI culture rather than the formatting culture.
                    FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateApprovedByTeacher)
                End If
            End If
            ' With no hook result and no date the text is "", so an empty column shows blank
            ' rather than a minimum date.
            Return FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' Nullable date column: the getter hands back null when the model holds no value, and the
    ''' setter accepts null to clear it.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "DateApprovedByTeacher")>
    Public Property DateApprovedByTeacher() As System.Nullable(Of Date)
        Get
            If IsDesignMode Then
                ' CType from a string to Date parses using the current culture, so this
                ' design-mode sample depends on that culture accepting the day-month-year text.
                Return CType("01-Jan-2000", Date)
            ElseIf ItemModel Is Nothing = False Then
                ' A model value without HasValue is returned as Nothing, which for Nullable(Of
                ' Date) is a real null rather than a default date.
                If ItemModel.DateApprovedByTeacher.HasValue = True Then
                    Return ItemModel.DateApprovedByTeacher
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As System.Nullable(Of Date))
            If ItemModel Is Nothing = False Then
                Dim ov As System.Nullable(Of Date) = ItemModel.DateApprovedByTeacher
                ' Besides the property itself, _Formatted and _Visible are raised, because both
                ' are computed from this date and bindings to them would otherwise go stale.
                If ChangePropertyValue(ItemModel.DateApprovedByTeacher, Value, "DateApprovedByTeacher") = True Then
                    RaisePropertyChanged("DateApprovedByTeacher")
                    RaisePropertyChanged("DateApprovedByTeacher_Formatted")
                    RaisePropertyChanged("DateApprovedByTeacher_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("DateApprovedByTeacher", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property DateApprovedByTeacher_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Caption lookup for "DateApprovedByTeacher", falling back to "Date Approved By
            ' Teacher" when no user override exists.
            If UserGetLabelDsc("DateApprovedByTeacher", LabelDsc) = False Then
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("DateApprovedByTeacher", "Date Approved By Teacher")
            End If
            Return LabelDsc
        End Get
    End Property
    '''<summary>
    '''Checkbox "DateApprovedByTeacher" to toggle null value DateApprovedByTeacher
    '''</summary>
    Public Property DateApprovedByTeacher_IsChecked() As Boolean
        Get
            ' Checked means the date currently has a value; a null date reads as unchecked.
            Return Me.DateApprovedByTeacher.HasValue
        End Get
        Set(Value As Boolean)
            ' The checked state before the change is kept so PropertyModified can report the old
            ' boolean.
            Dim ov As Boolean = Me.DateApprovedByTeacher.HasValue
            If Value = False Then
                ' Assigning through Me.DateApprovedByTeacher runs that property's full setter, so
                ' the date's own notifications, modified flags and PropertyModified also fire
                ' here.
                Me.DateApprovedByTeacher = System.DateTime.MinValue
            Else
                ' Checking the box fills in today's date with the time of day stripped by .Date.
                Me.DateApprovedByTeacher = System.DateTime.Now.Date
            End If
            ' These notifications are raised unconditionally, even when the toggle leaves the
            ' state as it was.
            RaisePropertyChanged("DateApprovedByTeacher_IsChecked")
            RaisePropertyChanged("DateApprovedByTeacher_Visible")
            ' This makes a second PropertyModified call, under the _IsChecked name, after the one
            ' the date setter already made for the date itself.
            PropertyModified("DateApprovedByTeacher_IsChecked", ov, True)
        End Set
    End Property
    Public ReadOnly Property DateApprovedByTeacher_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateApprovedByTeacher")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' In Normal view mode Auto hides an empty date; in any other view mode the
                    ' field is shown so it can be filled in. For example, a null date in Normal
                    ' gives False, and the same null in another mode gives True.
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        Return Me.DateApprovedByTeacher.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property DateApprovedByTeacher_ToolTip() As String
        Get
            ' User-defined tooltip for "DateApprovedByTeacher", or "" when none is defined.
            Dim ttp As String = Me.UserDefinedToolTip("DateApprovedByTeacher")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Integer column; unlike the dates it has no null state, so zero stands in as its empty value
    ''' for visibility.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "Duration")>
    Public Property Duration() As System.Int32
        Get
            If IsDesignMode Then
                ' The design-mode sample is 1, which is non-zero, so under Auto in Normal mode the
                ' field stays visible on a designer surface.
                Return 1
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.Duration
            Else
                ' Nothing as an Int32 is 0, so a row without a model reads as a zero duration.
                Return Nothing
            End If
        End Get
        Set(Value As System.Int32)
            If ItemModel Is Nothing = False Then
                Dim ov As System.Int32 = ItemModel.Duration
                ' Only "Duration" itself is raised on change; Duration_Visible is not raised here,
                ' even though its Auto rule reads this value.
                If ChangePropertyValue(ItemModel.Duration, Value, "Duration") = True Then
                    RaisePropertyChanged("Duration")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Duration", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Duration_Label() As String
        Get
            Dim LabelDsc As String = ""
            ' Caption lookup keyed "Duration", with the same word as fallback text.
            If UserGetLabelDsc("Duration", LabelDsc) = False Then
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Zero counts as empty: a duration of 0, including the 0 returned when no
                        ' model is attached, hides the field in Normal mode; 3 would show it.
                        Return Me.Duration <> 0
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property Duration_ToolTip() As String
        Get
            ' User-defined tooltip for "Duration", or "".
            Dim ttp As String = Me.UserDefinedToolTip("Duration")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    Public ReadOnly Property FromDate_Formatted() As String
        Get
            Dim FormattedValue As String = ""
            ' Same two-step formatting as DateApprovedByTeacher_Formatted, but the hook is asked
            ' with the key "FromDate".
            If UserGetFormattedValue("FromDate", FormattedValue) = False Then
                If Me.FromDate.HasValue = True Then
                    ' The formatting culture is read from the current thread each time, so
                    ' switching CurrentUICulture changes the text on the next read.
                    FormattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.FromDate)
                End If
            End If
            Return FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' Second nullable date column, with the same null handling and notification set as
    ''' DateApprovedByTeacher.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "FromDate")>
    Public Property FromDate() As System.Nullable(Of Date)
        Get
            If IsDesignMode Then
                ' Design-mode sample date, parsed with the current culture just like the other
                ' date's sample.
                Return CType("01-Jan-2000", Date)
            ElseIf ItemModel Is Nothing = False Then
                If ItemModel.FromDate.HasValue = True Then
                    Return ItemModel.FromDate
                Else
                    ' A model without a FromDate value yields a null, which FromDate_Formatted
                    ' turns into "" and the Auto visibility rule hides in Normal mode.
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(Value As System.Nullable(Of Date))
            If ItemModel Is Nothing = False Then
                Dim ov As System.Nullable(Of Date) = ItemModel.FromDate
                If ChangePropertyValue(ItemModel.FromDate, Value, "FromDate") = True Then
                    ' The derived _Formatted and _Visible properties are refreshed together with
                    ' FromDate, because both read it.
                    RaisePropertyChanged("FromDate")
                    RaisePropertyChanged("FromDate_Formatted")
                    RaisePropertyChanged("FromDate_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("FromDate", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property FromDate_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("FromDate", LabelDsc) = False Then
                ' Caption lookup keyed "FromDate", falling back to "From Date".
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("FromDate", "From Date")
            End If
            Return LabelDsc
        End Get
    End Property
    '''<summary>
    '''Checkbox "FromDate" to toggle null value FromDate
    '''</summary>
    Public Property FromDate_IsChecked() As Boolean
        Get
            ' The checkbox mirrors whether FromDate currently has a value.
            Return Me.FromDate.HasValue
        End Get
        Set(Value As Boolean)
            Dim ov As Boolean = Me.FromDate.HasValue
            If Value = False Then
                ' Unchecking routes DateTime.MinValue through the FromDate setter, which raises
                ' the date's own notifications and modified flags before the lines below run.
                Me.FromDate = System.DateTime.MinValue
            Else
                ' Checking sets FromDate to today at midnight.
                Me.FromDate = System.DateTime.Now.Date
            End If
            RaisePropertyChanged("FromDate_IsChecked")
            RaisePropertyChanged("FromDate_Visible")
            ' Reports the toggle itself with the previous checked state, separately from the date
            ' change already reported by the FromDate setter.
            PropertyModified("FromDate_IsChecked", ov, True)
        End Set
    End Property
    Public ReadOnly Property FromDate_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FromDate")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' Normal mode shows FromDate only when it holds a value; other view modes
                        ' always show it.
                        Return Me.FromDate.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property FromDate_ToolTip() As String
        Get
            ' User-defined tooltip for "FromDate", or "".
            Dim ttp As String = Me.UserDefinedToolTip("FromDate")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Nullable Guid column: unlike the other key columns it can be absent, and the getter and
    ''' setter pass that null through.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "ProspectusItem")>
    Public Property ProspectusItem() As System.Nullable(Of System.Guid)
        Get
            If IsDesignMode Then
                ' The design-mode sample is a fixed parsed Guid, so the field counts as having a
                ' value and stays visible under Auto in Normal mode.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing = False Then
                If ItemModel.ProspectusItem.HasValue = True Then
                    Return ItemModel.ProspectusItem
                Else
                    Return Nothing
                End If
            Else
                ' Without a model this returns a null Nullable(Of Guid), not a default Guid.
                Return Nothing
            End If
        End Get
        Set(Value As System.Nullable(Of System.Guid))
            If ItemModel Is Nothing = False Then
                Dim ov As System.Nullable(Of System.Guid) = ItemModel.ProspectusItem
                ' ProspectusItem_Visible is raised with the value because its Auto rule depends on
                ' whether a value is present; there is no _Formatted counterpart for this column.
                If ChangePropertyValue(ItemModel.ProspectusItem, Value, "ProspectusItem") = True Then
                    RaisePropertyChanged("ProspectusItem")
                    RaisePropertyChanged("ProspectusItem_Visible")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ProspectusItem", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ProspectusItem_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ProspectusItem", LabelDsc) = False Then
                ' Caption lookup keyed "ProspectusItem", falling back to "Prospectus Item".
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If
            Return LabelDsc
        End Get
    End Property
    '''<summary>
    '''Checkbox "ProspectusItem" to toggle null value ProspectusItem
    '''</summary>
    Public Property ProspectusItem_IsChecked() As Boolean
        Get
            ' Checked while ProspectusItem holds a Guid.
            Return Me.ProspectusItem.HasValue
        End Get
        Set(Value As Boolean)
            ' The previous checked state is captured for PropertyModified below.
            Dim ov As Boolean = Me.ProspectusItem.HasValue
            If Value = False Then
                Me.ProspectusItem = Nothing
            Else
                Me.ProspectusItem = Nothing
            End If
            ' Both the checkbox and the visibility bindings are refreshed after the assignment,
            ' whatever its outcome.
            RaisePropertyChanged("ProspectusItem_IsChecked")
            RaisePropertyChanged("ProspectusItem_Visible")
            PropertyModified("ProspectusItem_IsChecked", ov, True)
        End Set
    End Property
    Public ReadOnly Property ProspectusItem_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' In Normal mode a missing ProspectusItem hides the field; in other modes
                        ' it stays visible.
                        Return Me.ProspectusItem.HasValue
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property ProspectusItem_ToolTip() As String
        Get
            ' User-defined tooltip for "ProspectusItem", or "".
            Dim ttp As String = Me.UserDefinedToolTip("ProspectusItem")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Integer column handled like Duration: non-nullable, with zero treated as empty by the Auto
    ''' visibility rule.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "Quantity")>
    Public Property Quantity() As System.Int32
        Get
            If IsDesignMode Then
                ' The design-mode sample is 1, which keeps the field visible under Auto in Normal
                ' mode.
                Return 1
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.Quantity
            Else
                ' Without a model Quantity reads as 0.
                Return Nothing
            End If
        End Get
        Set(Value As System.Int32)
            If ItemModel Is Nothing = False Then
                Dim ov As System.Int32 = ItemModel.Quantity
                ' As with Duration, only "Quantity" is raised here; Quantity_Visible is not
                ' refreshed by this setter.
                If ChangePropertyValue(ItemModel.Quantity, Value, "Quantity") = True Then
                    RaisePropertyChanged("Quantity")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("Quantity", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property Quantity_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Quantity", LabelDsc) = False Then
                ' Caption lookup keyed "Quantity", with the same word as fallback.
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("Quantity", "Quantity")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property Quantity_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("Quantity")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    If Me.ViewMode = Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Normal Then
                        ' A quantity of 0 hides the field in Normal mode, and 2 shows it; other
                        ' view modes show it regardless.
                        Return Me.Quantity <> 0
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property Quantity_ToolTip() As String
        Get
            ' User-defined tooltip for "Quantity", or "".
            Dim ttp As String = Me.UserDefinedToolTip("Quantity")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Guid column holding the request key itself; non-nullable, so Auto visibility never hides it.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "ServiceRequest")>
    Public Property ServiceRequest() As System.Guid
        Get
            If IsDesignMode Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel Is Nothing = False Then
                ' Value is read straight from the model with no null check, since Guid cannot be
                ' null.
                Return ItemModel.ServiceRequest
            Else
                Return Nothing
            End If
        End Get
        Set(Value As System.Guid)
            If ItemModel Is Nothing = False Then
                Dim ov As System.Guid = ItemModel.ServiceRequest
                ' The name argument "ServiceRequest" must match the property name for the raised
                ' notification to reach its bindings.
                If ChangePropertyValue(ItemModel.ServiceRequest, Value, "ServiceRequest") = True Then
                    RaisePropertyChanged("ServiceRequest")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("ServiceRequest", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property ServiceRequest_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceRequest", LabelDsc) = False Then
                ' Caption lookup keyed "ServiceRequest", falling back to "Service Request".
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("ServiceRequest", "Service Request")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property ServiceRequest_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceRequest")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' Auto shows the field in every view mode.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Dim vm As Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property ServiceRequest_ToolTip() As String
        Get
            ' User-defined tooltip for "ServiceRequest", or "".
            Dim ttp As String = Me.UserDefinedToolTip("ServiceRequest")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' First of six boolean flag columns, TermRequired1 to TermRequired6, which share identical
    ''' logic and differ only in their name strings.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "TermRequired1")>
    Public Property TermRequired1() As System.Boolean
        Get
            If IsDesignMode Then
                ' Design mode shows the flag as False.
                Return False
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.TermRequired1
            Else
                ' Nothing as a Boolean is False, so a row without a model reads as not required.
                Return Nothing
            End If
        End Get
        Set(Value As System.Boolean)
            If ItemModel Is Nothing = False Then
                Dim ov As System.Boolean = ItemModel.TermRequired1
                ' The change check, notification, modified flags and PropertyModified follow the
                ' shared order, keyed "TermRequired1".
                If ChangePropertyValue(ItemModel.TermRequired1, Value, "TermRequired1") = True Then
                    RaisePropertyChanged("TermRequired1")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TermRequired1", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired1_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TermRequired1", LabelDsc) = False Then
                ' Caption lookup keyed "TermRequired1", falling back to "Term Required 1".
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TermRequired1", "Term Required 1")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property TermRequired1_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired1")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                ' A boolean has no empty state here, so Auto shows it in every view mode, False
                ' included.
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Dim vm As Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property TermRequired1_ToolTip() As String
        Get
            ' User-defined tooltip for "TermRequired1", or "".
            Dim ttp As String = Me.UserDefinedToolTip("TermRequired1")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Second boolean flag, bound to the TermRequired2 column; when changing any of the six flags,
    ''' the edit has to be repeated in the others to keep them consistent.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "TermRequired2")>
    Public Property TermRequired2() As System.Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.TermRequired2
            Else
                ' Without a model this reads as False.
                Return Nothing
            End If
        End Get
        Set(Value As System.Boolean)
            If ItemModel Is Nothing = False Then
                Dim ov As System.Boolean = ItemModel.TermRequired2
                ' Raises "TermRequired2" only when ChangePropertyValue reports a change, but the
                ' modified flags below are set either way.
                If ChangePropertyValue(ItemModel.TermRequired2, Value, "TermRequired2") = True Then
                    RaisePropertyChanged("TermRequired2")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TermRequired2", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired2_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TermRequired2", LabelDsc) = False Then
                ' Caption lookup keyed "TermRequired2", falling back to "Term Required 2".
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TermRequired2", "Term Required 2")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property TermRequired2_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired2")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Dim vm As Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property TermRequired2_ToolTip() As String
        Get
            ' User-defined tooltip for "TermRequired2", or "".
            Dim ttp As String = Me.UserDefinedToolTip("TermRequired2")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Third boolean flag, bound to the TermRequired3 column.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "TermRequired3")>
    Public Property TermRequired3() As System.Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.TermRequired3
            Else
                Return Nothing
            End If
        End Get
        Set(Value As System.Boolean)
            If ItemModel Is Nothing = False Then
                Dim ov As System.Boolean = ItemModel.TermRequired3
                ' The property name is passed as a literal, so renaming the property means
                ' updating this string and the PropertyModified key too.
                If ChangePropertyValue(ItemModel.TermRequired3, Value, "TermRequired3") = True Then
                    RaisePropertyChanged("TermRequired3")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TermRequired3", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired3_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TermRequired3", LabelDsc) = False Then
                ' Caption lookup keyed "TermRequired3", falling back to "Term Required 3".
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TermRequired3", "Term Required 3")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property TermRequired3_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired3")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Dim vm As Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property TermRequired3_ToolTip() As String
        Get
            ' User-defined tooltip for "TermRequired3", or "".
            Dim ttp As String = Me.UserDefinedToolTip("TermRequired3")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fourth boolean flag, bound to the TermRequired4 column.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "TermRequired4")>
    Public Property TermRequired4() As System.Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.TermRequired4
            Else
                Return Nothing
            End If
        End Get
        Set(Value As System.Boolean)
            If ItemModel Is Nothing = False Then
                Dim ov As System.Boolean = ItemModel.TermRequired4
                ' Same write sequence as the other flags; the previous value goes to
                ' PropertyModified under "TermRequired4".
                If ChangePropertyValue(ItemModel.TermRequired4, Value, "TermRequired4") = True Then
                    RaisePropertyChanged("TermRequired4")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TermRequired4", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired4_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TermRequired4", LabelDsc) = False Then
                ' Caption lookup keyed "TermRequired4", falling back to "Term Required 4".
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TermRequired4", "Term Required 4")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property TermRequired4_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired4")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Dim vm As Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property TermRequired4_ToolTip() As String
        Get
            ' User-defined tooltip for "TermRequired4", or "".
            Dim ttp As String = Me.UserDefinedToolTip("TermRequired4")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fifth boolean flag, bound to the TermRequired5 column.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "TermRequired5")>
    Public Property TermRequired5() As System.Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.TermRequired5
            Else
                Return Nothing
            End If
        End Get
        Set(Value As System.Boolean)
            If ItemModel Is Nothing = False Then
                Dim ov As System.Boolean = ItemModel.TermRequired5
                If ChangePropertyValue(ItemModel.TermRequired5, Value, "TermRequired5") = True Then
                    RaisePropertyChanged("TermRequired5")
                End If
                ItemModel.MarkAsModified()
                ' The collection is flagged only while this item is attached to it.
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TermRequired5", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired5_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TermRequired5", LabelDsc) = False Then
                ' Caption lookup keyed "TermRequired5", falling back to "Term Required 5".
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TermRequired5", "Term Required 5")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property TermRequired5_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired5")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Dim vm As Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property TermRequired5_ToolTip() As String
        Get
            ' User-defined tooltip for "TermRequired5", or "".
            Dim ttp As String = Me.UserDefinedToolTip("TermRequired5")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
    ''' <summary>
    ''' Sixth and last boolean flag, bound to the TermRequired6 column.
    ''' </summary>
    <Tortenix.Core.VSEditor("tblServiceRequest", "TermRequired6")>
    Public Property TermRequired6() As System.Boolean
        Get
            If IsDesignMode Then
                Return False
            ElseIf ItemModel Is Nothing = False Then
                Return ItemModel.TermRequired6
            Else
                Return Nothing
            End If
        End Get
        Set(Value As System.Boolean)
            ' As in every setter here, nothing happens when no model is attached.
            If ItemModel Is Nothing = False Then
                Dim ov As System.Boolean = ItemModel.TermRequired6
                If ChangePropertyValue(ItemModel.TermRequired6, Value, "TermRequired6") = True Then
                    RaisePropertyChanged("TermRequired6")
                End If
                ItemModel.MarkAsModified()
                If Attached = True Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified("TermRequired6", ov, True)
            End If
        End Set
    End Property
    Public ReadOnly Property TermRequired6_Label() As String
        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TermRequired6", LabelDsc) = False Then
                ' Caption lookup keyed "TermRequired6", falling back to "Term Required 6".
                LabelDsc = Tortenix.Xperios.ViewModels.XperiosLanguage.GetLanguageString("TermRequired6", "Term Required 6")
            End If
            Return LabelDsc
        End Get
    End Property
    Public ReadOnly Property TermRequired6_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("TermRequired6")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.NotVisible
                    Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Dim vm As Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum = Me.ViewMode
                    Return True
            End Select
            Return False
        End Get
    End Property
    '''<summary>
    '''User defined tooltip
    '''</summary>
    Public ReadOnly Property TermRequired6_ToolTip() As String
        Get
            ' User-defined tooltip for "TermRequired6", or "".
            Dim ttp As String = Me.UserDefinedToolTip("TermRequired6")
            If ttp = "" Then
                Return ""
            Else
                Return ttp
            End If
        End Get
    End Property
#End Region
#Region "Parents"
    Public ReadOnly Property ParentUpdateableViewModel() As Tortenix.Core.ViewModels.IUpdateableViewModel
        Get
            ' The item has no updateable parent of its own; it borrows the one its collection
            ' holds, and yields Nothing when there is no collection.
            If ParentCollection Is Nothing = True Then
                Return Nothing
            Else
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property
    Public ReadOnly Property ParentContainerViewModel() As Tortenix.Core.ViewModels.IContainerViewModel
        Get
            If ParentCollection Is Nothing = True Then
                Return Nothing
            Else
                ' Likewise, the container is whatever the parent collection reports, or Nothing
                ' without a collection.
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property
#End Region
#Region "Constructors"
    '''<summary>
    '''Main constructor
    '''</summary>
    Public Sub New(ParentCollection As ServiceRequest_SelectBySchoolProspectusAcademicYearViewModelCollection, Attach As Boolean)
        ' In design mode the collection is neither stored nor joined, so ParentCollection and the
        ' parent accessors stay at the base class's defaults.
        If IsDesignMode = False Then
            Me.ParentListCollection = ParentCollection
            ' Attached records whether the item belongs to the collection's list; the field
            ' setters use it to decide whether to flag the collection as modified.
            Me.Attached = Attach
            If Attach = True Then
                ' Registering in VmList makes the item part of the collection's list; with Attach
                ' False it keeps a reference to the collection without being listed in it.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' The item type description is assigned before InitialiseViewModel runs, and regardless of
        ' design mode.
        Me.ItemTypeDsc = "ServiceRequest_SelectBySchoolProspectusAcademicYears"
        Me.InitialiseViewModel()
    End Sub
    Public Shared ReadOnly Property ServiceRequest_SelectBySchoolProspectusAcademicYearViewModel_DesignMode() As ServiceRequest_SelectBySchoolProspectusAcademicYearViewModel
        Get
            ' Each read builds a new item and a new collection rather than caching one; outside
            ' design mode the item is added to that new collection's VmList.
            Dim rval As New ServiceRequest_SelectBySchoolProspectusAcademicYearViewModel(New ServiceRequest_SelectBySchoolProspectusAcademicYearViewModelCollection, True)
            Dim m As New ServiceRequest_SelectBySchoolProspectusAcademicYearModel
            ' An empty model is attached directly through ItemModelBase, bypassing the typed
            ' ItemModel setter; in design mode the field getters return their samples before they
            ' look at it.
            rval.ItemModelBase = m
            Return rval
        End Get
    End Property
#End Region
End Class
