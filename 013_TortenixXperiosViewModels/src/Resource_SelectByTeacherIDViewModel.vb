' Wraps one row of a resource-by-teacher result as a bindable list item, exposing each column of a
' Resource_SelectByTeacherIDModel as a property plus companion _Label, _ToolTip, _Visible and
' sometimes _Formatted or _IsChecked properties. Reads go through ItemModel, which is the base
' class's ItemModelBase cast to the concrete model, and return fixed placeholders when
' Bootstrapper.IsDesignMode is set. Writes go through ChangePropertyValue, then mark the model,
' this item and, when attached, the owning collection as modified, and finally report the old
' value through PropertyModified. Labels, tooltips and visibility first ask user-code hooks from
' the base class and fall back to XperiosLanguage strings or a view-mode rule. The constructor
' must run before any of this works, because it links the item to its parent collection, which
' ParentCollection and RootViewModel read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
''' <summary>
''' List-item view model whose state lives in the inherited ItemModelBase and ParentListCollection;
''' this class only adds typed access to them and the per-column binding surface.
''' </summary>
Public Class Resource_SelectByTeacherIDViewModel
    Inherits ListItemBaseViewModel


    ''' <summary>
    ''' Typed view of the inherited ParentListCollection, which the constructor fills outside design
    ''' mode; it stays Nothing in design mode.
    ''' </summary>
    Public ReadOnly Property ParentCollection As Resource_SelectByTeacherIDViewModelCollection
        Get
            ' CType returns Nothing when ParentListCollection is Nothing, and throws
            ' InvalidCastException if it holds some other collection type.
            Return CType(ParentListCollection, Resource_SelectByTeacherIDViewModelCollection)
        End Get
    End Property

    ''' <summary>
    ''' Typed wrapper over the base ItemModelBase, so every column property below reads and writes
    ''' the same model object the base class holds.
    ''' </summary>
    Public Property ItemModel As Resource_SelectByTeacherIDModel
        Get
            ' While no model has been assigned this yields Nothing, which is why each getter and
            ' setter below checks ItemModel before touching it.
            Return CType(ItemModelBase, Resource_SelectByTeacherIDModel)
        End Get
        Set(value As Resource_SelectByTeacherIDModel)
            ' Assigning here replaces the whole backing row; the column properties raise no change
            ' notifications for this swap.
            ItemModelBase = value
        End Set
    End Property


    ''' <summary>
    ''' Boolean column; the attribute carries the table and column name as metadata for editors, and
    ''' the getter yields False both in design mode and when there is no model.
    ''' </summary>
    <VSEditor("tblResource", "Archive")>
    Public Property Archive As Boolean
        Get
            ' Design-mode check comes first so a designer surface never touches ItemModel, which
            ' is never set there.
            If (Bootstrapper.IsDesignMode) Then
                Return False
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.Archive
            Else
                Return False
            End If
        End Get
        Set
            ' With no model the assignment is dropped silently: no notification and no modified
            ' flags.
            If (ItemModel IsNot Nothing) Then
                ' The previous value is captured before ChangePropertyValue runs, so
                ' PropertyModified below can report what the column held before the write.
                Dim oldValue = ItemModel.Archive
                ' ChangePropertyValue returns True when it reports a change; only then is
                ' PropertyChanged raised, so bindings are not refreshed for a write of the same
                ' value.
                If (ChangePropertyValue(Of Boolean)(ItemModel.Archive, value, "Archive")) Then
                    RaisePropertyChanged("Archive")
                End If
                ' The model, the item and the collection are marked modified on every write that
                ' reaches this point, including a write of the value already held.
                ItemModel.MarkAsModified()
                ' The collection flag is raised only for attached items; a detached item still has
                ' ParentListCollection set by the constructor but its edits do not mark the
                ' collection.
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                ' Item-level flag, set after the collection flag.
                Modified = True
                ' The hook gets the column name and the captured old value; the new value is
                ' already on the model by now.
                Me.PropertyModified("Archive", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A label supplied by UserGetLabelDsc wins; when it returns False the localized string keyed
    ''' "Archive" is used, with the English text as default.
    ''' </summary>
    Public ReadOnly Property Archive_Label As String
        Get
            Dim strName As String = ""
            ' strName starts as "" and is passed for UserGetLabelDsc to fill, so the fallback
            ' applies only when the hook answers False.
            If (UserGetLabelDsc("Archive", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Visibility: an explicit Hide or Show from UserCodeCheckVisibility is obeyed; when the hook
    ''' gives no answer, this column is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            ' Any enum value not listed below falls to Case Else and hides the field.
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A tooltip returned by UserDefinedToolTip is used as is; an empty result falls back to the
    ''' localized "Archive_ToolTip" string.
    ''' </summary>
    Public ReadOnly Property Archive_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("Archive")
            ' In Visual Basic a Nothing string also compares equal to "", so a hook that returns
            ' Nothing gets the localized fallback too.
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("Archive_ToolTip", "Enter Archive")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date: a user-code format wins, otherwise the pattern dd-MMM-yy in the
    ''' current UI culture, and "" when no date is set.
    ''' </summary>
    Public ReadOnly Property DateLastStockTake_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' UserGetFormattedValue fills strFormatted and returns True when it has handled the
            ' value; only on False does the built-in formatting run.
            If (UserGetFormattedValue("DateLastStockTake", strFormatted) = False) Then
                If (Me.DateLastStockTake.HasValue = True) Then
                    ' The pattern gives a two-digit day, the UI culture's abbreviated month name
                    ' and a two-digit year; the UI culture, not the formatting culture, picks the
                    ' month name.
                    strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateLastStockTake)
                End If
            End If
            Return strFormatted
        End Get
    End Property
    ''' <summary>
    ''' Nullable date column; a missing model or a missing value both read as Nothing.
    ''' </summary>
    <VSEditor("tblResource", "DateLastStockTake")>
    Public Property DateLastStockTake As Nullable(Of Date)
        Get
            ' Design mode returns a fixed sample date so a designer has something to lay out.
            If (Bootstrapper.IsDesignMode) Then
                Return CDate("01-Jan-2000")
            ElseIf (ItemModel IsNot Nothing) Then
                ' Both branches give the same result, Nothing when the model holds no date and the
                ' stored date otherwise.
                If ItemModel.DateLastStockTake.HasValue Then
                    Return ItemModel.DateLastStockTake
                Else
                    Return Nothing
                End If
            Else
                Return CType(Nothing, Nullable(Of Date))
            End If
        End Get
        Set
            ' Nothing is a legal value here, unlike the string columns, so clearing the date goes
            ' through the full change path.
            If (ItemModel IsNot Nothing) Then
                Dim oldValue = ItemModel.DateLastStockTake
                ' On a reported change the three properties that depend on this date are refreshed
                ' together: the value, its formatted text and its visibility.
                If (ChangePropertyValue(Of Nullable(Of Date))(ItemModel.DateLastStockTake, value, "DateLastStockTake")) Then
                    RaisePropertyChanged("DateLastStockTake")
                    RaisePropertyChanged("DateLastStockTake_Formatted")
                    ' _Visible is included because in Results view mode an empty date hides the
                    ' field.
                    RaisePropertyChanged("DateLastStockTake_Visible")

                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("DateLastStockTake", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup with a user hook first and the localized "Date Last Stock Take" text as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property DateLastStockTake_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("DateLastStockTake", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("DateLastStockTake", "Date Last Stock Take")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view of the optional date: checked means a date is present.
    ''' </summary>
    Public Property DateLastStockTake_IsChecked As Boolean
        Get
            Return Me.DateLastStockTake.HasValue
        End Get
        Set(value As Boolean)
            ' The previous HasValue is captured before the write so PropertyModified can report
            ' the old checked state.
            Dim currentStatus = Me.DateLastStockTake.HasValue
            If (value = True) Then
                ' Checking stamps today's date with the time stripped, replacing any date already
                ' present; the write goes through the DateLastStockTake setter, so its
                ' notifications and modified flags apply too.
                Me.DateLastStockTake = System.DateTime.Now.Date
            Else
                ' Unchecking clears the date through the same setter, which then hides the field
                ' in Results view mode.
                Me.DateLastStockTake = Nothing
            End If
            ' IsChecked and Visible are raised here on every call, even when the underlying setter
            ' saw no change.
            RaisePropertyChanged("DateLastStockTake_IsChecked")
            RaisePropertyChanged("DateLastStockTake_Visible")
            ' The reported old value is the Boolean checked state, not the previous date.
            Me.PropertyModified("DateLastStockTake_IsChecked", currentStatus, True)
        End Set
    End Property

    ''' <summary>
    ''' When the hook gives no answer, the field is hidden only in Results view mode and only when
    ''' no date is set; in any other mode it is shown.
    ''' </summary>
    Public ReadOnly Property DateLastStockTake_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateLastStockTake")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    ' Example: in Results mode a row with no DateLastStockTake returns False,
                    ' while the same row in any other mode returns True.
                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.DateLastStockTake Is Nothing) Then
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
    ''' Tooltip with the user hook first and the localized "Enter Date Last Stock Take" text as
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property DateLastStockTake_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("DateLastStockTake")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("DateLastStockTake_ToolTip", "Enter Date Last Stock Take")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Same formatting rule as DateLastStockTake_Formatted, applied to DateProvided; yields "" when
    ''' no date is set and no hook answers.
    ''' </summary>
    Public ReadOnly Property DateProvided_Formatted As String
        Get
            Dim strFormatted As String = ""
            ' A True answer from the hook returns whatever it wrote, which may be "".
            If (UserGetFormattedValue("DateProvided", strFormatted) = False) Then
                If (Me.DateProvided.HasValue = True) Then
                    ' Formatted with the UI culture so the abbreviated month follows the user's
                    ' interface language.
                    strFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.DateProvided)
                End If
            End If
            Return strFormatted
        End Get
    End Property
    ''' <summary>
    ''' Nullable date whose attribute names the assignment table rather than the resource table;
    ''' read and write follow the same pattern as DateLastStockTake.
    ''' </summary>
    <VSEditor("tblResourceAssignment", "DateProvided")>
    Public Property DateProvided As Nullable(Of Date)
        Get
            ' Design-mode placeholder; ItemModel is not consulted there.
            If (Bootstrapper.IsDesignMode) Then
                Return CDate("01-Jan-2000")
            ElseIf (ItemModel IsNot Nothing) Then
                If ItemModel.DateProvided.HasValue Then
                    Return ItemModel.DateProvided
                Else
                    Return Nothing
                End If
            Else
                Return CType(Nothing, Nullable(Of Date))
            End If
        End Get
        Set
            ' A missing model drops the write; no flags are touched.
            If (ItemModel IsNot Nothing) Then
                Dim oldValue = ItemModel.DateProvided
                ' On a reported change, the value, its formatted text and its visibility are
                ' raised, since all three derive from this date.
                If (ChangePropertyValue(Of Nullable(Of Date))(ItemModel.DateProvided, value, "DateProvided")) Then
                    RaisePropertyChanged("DateProvided")
                    RaisePropertyChanged("DateProvided_Formatted")
                    RaisePropertyChanged("DateProvided_Visible")

                End If
                ' Marked modified even when ChangePropertyValue reported no change.
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("DateProvided", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup for DateProvided, falling back to the localized "Date Provided".
    ''' </summary>
    Public ReadOnly Property DateProvided_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("DateProvided", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("DateProvided", "Date Provided")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Checkbox for DateProvided: checking writes today's date, unchecking writes Nothing, both
    ''' through the DateProvided setter.
    ''' </summary>
    Public Property DateProvided_IsChecked As Boolean
        Get
            Return Me.DateProvided.HasValue
        End Get
        Set(value As Boolean)
            ' Old checked state captured for the PropertyModified call below.
            Dim currentStatus = Me.DateProvided.HasValue
            If (value = True) Then
                ' DateTime.Now.Date drops the time of day, so a stamped value always has midnight
                ' as its time.
                Me.DateProvided = System.DateTime.Now.Date
            Else
                Me.DateProvided = Nothing
            End If
            RaisePropertyChanged("DateProvided_IsChecked")
            RaisePropertyChanged("DateProvided_Visible")
            ' The change is reported under the _IsChecked name with the previous Boolean as old
            ' value.
            Me.PropertyModified("DateProvided_IsChecked", currentStatus, True)
        End Set
    End Property

    ''' <summary>
    ''' Shown unless the hook hides it, or unless the view is in Results mode and DateProvided is
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property DateProvided_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateProvided")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    ' Only Results mode hides empty values; other modes always show the field.
                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.DateProvided Is Nothing) Then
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
    ''' Tooltip for DateProvided with the localized fallback "Enter Date Provided".
    ''' </summary>
    Public ReadOnly Property DateProvided_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("DateProvided")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("DateProvided_ToolTip", "Enter Date Provided")
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' String column with a MaxLength of 30 in its attribute; reads Nothing without a model and a
    ''' placeholder in design mode.
    ''' </summary>
    <VSEditor("tblContact", "DebtorFirstName", MaxLength:=30)>
    Public Property DebtorFirstName As String
        Get
            ' The design-mode placeholder text is shared with PupilFirstName.
            If (Bootstrapper.IsDesignMode) Then
                Return "(FirstName Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.DebtorFirstName
            Else
                Return Nothing
            End If
        End Get
        Set
            ' A Nothing assignment is ignored completely, so bound controls cannot clear this
            ' field to Nothing; an empty string still passes through.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.DebtorFirstName
                    ' On a reported change the value and its visibility are raised together,
                    ' because an empty name hides the field in Results mode.
                    If (ChangePropertyValue(Of String)(ItemModel.DebtorFirstName, Value, "DebtorFirstName")) Then
                        RaisePropertyChanged("DebtorFirstName")
                        RaisePropertyChanged("DebtorFirstName_Visible")
                    End If
                    ' Modified flags follow on every non-Nothing write with a model present,
                    ' whether or not the text changed.
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    ' The captured old text is reported after the new value is already stored.
                    Me.PropertyModified("DebtorFirstName", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label lookup for DebtorFirstName with the localized "Debtor First Name" fallback.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("DebtorFirstName", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("DebtorFirstName", "Debtor First Name")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Shown unless the hook hides it or, in Results mode, the name is empty.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        ' Visual Basic string equality treats Nothing as "", so a row with no
                        ' model or a null name is hidden in Results mode just like an empty one.
                        If (Me.DebtorFirstName = "") Then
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
    ''' The user tooltip is looked up under the key "FirstName", the same key PupilFirstName_ToolTip
    ''' uses, so one override serves both; the localized fallback key is property-specific.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName_ToolTip As String
        Get
            Dim strResult As String
            ' An empty or Nothing result from the hook moves to the localized text.
            strResult = UserDefinedToolTip("FirstName")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("DebtorFirstName_ToolTip", "Enter Debtor First Name")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' String column, MaxLength 30 in the attribute, same read and write rules as DebtorFirstName.
    ''' </summary>
    <VSEditor("tblContact", "DebtorLastName", MaxLength:=30)>
    Public Property DebtorLastName As String
        Get
            ' Design-mode placeholder shared with PupilLastName.
            If (Bootstrapper.IsDesignMode) Then
                Return "(LastName Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.DebtorLastName
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing is rejected; "" is accepted and will hide the field in Results mode.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.DebtorLastName
                    ' A reported change refreshes the value and its visibility together.
                    If (ChangePropertyValue(Of String)(ItemModel.DebtorLastName, Value, "DebtorLastName")) Then
                        RaisePropertyChanged("DebtorLastName")
                        RaisePropertyChanged("DebtorLastName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("DebtorLastName", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for DebtorLastName, falling back to "Debtor Last Name".
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("DebtorLastName", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("DebtorLastName", "Debtor Last Name")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Results-mode rule: an empty or Nothing last name hides the field unless the hook says Show.
    ''' </summary>
    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.DebtorLastName = "") Then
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
    ''' Tooltip looked up under the key "LastName", shared with PupilLastName_ToolTip; the localized
    ''' fallback is specific to this property.
    ''' </summary>
    Public ReadOnly Property DebtorLastName_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("LastName")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("DebtorLastName_ToolTip", "Enter Debtor Last Name")
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' String column with MaxLength 30 in its attribute.
    ''' </summary>
    <VSEditor("tblResource", "LocationSection", MaxLength:=30)>
    Public Property LocationSection As String
        Get
            ' Placeholder text in design mode; Nothing when no model is attached.
            If (Bootstrapper.IsDesignMode) Then
                Return "(LocationSection Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.LocationSection
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing assignments are ignored.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.LocationSection
                    ' On a reported change only LocationSection itself is raised.
                    If (ChangePropertyValue(Of String)(ItemModel.LocationSection, Value, "LocationSection")) Then
                        RaisePropertyChanged("LocationSection")
                    End If
                    ' Flags are set even for an unchanged value.
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("LocationSection", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for LocationSection with the localized "Location Section" fallback.
    ''' </summary>
    Public ReadOnly Property LocationSection_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("LocationSection", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("LocationSection", "Location Section")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Results mode when the value is "" or Nothing, otherwise shown unless the hook
    ''' decides.
    ''' </summary>
    Public ReadOnly Property LocationSection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LocationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        ' Example: a row whose LocationSection is Nothing compares equal to ""
                        ' here and returns False in Results mode.
                        If (Me.LocationSection = "") Then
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
    ''' Tooltip with the localized "Enter Location Section" fallback.
    ''' </summary>
    Public ReadOnly Property LocationSection_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("LocationSection")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("LocationSection_ToolTip", "Enter Location Section")
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' String column with MaxLength 50 in its attribute.
    ''' </summary>
    <VSEditor("tblResource", "Make", MaxLength:=50)>
    Public Property Make As String
        Get
            ' Design-mode placeholder; no model access there.
            If (Bootstrapper.IsDesignMode) Then
                Return "(Make Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.Make
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing is ignored; other strings, "" included, are written.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.Make
                    ' Only Make is raised on a reported change.
                    If (ChangePropertyValue(Of String)(ItemModel.Make, Value, "Make")) Then
                        RaisePropertyChanged("Make")
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("Make", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for Make, falling back to the localized "Make".
    ''' </summary>
    Public ReadOnly Property Make_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("Make", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("Make", "Make")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Results-mode visibility depends on Make being non-empty; other modes show it unless the hook
    ''' hides it.
    ''' </summary>
    Public ReadOnly Property Make_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Make")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.Make = "") Then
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
    ''' Tooltip with the localized "Enter Make" fallback.
    ''' </summary>
    Public ReadOnly Property Make_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("Make")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("Make_ToolTip", "Enter Make")
            End If
            Return strResult
        End Get
    End Property
    ''' <summary>
    ''' String column with MaxLength 50 in its attribute.
    ''' </summary>
    <VSEditor("tblResource", "Model", MaxLength:=50)>
    Public Property Model As String
        Get
            ' Design-mode placeholder for Model.
            If (Bootstrapper.IsDesignMode) Then
                Return "(Model Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.Model
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing writes are dropped before the model is checked.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.Model
                    ' Only Model is raised on a reported change.
                    If (ChangePropertyValue(Of String)(ItemModel.Model, Value, "Model")) Then
                        RaisePropertyChanged("Model")
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("Model", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for Model, falling back to the localized "Model".
    ''' </summary>
    Public ReadOnly Property Model_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("Model", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("Model", "Model")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Shown unless the hook hides it or Results mode meets an empty Model.
    ''' </summary>
    Public ReadOnly Property Model_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Model")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.Model = "") Then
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
    ''' Tooltip with the localized "Enter Model" fallback.
    ''' </summary>
    Public ReadOnly Property Model_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("Model")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("Model_ToolTip", "Enter Model")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' String column with MaxLength 30 in its attribute, same pattern as DebtorFirstName.
    ''' </summary>
    <VSEditor("tblContact", "PupilFirstName", MaxLength:=30)>
    Public Property PupilFirstName As String
        Get
            ' Placeholder text identical to DebtorFirstName's in design mode.
            If (Bootstrapper.IsDesignMode) Then
                Return "(FirstName Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.PupilFirstName
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing is ignored so the field cannot be nulled through binding.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.PupilFirstName
                    ' Value and visibility are raised together on a reported change.
                    If (ChangePropertyValue(Of String)(ItemModel.PupilFirstName, Value, "PupilFirstName")) Then
                        RaisePropertyChanged("PupilFirstName")
                        RaisePropertyChanged("PupilFirstName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("PupilFirstName", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for PupilFirstName with "Pupil First Name" as fallback.
    ''' </summary>
    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("PupilFirstName", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("PupilFirstName", "Pupil First Name")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Empty or Nothing names hide the field in Results mode.
    ''' </summary>
    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilFirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.PupilFirstName = "") Then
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
    ''' Shares the "FirstName" user-tooltip key with DebtorFirstName_ToolTip; only the localized
    ''' fallback differs.
    ''' </summary>
    Public ReadOnly Property PupilFirstName_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("FirstName")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("PupilFirstName_ToolTip", "Enter Pupil First Name")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' String column with MaxLength 30 in its attribute.
    ''' </summary>
    <VSEditor("tblContact", "PupilLastName", MaxLength:=30)>
    Public Property PupilLastName As String
        Get
            ' Placeholder shared with DebtorLastName in design mode.
            If (Bootstrapper.IsDesignMode) Then
                Return "(LastName Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.PupilLastName
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing writes are dropped.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.PupilLastName
                    ' Value and visibility are raised together on a reported change.
                    If (ChangePropertyValue(Of String)(ItemModel.PupilLastName, Value, "PupilLastName")) Then
                        RaisePropertyChanged("PupilLastName")
                        RaisePropertyChanged("PupilLastName_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("PupilLastName", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for PupilLastName with "Pupil Last Name" as fallback.
    ''' </summary>
    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("PupilLastName", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("PupilLastName", "Pupil Last Name")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Hidden in Results mode when the last name is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilLastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.PupilLastName = "") Then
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
    ''' Shares the "LastName" user-tooltip key with DebtorLastName_ToolTip.
    ''' </summary>
    Public ReadOnly Property PupilLastName_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("LastName")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("PupilLastName_ToolTip", "Enter Pupil Last Name")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' String column with MaxLength 20 in its attribute.
    ''' </summary>
    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public Property RefID As String
        Get
            ' Design-mode placeholder for RefID.
            If (Bootstrapper.IsDesignMode) Then
                Return "(RefID Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.RefID
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing is ignored; "" is written.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.RefID
                    ' Only RefID is raised on a reported change.
                    If (ChangePropertyValue(Of String)(ItemModel.RefID, Value, "RefID")) Then
                        RaisePropertyChanged("RefID")
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("RefID", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for RefID, falling back to the localized "Ref ID".
    ''' </summary>
    Public ReadOnly Property RefID_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("RefID", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Results-mode rule hides an empty RefID.
    ''' </summary>
    Public ReadOnly Property RefID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.RefID = "") Then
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
    ''' Tooltip with the localized "Enter Ref ID" fallback.
    ''' </summary>
    Public ReadOnly Property RefID_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("RefID")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("RefID_ToolTip", "Enter Ref ID")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column; without a model or without a stored value it reads Nothing.
    ''' </summary>
    <VSEditor("tblResourceAssignment", "ResourceAssignment")>
    Public Property ResourceAssignment As Nullable(Of Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                ' Both branches return the same value, the stored Guid or Nothing.
                If ItemModel.ResourceAssignment.HasValue Then
                    Return ItemModel.ResourceAssignment
                Else
                    Return Nothing
                End If
            Else
                Return CType(Nothing, Nullable(Of Guid))
            End If
        End Get
        Set
            ' Nothing is a valid assignment for this nullable key and goes through the full change
            ' path.
            If (ItemModel IsNot Nothing) Then
                Dim oldValue = ItemModel.ResourceAssignment
                ' On a reported change the value and its visibility are raised, since a missing
                ' Guid hides the field in Results mode.
                If (ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.ResourceAssignment, value, "ResourceAssignment")) Then
                    RaisePropertyChanged("ResourceAssignment")
                    RaisePropertyChanged("ResourceAssignment_Visible")

                End If
                ' Modified flags follow regardless of whether the key changed.
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ResourceAssignment", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for ResourceAssignment, falling back to "Resource Assignment".
    ''' </summary>
    Public ReadOnly Property ResourceAssignment_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("ResourceAssignment", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("ResourceAssignment", "Resource Assignment")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view reporting whether ResourceAssignment has a value; the setter writes through
    ''' the ResourceAssignment setter, then raises its own notifications and reports the previous
    ''' HasValue.
    ''' </summary>
    Public Property ResourceAssignment_IsChecked As Boolean
        Get
            Return Me.ResourceAssignment.HasValue
        End Get
        Set(value As Boolean)
            Dim currentStatus = Me.ResourceAssignment.HasValue
            If (value = True) Then
                Me.ResourceAssignment = Nothing
            Else
                Me.ResourceAssignment = Nothing
            End If
            RaisePropertyChanged("ResourceAssignment_IsChecked")
            RaisePropertyChanged("ResourceAssignment_Visible")
            Me.PropertyModified("ResourceAssignment_IsChecked", currentStatus, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in Results mode when ResourceAssignment is Nothing; other modes defer to the hook and
    ''' then show.
    ''' </summary>
    Public ReadOnly Property ResourceAssignment_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceAssignment")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        ' Is Nothing on a Nullable(Of Guid) is True exactly when HasValue is
                        ' False.
                        If (Me.ResourceAssignment Is Nothing) Then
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
    ''' Tooltip with the localized "Enter Resource Assignment" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceAssignment_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("ResourceAssignment")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("ResourceAssignment_ToolTip", "Enter Resource Assignment")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' String column with MaxLength 100 in its attribute.
    ''' </summary>
    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public Property ResourceDsc As String
        Get
            ' Design-mode placeholder for ResourceDsc.
            If (Bootstrapper.IsDesignMode) Then
                Return "(ResourceDsc Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ResourceDsc
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing writes are dropped.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.ResourceDsc
                    ' Only ResourceDsc is raised on a reported change.
                    If (ChangePropertyValue(Of String)(ItemModel.ResourceDsc, Value, "ResourceDsc")) Then
                        RaisePropertyChanged("ResourceDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("ResourceDsc", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for ResourceDsc; the localized fallback text is "Resource".
    ''' </summary>
    Public ReadOnly Property ResourceDsc_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("ResourceDsc", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Results-mode rule hides an empty description.
    ''' </summary>
    Public ReadOnly Property ResourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.ResourceDsc = "") Then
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
    ''' Tooltip with the localized "Enter Resource" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceDsc_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("ResourceDsc")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("ResourceDsc_ToolTip", "Enter Resource")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid column, so there is no empty state apart from Guid.Empty.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroup")>
    Public Property ResourceGroup As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ResourceGroup
            Else
                ' Returning Nothing from a Guid property yields Guid.Empty, the default value of
                ' the structure.
                Return Nothing
            End If
        End Get
        Set
            ' Every assigned Guid is accepted when a model exists; there is no Nothing filter for
            ' a value type.
            If (ItemModel IsNot Nothing) Then
                Dim oldValue = ItemModel.ResourceGroup
                ' Only ResourceGroup is raised on a reported change; its visibility does not
                ' depend on the value.
                If (ChangePropertyValue(Of Guid)(ItemModel.ResourceGroup, Value, "ResourceGroup")) Then
                    RaisePropertyChanged("ResourceGroup")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ResourceGroup", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for ResourceGroup with the localized "Resource Group" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("ResourceGroup", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' When the hook gives no answer the field is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip with the localized "Enter Resource Group" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("ResourceGroup")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' String column with MaxLength 100 in its attribute.
    ''' </summary>
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc As String
        Get
            ' Design-mode placeholder for ResourceGroupDsc.
            If (Bootstrapper.IsDesignMode) Then
                Return "(ResourceGroupDsc Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ResourceGroupDsc
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing writes are dropped.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.ResourceGroupDsc
                    ' Only ResourceGroupDsc is raised on a reported change.
                    If (ChangePropertyValue(Of String)(ItemModel.ResourceGroupDsc, Value, "ResourceGroupDsc")) Then
                        RaisePropertyChanged("ResourceGroupDsc")
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("ResourceGroupDsc", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for ResourceGroupDsc; its localized fallback text is the same "Resource Group" as
    ''' ResourceGroup_Label, under a different key.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("ResourceGroupDsc", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Results-mode rule hides an empty group description.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.ResourceGroupDsc = "") Then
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
    ''' Tooltip with the localized "Enter Resource Group" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("ResourceGroupDsc")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("ResourceGroupDsc_ToolTip", "Enter Resource Group")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Non-nullable Guid column; with no model the getter yields Guid.Empty.
    ''' </summary>
    <VSEditor("tblResource", "ResourceID")>
    Public Property ResourceID As Guid
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ResourceID
            Else
                ' Nothing converts to Guid.Empty for this value type.
                Return Nothing
            End If
        End Get
        Set
            ' Writes go through even when the Guid is unchanged as far as the modified flags are
            ' concerned.
            If (ItemModel IsNot Nothing) Then
                Dim oldValue = ItemModel.ResourceID
                ' Only ResourceID is raised on a reported change.
                If (ChangePropertyValue(Of Guid)(ItemModel.ResourceID, Value, "ResourceID")) Then
                    RaisePropertyChanged("ResourceID")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ResourceID", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for ResourceID with the localized "Resource ID" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceID_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("ResourceID", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Shown in every view mode unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ResourceID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    Return True

                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Tooltip with the localized "Enter Resource ID" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceID_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("ResourceID")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("ResourceID_ToolTip", "Enter Resource ID")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Integer column; design mode reads 1 and a missing model reads 0.
    ''' </summary>
    <VSEditor("tblResource", "ResourceStatus")>
    Public Property ResourceStatus As Integer
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return 1
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ResourceStatus
            Else
                ' Nothing converted to Integer is 0.
                Return Nothing
            End If
        End Get
        Set
            If (ItemModel IsNot Nothing) Then
                Dim oldValue = ItemModel.ResourceStatus
                ' Only ResourceStatus is raised on a reported change.
                If (ChangePropertyValue(Of Integer)(ItemModel.ResourceStatus, Value, "ResourceStatus")) Then
                    RaisePropertyChanged("ResourceStatus")
                End If
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ResourceStatus", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for ResourceStatus with the localized "Resource Status" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("ResourceStatus", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("ResourceStatus", "Resource Status")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' In Results mode a status of 0 counts as empty and hides the field.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        ' Example: with no model the getter returns 0, so in Results mode the
                        ' field is hidden; in design mode the 1 keeps it shown.
                        If (Me.ResourceStatus = 0) Then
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
    ''' Tooltip with the localized "Enter Resource Status" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceStatus_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("ResourceStatus")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("ResourceStatus_ToolTip", "Enter Resource Status")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column; reads Nothing without a model or without a stored value.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceType")>
    Public Property ResourceType As Nullable(Of Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                If ItemModel.ResourceType.HasValue Then
                    Return ItemModel.ResourceType
                Else
                    Return Nothing
                End If
            Else
                Return CType(Nothing, Nullable(Of Guid))
            End If
        End Get
        Set
            ' Nothing is accepted and stored.
            If (ItemModel IsNot Nothing) Then
                Dim oldValue = ItemModel.ResourceType
                ' On a reported change the value and its visibility are raised, since a missing
                ' value hides the field in Results mode.
                If (ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.ResourceType, value, "ResourceType")) Then
                    RaisePropertyChanged("ResourceType")
                    RaisePropertyChanged("ResourceType_Visible")

                End If
                ' Flags are set on every write with a model present.
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("ResourceType", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for ResourceType with the localized "Resource Type" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceType_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("ResourceType", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view reporting whether ResourceType has a value; the setter writes through the
    ''' ResourceType setter and then raises its own notifications.
    ''' </summary>
    Public Property ResourceType_IsChecked As Boolean
        Get
            Return Me.ResourceType.HasValue
        End Get
        Set(value As Boolean)
            ' Previous checked state captured for PropertyModified.
            Dim currentStatus = Me.ResourceType.HasValue
            If (value = True) Then
                Me.ResourceType = Nothing
            Else
                Me.ResourceType = Nothing
            End If
            RaisePropertyChanged("ResourceType_IsChecked")
            RaisePropertyChanged("ResourceType_Visible")
            Me.PropertyModified("ResourceType_IsChecked", currentStatus, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in Results mode when ResourceType is Nothing.
    ''' </summary>
    Public ReadOnly Property ResourceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.ResourceType Is Nothing) Then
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
    ''' Tooltip with the localized "Enter Resource Type" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceType_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("ResourceType")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("ResourceType_ToolTip", "Enter Resource Type")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' String column with MaxLength 100 in its attribute.
    ''' </summary>
    <VSEditor("tblResourceType", "ResourceTypeDsc", MaxLength:=100)>
    Public Property ResourceTypeDsc As String
        Get
            ' Design-mode placeholder for ResourceTypeDsc.
            If (Bootstrapper.IsDesignMode) Then
                Return "(ResourceTypeDsc Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.ResourceTypeDsc
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing writes are dropped.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.ResourceTypeDsc
                    ' Value and visibility are raised together on a reported change.
                    If (ChangePropertyValue(Of String)(ItemModel.ResourceTypeDsc, Value, "ResourceTypeDsc")) Then
                        RaisePropertyChanged("ResourceTypeDsc")
                        RaisePropertyChanged("ResourceTypeDsc_Visible")
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("ResourceTypeDsc", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for ResourceTypeDsc, sharing the "Resource Type" fallback text with ResourceType_Label
    ''' under its own key.
    ''' </summary>
    Public ReadOnly Property ResourceTypeDsc_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("ResourceTypeDsc", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Results-mode rule hides an empty type description.
    ''' </summary>
    Public ReadOnly Property ResourceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.ResourceTypeDsc = "") Then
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
    ''' Tooltip with the localized "Enter Resource Type" fallback.
    ''' </summary>
    Public ReadOnly Property ResourceTypeDsc_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("ResourceTypeDsc")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("ResourceTypeDsc_ToolTip", "Enter Resource Type")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' String column with MaxLength 100 in its attribute.
    ''' </summary>
    <VSEditor("", "SchoolName", MaxLength:=100)>
    Public Property SchoolName As String
        Get
            ' Design-mode placeholder for SchoolName.
            If (Bootstrapper.IsDesignMode) Then
                Return "(SchoolName Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.SchoolName
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing writes are dropped.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.SchoolName
                    ' Only SchoolName is raised on a reported change.
                    If (ChangePropertyValue(Of String)(ItemModel.SchoolName, Value, "SchoolName")) Then
                        RaisePropertyChanged("SchoolName")
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("SchoolName", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for SchoolName with the localized "School Name" fallback.
    ''' </summary>
    Public ReadOnly Property SchoolName_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("SchoolName", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("SchoolName", "School Name")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Results-mode rule hides an empty school name.
    ''' </summary>
    Public ReadOnly Property SchoolName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.SchoolName = "") Then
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
    ''' Tooltip with the localized "Enter School Name" fallback.
    ''' </summary>
    Public ReadOnly Property SchoolName_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("SchoolName")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("SchoolName_ToolTip", "Enter School Name")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' Nullable Guid column; Nothing when there is no model or no stored value.
    ''' </summary>
    <VSEditor("tblResource", "TeacherID")>
    Public Property TeacherID As Nullable(Of Guid)
        Get
            If (Bootstrapper.IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf (ItemModel IsNot Nothing) Then
                If ItemModel.TeacherID.HasValue Then
                    Return ItemModel.TeacherID
                Else
                    Return Nothing
                End If
            Else
                Return CType(Nothing, Nullable(Of Guid))
            End If
        End Get
        Set
            ' Nothing is a valid assignment and clears the stored key.
            If (ItemModel IsNot Nothing) Then
                Dim oldValue = ItemModel.TeacherID
                ' On a reported change the value and its visibility are raised together.
                If (ChangePropertyValue(Of Nullable(Of Guid))(ItemModel.TeacherID, value, "TeacherID")) Then
                    RaisePropertyChanged("TeacherID")
                    RaisePropertyChanged("TeacherID_Visible")

                End If
                ' Modified flags follow on every write with a model present.
                ItemModel.MarkAsModified()
                If (Attached) Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                Me.PropertyModified("TeacherID", oldValue, True)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for TeacherID with the localized "Teacher ID" fallback.
    ''' </summary>
    Public ReadOnly Property TeacherID_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("TeacherID", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Checkbox view reporting whether TeacherID has a value; the setter writes through the
    ''' TeacherID setter and then raises IsChecked and Visible.
    ''' </summary>
    Public Property TeacherID_IsChecked As Boolean
        Get
            Return Me.TeacherID.HasValue
        End Get
        Set(value As Boolean)
            ' Previous checked state captured for PropertyModified.
            Dim currentStatus = Me.TeacherID.HasValue
            If (value = True) Then
                Me.TeacherID = Nothing
            Else
                Me.TeacherID = Nothing
            End If
            RaisePropertyChanged("TeacherID_IsChecked")
            RaisePropertyChanged("TeacherID_Visible")
            Me.PropertyModified("TeacherID_IsChecked", currentStatus, True)
        End Set
    End Property

    ''' <summary>
    ''' Hidden in Results mode when TeacherID is Nothing; otherwise the hook decides, defaulting to
    ''' shown.
    ''' </summary>
    Public ReadOnly Property TeacherID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.TeacherID Is Nothing) Then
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
    ''' Tooltip with the localized "Enter Teacher ID" fallback.
    ''' </summary>
    Public ReadOnly Property TeacherID_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("TeacherID")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("TeacherID_ToolTip", "Enter Teacher ID")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' String column with MaxLength 30 in its attribute.
    ''' </summary>
    <VSEditor("tblResource", "Variation", MaxLength:=30)>
    Public Property Variation As String
        Get
            ' Design-mode placeholder for Variation.
            If (Bootstrapper.IsDesignMode) Then
                Return "(Variation Value)"
            ElseIf (ItemModel IsNot Nothing) Then
                Return ItemModel.Variation
            Else
                Return Nothing
            End If
        End Get
        Set
            ' Nothing writes are dropped.
            If (Not (Value Is Nothing)) Then
                If (ItemModel IsNot Nothing) Then
                    Dim oldValue = ItemModel.Variation
                    ' Only Variation is raised on a reported change.
                    If (ChangePropertyValue(Of String)(ItemModel.Variation, Value, "Variation")) Then
                        RaisePropertyChanged("Variation")
                    End If
                    ItemModel.MarkAsModified()
                    If (Attached) Then
                        ParentCollection.Modified = True
                    End If
                    Modified = True
                    Me.PropertyModified("Variation", oldValue, True)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Label for Variation with the localized "Variation" fallback.
    ''' </summary>
    Public ReadOnly Property Variation_Label As String
        Get
            Dim strName As String = ""
            If (UserGetLabelDsc("Variation", strName) = False) Then
                strName = XperiosLanguage.GetLanguageString("Variation", "Variation")
            End If
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Results-mode rule hides an empty Variation.
    ''' </summary>
    Public ReadOnly Property Variation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Variation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Dim eViewMode = ViewMode

                    If (eViewMode = ViewModeEnum.Results) Then
                        If (Me.Variation = "") Then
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
    ''' Tooltip with the localized "Enter Variation" fallback.
    ''' </summary>
    Public ReadOnly Property Variation_ToolTip As String
        Get
            Dim strResult As String
            strResult = UserDefinedToolTip("Variation")
            If (strResult = "") Then
                strResult = XperiosLanguage.GetLanguageString("Variation_ToolTip", "Enter Variation")
            End If
            Return strResult
        End Get
    End Property

    ''' <summary>
    ''' The root is whatever the parent collection reports, so an item has no root of its own.
    ''' </summary>
    Public Overrides ReadOnly Property RootViewModel As IUpdateableViewModel
        Get
            ' Without a parent, as in design mode where the constructor never sets one, the root
            ' is Nothing instead of an exception.
            If (ParentCollection Is Nothing) Then
                Return Nothing
            Else
                Return ParentCollection.RootViewModel
            End If
        End Get
    End Property

    ''' <summary>
    ''' Links the item to its collection and, when Attach is True, adds it to the collection's
    ''' VmList; the base InitialiseViewModel runs last in every case.
    ''' </summary>
    Public Sub New(ParentCollection As Resource_SelectByTeacherIDViewModelCollection, Attach As Boolean)
        MyBase.New()
        ' In design mode the parent link, Attached flag and list registration are all skipped,
        ' leaving ParentCollection and RootViewModel Nothing.
        If (Bootstrapper.IsDesignMode = False) Then
            ' The parent is stored even for a detached item, so ParentCollection is usable;
            ' Attached only controls list membership and the collection's Modified flag in the
            ' setters.
            ParentListCollection = ParentCollection
            Me.Attached = Attach
            If (Attach) Then
                ' ParentListCollection must already be set here, because Me.ParentCollection reads
                ' it to reach VmList.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' Set for both design and runtime construction, before InitialiseViewModel runs.
        ItemTypeDsc = "Resource_SelectByTeacherIDs"
        ' Runs after the parent link is in place, so anything it reads through ParentCollection
        ' already sees the collection outside design mode.
        InitialiseViewModel()
    End Sub

End Class
