' Wraps one diary register row for data binding: a nullable ActivityPlanYear Guid, a nullable
' FirstSessionNo and twenty nullable session dates, all read from and written to the
' Diary_SelectRegisterModel held in the inherited ItemModelBase. Each of these fields gets a value
' property plus companions: a _Label from a user override or the language table, an _IsChecked
' toggle derived from HasValue, a _Visible flag chosen by UserCodeCheckVisibility and ViewMode, a
' _ToolTip, and, for the dates, a _Formatted string. Value setters pass changes through
' ChangePropertyValue and announce the dependent names. They then flag the model, this row and,
' when attached, the parent collection as modified, and report the old value to PropertyModified.
' The constructor stores the parent collection and the attach flag before calling
' InitialiseViewModel and DefineMenuToolBar; in design mode it stores neither, and getters return
' fixed values.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.Models
Imports System.Threading

''' <summary>
''' The typed members below sit over two inherited slots, ParentListCollection and ItemModelBase, so
''' this class keeps no field values of its own apart from the child collection reference.
''' </summary>
Public Class Diary_SelectRegisterViewModel
    Inherits ListItemBaseViewModel


#Region "Properties"

    ''' <summary>
    ''' The diary item's list collection
    ''' </summary>
    Public ReadOnly Property ParentCollection As Diary_SelectRegisterViewModelCollection
        Get
            ' Returns the inherited ParentListCollection under the collection's own type. The
            ' constructor assigns that slot only outside design mode, so in the designer this
            ' reads whatever the base class left there, and the setters below dereference it only
            ' when Attached is set.
            Return Me.ParentListCollection
        End Get
    End Property


    ''' <summary>
    ''' Typed view of ItemModelBase; every field getter and setter goes through this, so swapping
    ''' the model changes what all of them read and write at once.
    ''' </summary>
    Public Property ItemModel As Diary_SelectRegisterModel
        Get
            ' Reads the inherited slot, so a model assigned directly to ItemModelBase, as the
            ' design-mode factory at the end does, is seen here too.
            Return Me.ItemModelBase
        End Get
        Set(value As Diary_SelectRegisterModel)
            ' This setter raises no property-changed notifications itself, so bound views showing
            ' the old model's fields are not told to re-read them by this assignment alone.
            Me.ItemModelBase = value
        End Set
    End Property

#End Region

#Region "Base Property definitions"

    ''' <summary>
    ''' Nullable Guid field; the getter checks design mode first and the setter is a no-op without a
    ''' model, giving the pattern repeated for every field below.
    ''' </summary>
    <VSEditor("tblDiary", "ActivityPlanYear")>
    Public Property ActivityPlanYear As Guid?
        Get
            ' Design mode is tested before ItemModel, so the designer gets a fixed Guid and never
            ' touches a model that may not exist there.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches hand back the model's value, an empty nullable coming out as
                ' Nothing, so the result is simply ItemModel.ActivityPlanYear.
                If ItemModel.ActivityPlanYear.HasValue Then
                    Return ItemModel.ActivityPlanYear
                Else
                    Return Nothing
                End If
            Else
                ' With no model attached the field reads as unset, which also makes
                ' ActivityPlanYear_IsChecked read False.
                Return Nothing
            End If
        End Get
        Set(value As Guid?)
            ' Without a model the assignment is dropped silently: nothing is stored, no
            ' notification fires and no modified flag is set.
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue runs, so PropertyModified receives the value
                ' the field held before this assignment.
                Dim mOldValue As Guid? = ItemModel.ActivityPlanYear
                ' Notifications fire only when ChangePropertyValue returns True; _Visible is
                ' included because under CheckValue in View mode visibility depends on whether a
                ' value is present.
                If Me.ChangePropertyValue(ItemModel.ActivityPlanYear, value, "ActivityPlanYear") Then
                    Me.RaisePropertyChanged("ActivityPlanYear")
                    ' _IsChecked is not raised here; it is raised by its own setter, so a direct
                    ' value assignment leaves a bound checkbox to refresh through other means.
                    Me.RaisePropertyChanged("ActivityPlanYear_Visible")
                End If
                ' Runs whether or not ChangePropertyValue reported a change, so assigning the
                ' current value again still marks the model, the row and an attached parent as
                ' modified.
                ItemModel.MarkAsModified()
                ' A detached row keeps its edits to itself; only an attached row pushes the
                ' modified state up to ParentCollection.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Called unconditionally with the captured old value, so PropertyModified sees the
                ' assignment even when the value did not change.
                Me.PropertyModified("ActivityPlanYear", mOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label text comes from a user-defined description when one exists, otherwise from the
    ''' language table, with "Activity Plan Year" as the built-in default.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Label As String
        Get
            Dim mLabel As String = ""
            ' UserGetLabelDsc fills mLabel and returns True when a user label exists; on False,
            ' mLabel is replaced below, so a partial value it may have written is discarded.
            If Not UserGetLabelDsc("ActivityPlanYear", mLabel) Then
                ' The first argument is the lookup key and the second the text used when the
                ' language table has no entry for it.
                mLabel = XperiosLanguage.GetLanguageString("ActivityPlanYear", "Activity Plan Year")
            End If
            Return mLabel
        End Get
    End Property

    ''' <summary>
    ''' Checked state is derived, not stored: it is True exactly when ActivityPlanYear holds a
    ''' value.
    ''' </summary>
    Public Property ActivityPlanYear_IsChecked As Boolean
        Get
            Return ActivityPlanYear.HasValue
        End Get
        Set(value As Boolean)
            ' Recorded before any change, so PropertyModified gets the previous checked state.
            Dim mOldValue As Boolean = ActivityPlanYear.HasValue
            ' Unchecking clears the Guid through the ActivityPlanYear setter, so the full modified
            ' chain runs; checking does nothing here, because no default Guid is supplied. A
            ' checkbox set to True on an empty field therefore reads back False until a Guid is
            ' assigned.
            If Not value Then
                ActivityPlanYear = Nothing
            End If
            ' Raised on every assignment, including a True that left the field empty, so a bound
            ' checkbox re-reads and falls back to the derived state.
            Me.RaisePropertyChanged("ActivityPlanYear_IsChecked")
            Me.RaisePropertyChanged("ActivityPlanYear_Visible")
            ' Reported even when nothing changed, so PropertyModified receives every toggle
            ' attempt.
            Me.PropertyModified("ActivityPlanYear_IsChecked", mOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Decides whether the ActivityPlanYear editor is shown, using the user visibility rule for
    ''' this field name and, for CheckValue, the current view mode.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_Visible As Boolean
        Get
            ' Hidden and Visible are fixed answers; CheckValue makes the answer depend on ViewMode
            ' and on the field having a value.
            Select Case UserCodeCheckVisibility("ActivityPlanYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    ' In View mode an empty field is hidden; in any other mode it stays visible so
                    ' a value can still be entered.
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ActivityPlanYear.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any other rule result hides the field, so an unrecognised enum value errs toward
                ' not showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Tooltip text comes from a user-defined entry for the field name, with a fixed English prompt
    ''' as the fallback.
    ''' </summary>
    Public ReadOnly Property ActivityPlanYear_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("ActivityPlanYear")
            ' In Visual Basic an unset string compares equal to "" here, so both a missing and an
            ' empty user tooltip fall back to the prompt.
            If mToolTip = "" Then
                mToolTip = "Enter ActivityPlanYear"
            End If
            Return mToolTip
        End Get
    End Property

    ''' <summary>
    ''' Nullable integer field with the same getter and setter pattern as ActivityPlanYear; its
    ''' visibility rule below differs by treating 0 like no value.
    ''' </summary>
    <VSEditor("", "FirstSessionNo")>
    Public Property FirstSessionNo As Integer?
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer sees 1, so a bound editor shows a number without a model.
                Return 1
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches return the model's value unchanged, an empty nullable passing
                ' through as Nothing.
                If ItemModel.FirstSessionNo.HasValue Then
                    Return ItemModel.FirstSessionNo
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer?)
            ' Silently ignored when no model is attached, like the other field setters.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Integer? = ItemModel.FirstSessionNo
                ' Raises the value and _Visible only on an actual change; _Visible matters here
                ' because a change to or from 0 flips CheckValue visibility in View mode.
                If Me.ChangePropertyValue(ItemModel.FirstSessionNo, value, "FirstSessionNo") Then
                    Me.RaisePropertyChanged("FirstSessionNo")
                    Me.RaisePropertyChanged("FirstSessionNo_Visible")
                End If
                ' Unconditional, so rewriting the same number still leaves the model, this row
                ' and, when attached, the parent collection marked modified.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Receives the number held before the assignment, captured above ahead of
                ' ChangePropertyValue.
                Me.PropertyModified("FirstSessionNo", mOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same resolution as the other labels: the user description first, then the language table
    ''' keyed by the field name with "First Session No" as the default.
    ''' </summary>
    Public ReadOnly Property FirstSessionNo_Label As String
        Get
            Dim mLabel As String = ""
            If Not UserGetLabelDsc("FirstSessionNo", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("FirstSessionNo", "First Session No")
            End If
            Return mLabel
        End Get
    End Property

    ''' <summary>
    ''' True whenever a number is present, including 0, even though 0 hides the field in View mode.
    ''' </summary>
    Public Property FirstSessionNo_IsChecked As Boolean
        Get
            Return FirstSessionNo.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = FirstSessionNo.HasValue
            ' Only unchecking acts, clearing the number through the FirstSessionNo setter;
            ' checking supplies no default, so the box reads back False until a number is entered.
            If Not value Then
                FirstSessionNo = Nothing
            End If
            Me.RaisePropertyChanged("FirstSessionNo_IsChecked")
            Me.RaisePropertyChanged("FirstSessionNo_Visible")
            ' The old HasValue state goes to PropertyModified whether or not the toggle changed
            ' anything.
            Me.PropertyModified("FirstSessionNo_IsChecked", mOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Visibility for FirstSessionNo follows the common rule except in the CheckValue/View case,
    ''' which tests the number rather than HasValue.
    ''' </summary>
    Public ReadOnly Property FirstSessionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstSessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' GetValueOrDefault maps an empty field to 0, so both Nothing and 0 hide
                        ' the field in View mode: a value of 0 gives False, a value of 3 gives
                        ' True.
                        If FirstSessionNo.GetValueOrDefault() = 0 Then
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
    ''' Falls back to "Enter FirstSessionNo" when no user tooltip is defined for the field name.
    ''' </summary>
    Public ReadOnly Property FirstSessionNo_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("FirstSessionNo")
            If mToolTip = "" Then
                mToolTip = "Enter FirstSessionNo"
            End If
            Return mToolTip
        End Get
    End Property

    ''' <summary>
    ''' Display string for Session1: a user-supplied formatting takes precedence; otherwise the date
    ''' is formatted in the UI culture, and an unset date yields the initial "".
    ''' </summary>
    Public ReadOnly Property Session1_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' When UserGetFormattedValue returns True its text is used as is, even if the date
            ' itself is empty.
            If Not UserGetFormattedValue("Session1", mFormatted) Then
                If Session1.HasValue Then
                    ' "dd-MMM-yy" gives a two-digit day, the UI culture's abbreviated month name
                    ' and a two-digit year; the design-mode date renders as 01-Jan-00 under an
                    ' English UI culture, and the month abbreviation follows CurrentUICulture.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session1)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    ''' <summary>
    ''' Nullable date field; its setter also announces Session1_Formatted because that string is
    ''' derived from this value.
    ''' </summary>
    <VSEditor("", "Session1")>
    Public Property Session1 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this literal so the designer shows a date without a model; the
                ' parse uses the current culture's date rules.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' Both branches return the model's date, an empty nullable passing through as
                ' Nothing.
                If ItemModel.Session1.HasValue Then
                    Return ItemModel.Session1
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' No model means no write, no notification and no modified flag.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session1
                ' Session1_Formatted is raised with the value because its text is recomputed from
                ' Session1 on each read; without it a bound label would keep the old date string.
                If Me.ChangePropertyValue(ItemModel.Session1, value, "Session1") Then
                    Me.RaisePropertyChanged("Session1")
                    Me.RaisePropertyChanged("Session1_Formatted")
                    Me.RaisePropertyChanged("Session1_Visible")
                End If
                ' Runs regardless of whether the date changed, so the model is marked modified
                ' even for a same-value assignment.
                ItemModel.MarkAsModified()
                ' Only attached rows mark the parent collection modified; detached rows leave it
                ' untouched.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Gets the date held before the call, captured ahead of ChangePropertyValue.
                Me.PropertyModified("Session1", mOldValue, True)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Label resolution order: the user description, then the language table keyed "Session1" with
    ''' "Session 1" as the default text.
    ''' </summary>
    Public ReadOnly Property Session1_Label As String
        Get
            Dim mLabel As String = ""
            If Not UserGetLabelDsc("Session1", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session1", "Session 1")
            End If
            Return mLabel
        End Get
    End Property

    ''' <summary>
    ''' Derived from Session1.HasValue; unlike the ActivityPlanYear and FirstSessionNo toggles,
    ''' checking here fills in a date.
    ''' </summary>
    Public Property Session1_IsChecked As Boolean
        Get
            Return Session1.HasValue
        End Get
        Set(value As Boolean)
            ' Captured first so PropertyModified can report the checked state before the toggle.
            Dim mOldValue As Boolean = Session1.HasValue
            If Not value Then
                ' Clearing goes through the Session1 setter, so the value, _Formatted, _Visible
                ' and the modified flags are all updated.
                Session1 = Nothing
            Else
                ' Checking stamps today's date with the time stripped, and it overwrites an
                ' existing date: setting True on a box already checked replaces the stored session
                ' date with midnight of the current day.
                Session1 = DateTime.Now.Date
            End If
            ' Raised unconditionally after the setter call, so the checkbox re-reads the derived
            ' state.
            Me.RaisePropertyChanged("Session1_IsChecked")
            Me.RaisePropertyChanged("Session1_Visible")
            Me.PropertyModified("Session1_IsChecked", mOldValue, True)
        End Set
    End Property

    ''' <summary>
    ''' Session1 visibility follows the common rule: Hidden and Visible are fixed, and CheckValue
    ''' hides an empty date only in View mode.
    ''' </summary>
    Public ReadOnly Property Session1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session1")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode there is nothing to show for an unset date, so the field is
                        ' hidden; any set date is shown.
                        If Not Session1.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Unrecognised rule values hide the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Falls back to "Enter Session1" when the user has no tooltip for this name.
    ''' </summary>
    Public ReadOnly Property Session1_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session1")
            If mToolTip = "" Then
                mToolTip = "Enter Session1"
            End If
            Return mToolTip
        End Get
    End Property

    ''' <summary>
    ''' Session blocks are declared in string order of their names, so Session10 through Session19
    ''' sit between Session1 and Session2; every block repeats Session1's pattern with its own name.
    ''' </summary>
    Public ReadOnly Property Session10_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' A user formatter wins outright; only when it declines is the stored date consulted.
            If Not UserGetFormattedValue("Session10", mFormatted) Then
                If Session10.HasValue Then
                    ' With no date, mFormatted keeps the "" it started with, so bindings get an
                    ' empty string rather than Nothing.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session10)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session10")>
    Public Property Session10 As Date?
        Get
            ' The designer branch is checked before the model, so design surfaces show the fixed
            ' date even when a model exists.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session10.HasValue Then
                    Return ItemModel.Session10
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' A missing model makes this assignment a no-op, with no change recorded anywhere.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session10
                ' ChangePropertyValue gates the three notifications; the modified flags below do
                ' not depend on it.
                If Me.ChangePropertyValue(ItemModel.Session10, value, "Session10") Then
                    Me.RaisePropertyChanged("Session10")
                    Me.RaisePropertyChanged("Session10_Formatted")
                    Me.RaisePropertyChanged("Session10_Visible")
                End If
                ' Marks the model modified even when the same date is assigned again.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified receives the previous Session10 value.
                Me.PropertyModified("Session10", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session10_Label As String
        Get
            Dim mLabel As String = ""
            ' Keyed by the field name; "Session 10" is the text used when the language table has
            ' no entry.
            If Not UserGetLabelDsc("Session10", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session10", "Session 10")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session10_IsChecked As Boolean
        Get
            Return Session10.HasValue
        End Get
        Set(value As Boolean)
            ' Records the checked state before the toggle so PropertyModified can report it.
            Dim mOldValue As Boolean = Session10.HasValue
            If Not value Then
                Session10 = Nothing
            Else
                ' Checking stamps the current date at midnight and replaces any date already
                ' stored.
                Session10 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session10_IsChecked")
            Me.RaisePropertyChanged("Session10_Visible")
            Me.PropertyModified("Session10_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session10_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session10")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Under CheckValue in View mode an unset Session10 is hidden; in other
                        ' view modes it stays editable.
                        If Not Session10.HasValue Then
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

    Public ReadOnly Property Session10_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session10")
            ' An unset or empty user tooltip falls back to "Enter Session10".
            If mToolTip = "" Then
                mToolTip = "Enter Session10"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session11_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter's text, when it returns True, is used without looking at
            ' Session11.
            If Not UserGetFormattedValue("Session11", mFormatted) Then
                If Session11.HasValue Then
                    ' Formats via the thread's UI culture, so the same date can render with
                    ' different month abbreviations for different users.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session11)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session11")>
    Public Property Session11 As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Fixed design-time date, parsed by CDate, so the designer can lay out the editor.
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session11.HasValue Then
                    Return ItemModel.Session11
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Without a model nothing is written or flagged.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session11
                ' Value, _Formatted and _Visible are announced only on a real change.
                If Me.ChangePropertyValue(ItemModel.Session11, value, "Session11") Then
                    Me.RaisePropertyChanged("Session11")
                    Me.RaisePropertyChanged("Session11_Formatted")
                    Me.RaisePropertyChanged("Session11_Visible")
                End If
                ItemModel.MarkAsModified()
                ' Only an attached row propagates the modified state to the parent collection.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old value passed here was read from the model before ChangePropertyValue
                ' ran.
                Me.PropertyModified("Session11", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session11_Label As String
        Get
            Dim mLabel As String = ""
            ' A user description replaces the language-table text for "Session11".
            If Not UserGetLabelDsc("Session11", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session11", "Session 11")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session11_IsChecked As Boolean
        Get
            Return Session11.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session11.HasValue
            If Not value Then
                ' Clearing runs the Session11 setter, which raises the value, _Formatted and
                ' _Visible when the date actually changes.
                Session11 = Nothing
            Else
                ' Checking overwrites Session11 with today's date, time part removed.
                Session11 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session11_IsChecked")
            Me.RaisePropertyChanged("Session11_Visible")
            Me.PropertyModified("Session11_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session11_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session11")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode a missing date hides the editor; a present date shows it.
                        If Not Session11.HasValue Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any rule result other than the three handled ones hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Session11_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session11")
            ' Falls back to "Enter Session11" when there is no user tooltip.
            If mToolTip = "" Then
                mToolTip = "Enter Session11"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session12_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The order is the user formatter first, then the built-in pattern, then "" for an
            ' unset date.
            If Not UserGetFormattedValue("Session12", mFormatted) Then
                If Session12.HasValue Then
                    ' "dd-MMM-yy" keeps the day and year to two digits, so a year ending in 05
                    ' renders as 05, not 5.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session12)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session12")>
    Public Property Session12 As Date?
        Get
            ' The design-mode date bypasses the model entirely.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                ' Returns the model's date unchanged, with Nothing for an unset value.
                If ItemModel.Session12.HasValue Then
                    Return ItemModel.Session12
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session12
                ' Only a real change raises the Session12 notifications.
                If Me.ChangePropertyValue(ItemModel.Session12, value, "Session12") Then
                    Me.RaisePropertyChanged("Session12")
                    Me.RaisePropertyChanged("Session12_Formatted")
                    Me.RaisePropertyChanged("Session12_Visible")
                End If
                ' Runs even if ChangePropertyValue reported no change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' PropertyModified sees the date from before the assignment.
                Me.PropertyModified("Session12", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session12_Label As String
        Get
            Dim mLabel As String = ""
            ' Falls back to the language table, with "Session 12" as the default text.
            If Not UserGetLabelDsc("Session12", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session12", "Session 12")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session12_IsChecked As Boolean
        Get
            Return Session12.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session12.HasValue
            If Not value Then
                ' Unchecking empties Session12 through its setter, so _Formatted turns to "" on
                ' the next read.
                Session12 = Nothing
            Else
                ' Checking assigns today's date at midnight, whether or not a date was already
                ' present.
                Session12 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session12_IsChecked")
            Me.RaisePropertyChanged("Session12_Visible")
            Me.PropertyModified("Session12_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session12_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session12")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Empty Session12 is hidden in View mode under CheckValue, and shown in
                        ' other modes so it can be filled in.
                        If Not Session12.HasValue Then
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

    Public ReadOnly Property Session12_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session12")
            ' Empty or unset user tooltip text falls back to "Enter Session13" style prompts; here
            ' "Enter Session12".
            If mToolTip = "" Then
                mToolTip = "Enter Session12"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session13_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' When UserGetFormattedValue returns False, the date pattern below supplies the text.
            If Not UserGetFormattedValue("Session13", mFormatted) Then
                If Session13.HasValue Then
                    ' An unset Session13 leaves the result as "".
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session13)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session13")>
    Public Property Session13 As Date?
        Get
            ' The designer sees the fixed literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session13.HasValue Then
                    Return ItemModel.Session13
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' The assignment is dropped when no model is attached.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session13
                ' The same trio of names is raised as for the other session dates, gated by
                ' ChangePropertyValue.
                If Me.ChangePropertyValue(ItemModel.Session13, value, "Session13") Then
                    Me.RaisePropertyChanged("Session13")
                    Me.RaisePropertyChanged("Session13_Formatted")
                    Me.RaisePropertyChanged("Session13_Visible")
                End If
                ' Unconditional marking means a same-value write still counts as an edit.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The previous date is reported to PropertyModified.
                Me.PropertyModified("Session13", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session13_Label As String
        Get
            Dim mLabel As String = ""
            ' The user label takes precedence over the language string "Session 13".
            If Not UserGetLabelDsc("Session13", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session13", "Session 13")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session13_IsChecked As Boolean
        Get
            Return Session13.HasValue
        End Get
        Set(value As Boolean)
            ' The prior checked state is captured before the setter call.
            Dim mOldValue As Boolean = Session13.HasValue
            If Not value Then
                Session13 = Nothing
            Else
                ' Checking writes today's date at midnight over whatever was stored.
                Session13 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session13_IsChecked")
            Me.RaisePropertyChanged("Session13_Visible")
            Me.PropertyModified("Session13_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session13_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session13")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode with CheckValue, Session13 is shown only when it holds a
                        ' date.
                        If Not Session13.HasValue Then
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

    Public ReadOnly Property Session13_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session13")
            ' Falls back to "Enter Session13".
            If mToolTip = "" Then
                mToolTip = "Enter Session13"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session14_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter may supply text even for an unset date, since its result is used
            ' as is.
            If Not UserGetFormattedValue("Session14", mFormatted) Then
                If Session14.HasValue Then
                    ' Formatting uses CurrentUICulture, not CurrentCulture, so the month name
                    ' follows the UI language.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session14)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session14")>
    Public Property Session14 As Date?
        Get
            ' Design mode returns the literal without reading a model.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session14.HasValue Then
                    Return ItemModel.Session14
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' No model, no write.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session14
                ' ChangePropertyValue decides whether Session14, _Formatted and _Visible are
                ' raised.
                If Me.ChangePropertyValue(ItemModel.Session14, value, "Session14") Then
                    Me.RaisePropertyChanged("Session14")
                    Me.RaisePropertyChanged("Session14_Formatted")
                    Me.RaisePropertyChanged("Session14_Visible")
                End If
                ' The model is marked modified whether or not the date changed.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Receives the Session14 value from before this call.
                Me.PropertyModified("Session14", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session14_Label As String
        Get
            Dim mLabel As String = ""
            ' Falls back to the language table, with "Session 14" as the default.
            If Not UserGetLabelDsc("Session14", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session14", "Session 14")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session14_IsChecked As Boolean
        Get
            Return Session14.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session14.HasValue
            If Not value Then
                ' Clearing goes through the full Session14 setter.
                Session14 = Nothing
            Else
                ' Checking sets Session14 to the current date with its time part removed,
                ' replacing any prior date.
                Session14 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session14_IsChecked")
            Me.RaisePropertyChanged("Session14_Visible")
            Me.PropertyModified("Session14_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session14_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session14")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session14 is hidden in View mode under CheckValue.
                        If Not Session14.HasValue Then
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

    Public ReadOnly Property Session14_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session14")
            ' Falls back to "Enter Session14".
            If mToolTip = "" Then
                mToolTip = "Enter Session14"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session15_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter is asked first for Session15.
            If Not UserGetFormattedValue("Session15", mFormatted) Then
                If Session15.HasValue Then
                    ' With a value present, the built-in pattern renders it in the UI culture.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session15)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session15")>
    Public Property Session15 As Date?
        Get
            ' A fixed date is shown in the designer.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session15.HasValue Then
                    Return ItemModel.Session15
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Assignments without a model are ignored.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session15
                ' Notifications fire only when the stored date actually changes.
                If Me.ChangePropertyValue(ItemModel.Session15, value, "Session15") Then
                    Me.RaisePropertyChanged("Session15")
                    Me.RaisePropertyChanged("Session15_Formatted")
                    Me.RaisePropertyChanged("Session15_Visible")
                End If
                ItemModel.MarkAsModified()
                ' The parent collection learns of the edit only while this row is attached.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Passes the date held before the assignment.
                Me.PropertyModified("Session15", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session15_Label As String
        Get
            Dim mLabel As String = ""
            ' The user label overrides "Session 15" from the language table.
            If Not UserGetLabelDsc("Session15", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session15", "Session 15")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session15_IsChecked As Boolean
        Get
            Return Session15.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session15.HasValue
            If Not value Then
                ' Unchecking clears Session15 via its setter, which also updates _Formatted.
                Session15 = Nothing
            Else
                ' Checking stamps today's date and overwrites an existing one.
                Session15 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session15_IsChecked")
            Me.RaisePropertyChanged("Session15_Visible")
            Me.PropertyModified("Session15_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session15_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session15")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' In View mode under CheckValue an unset Session15 is hidden.
                        If Not Session15.HasValue Then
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

    Public ReadOnly Property Session15_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session15")
            ' Falls back to "Enter Session15".
            If mToolTip = "" Then
                mToolTip = "Enter Session15"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session16_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' A True result from UserGetFormattedValue short-circuits the built-in formatting.
            If Not UserGetFormattedValue("Session16", mFormatted) Then
                If Session16.HasValue Then
                    ' Empty dates skip formatting and leave "".
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session16)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session16")>
    Public Property Session16 As Date?
        Get
            ' The designer gets the literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session16.HasValue Then
                    Return ItemModel.Session16
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' No model means the value is discarded.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session16
                ' Value, _Formatted and _Visible notifications depend on ChangePropertyValue's
                ' result.
                If Me.ChangePropertyValue(ItemModel.Session16, value, "Session16") Then
                    Me.RaisePropertyChanged("Session16")
                    Me.RaisePropertyChanged("Session16_Formatted")
                    Me.RaisePropertyChanged("Session16_Visible")
                End If
                ' Marks the model modified even for an unchanged value.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old Session16 value is reported.
                Me.PropertyModified("Session16", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session16_Label As String
        Get
            Dim mLabel As String = ""
            ' Falls back to the language string "Session 16".
            If Not UserGetLabelDsc("Session16", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session16", "Session 16")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session16_IsChecked As Boolean
        Get
            Return Session16.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session16.HasValue
            If Not value Then
                ' Unchecking clears Session16 through its setter.
                Session16 = Nothing
            Else
                ' Checking writes today's date at midnight over any existing date.
                Session16 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session16_IsChecked")
            Me.RaisePropertyChanged("Session16_Visible")
            Me.PropertyModified("Session16_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session16_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session16")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Hidden in View mode under CheckValue when Session16 is unset.
                        If Not Session16.HasValue Then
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

    Public ReadOnly Property Session16_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session16")
            ' Falls back to "Enter Session16".
            If mToolTip = "" Then
                mToolTip = "Enter Session16"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session17_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter is consulted before the stored date.
            If Not UserGetFormattedValue("Session17", mFormatted) Then
                If Session17.HasValue Then
                    ' Renders Session17 with the two-digit day and year pattern in the UI culture.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session17)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session17")>
    Public Property Session17 As Date?
        Get
            ' The literal date serves design mode.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session17.HasValue Then
                    Return ItemModel.Session17
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Ignored when no model is attached.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session17
                ' The Session17 notifications are raised only on a real change.
                If Me.ChangePropertyValue(ItemModel.Session17, value, "Session17") Then
                    Me.RaisePropertyChanged("Session17")
                    Me.RaisePropertyChanged("Session17_Formatted")
                    Me.RaisePropertyChanged("Session17_Visible")
                End If
                ' Always marks the model modified once a model exists, even for equal values.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The previous Session17 date goes to PropertyModified.
                Me.PropertyModified("Session17", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session17_Label As String
        Get
            Dim mLabel As String = ""
            ' A user description overrides "Session 17".
            If Not UserGetLabelDsc("Session17", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session17", "Session 17")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session17_IsChecked As Boolean
        Get
            Return Session17.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session17.HasValue
            If Not value Then
                ' Unchecking clears the date through the setter.
                Session17 = Nothing
            Else
                ' Checking stamps today's date, replacing any prior Session17 value.
                Session17 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session17_IsChecked")
            Me.RaisePropertyChanged("Session17_Visible")
            Me.PropertyModified("Session17_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session17_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session17")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session17 is hidden in View mode under CheckValue.
                        If Not Session17.HasValue Then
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

    Public ReadOnly Property Session17_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session17")
            ' Falls back to "Enter Session17".
            If mToolTip = "" Then
                mToolTip = "Enter Session17"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session18_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter gets the first chance to format Session18.
            If Not UserGetFormattedValue("Session18", mFormatted) Then
                If Session18.HasValue Then
                    ' Formats a present date with the UI culture's month abbreviation.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session18)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session18")>
    Public Property Session18 As Date?
        Get
            ' Design mode yields the literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session18.HasValue Then
                    Return ItemModel.Session18
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Skipped when no model exists.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session18
                ' ChangePropertyValue gates the Session18 notifications.
                If Me.ChangePropertyValue(ItemModel.Session18, value, "Session18") Then
                    Me.RaisePropertyChanged("Session18")
                    Me.RaisePropertyChanged("Session18_Formatted")
                    Me.RaisePropertyChanged("Session18_Visible")
                End If
                ' Runs whether or not the date changed.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the old Session18 value.
                Me.PropertyModified("Session18", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session18_Label As String
        Get
            Dim mLabel As String = ""
            ' Falls back to the language string "Session 18".
            If Not UserGetLabelDsc("Session18", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session18", "Session 18")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session18_IsChecked As Boolean
        Get
            Return Session18.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session18.HasValue
            If Not value Then
                ' Unchecking clears Session18 via the setter.
                Session18 = Nothing
            Else
                ' Checking sets today's date at midnight, overwriting a stored date.
                Session18 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session18_IsChecked")
            Me.RaisePropertyChanged("Session18_Visible")
            Me.PropertyModified("Session18_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session18_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session18")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session18 is hidden in View mode under CheckValue.
                        If Not Session18.HasValue Then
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

    Public ReadOnly Property Session18_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session18")
            ' Falls back to "Enter Session18".
            If mToolTip = "" Then
                mToolTip = "Enter Session18"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session19_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter is tried first for Session19.
            If Not UserGetFormattedValue("Session19", mFormatted) Then
                If Session19.HasValue Then
                    ' Built-in formatting applies only when a date is present.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session19)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session19")>
    Public Property Session19 As Date?
        Get
            ' The designer gets the literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session19.HasValue Then
                    Return ItemModel.Session19
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' No model, no write and no flags.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session19
                ' Raises the Session19 names only when the value changed.
                If Me.ChangePropertyValue(ItemModel.Session19, value, "Session19") Then
                    Me.RaisePropertyChanged("Session19")
                    Me.RaisePropertyChanged("Session19_Formatted")
                    Me.RaisePropertyChanged("Session19_Visible")
                End If
                ' The model is marked modified unconditionally.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The pre-assignment date is reported.
                Me.PropertyModified("Session19", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session19_Label As String
        Get
            Dim mLabel As String = ""
            ' A user label overrides "Session 19".
            If Not UserGetLabelDsc("Session19", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session19", "Session 19")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session19_IsChecked As Boolean
        Get
            Return Session19.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session19.HasValue
            If Not value Then
                ' Unchecking clears Session19 through its setter.
                Session19 = Nothing
            Else
                ' Checking overwrites Session19 with today's date.
                Session19 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session19_IsChecked")
            Me.RaisePropertyChanged("Session19_Visible")
            Me.PropertyModified("Session19_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session19_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session19")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session19 is hidden in View mode under CheckValue.
                        If Not Session19.HasValue Then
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

    Public ReadOnly Property Session19_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session19")
            ' Falls back to "Enter Session19".
            If mToolTip = "" Then
                mToolTip = "Enter Session19"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session2_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter is consulted before Session2's stored date.
            If Not UserGetFormattedValue("Session2", mFormatted) Then
                If Session2.HasValue Then
                    ' Present dates are rendered with the dd-MMM-yy pattern in the UI culture.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session2)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session2")>
    Public Property Session2 As Date?
        Get
            ' Design mode returns the fixed date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session2.HasValue Then
                    Return ItemModel.Session2
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' The assignment is dropped without a model.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session2
                ' Session2 notifications depend on ChangePropertyValue reporting a change.
                If Me.ChangePropertyValue(ItemModel.Session2, value, "Session2") Then
                    Me.RaisePropertyChanged("Session2")
                    Me.RaisePropertyChanged("Session2_Formatted")
                    Me.RaisePropertyChanged("Session2_Visible")
                End If
                ' The modified mark is set even for a same-value write.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old Session2 value goes to PropertyModified.
                Me.PropertyModified("Session2", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session2_Label As String
        Get
            Dim mLabel As String = ""
            ' A user label takes precedence over "Session 2".
            If Not UserGetLabelDsc("Session2", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session2", "Session 2")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session2_IsChecked As Boolean
        Get
            Return Session2.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session2.HasValue
            If Not value Then
                ' Unchecking empties Session2 through the setter.
                Session2 = Nothing
            Else
                ' Checking writes today's date at midnight, replacing any stored value.
                Session2 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session2_IsChecked")
            Me.RaisePropertyChanged("Session2_Visible")
            Me.PropertyModified("Session2_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session2")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session2 is hidden in View mode under CheckValue.
                        If Not Session2.HasValue Then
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

    Public ReadOnly Property Session2_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session2")
            ' Falls back to "Enter Session2".
            If mToolTip = "" Then
                mToolTip = "Enter Session2"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session20_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' A True result from the user formatter is returned as is for Session20.
            If Not UserGetFormattedValue("Session20", mFormatted) Then
                If Session20.HasValue Then
                    ' Otherwise a present date is formatted in the UI culture.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session20)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session20")>
    Public Property Session20 As Date?
        Get
            ' The designer gets the literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session20.HasValue Then
                    Return ItemModel.Session20
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Ignored when no model is attached.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session20
                ' Value, _Formatted and _Visible are announced only on change.
                If Me.ChangePropertyValue(ItemModel.Session20, value, "Session20") Then
                    Me.RaisePropertyChanged("Session20")
                    Me.RaisePropertyChanged("Session20_Formatted")
                    Me.RaisePropertyChanged("Session20_Visible")
                End If
                ' Marks the model modified regardless of change.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the prior Session20 value.
                Me.PropertyModified("Session20", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session20_Label As String
        Get
            Dim mLabel As String = ""
            ' Falls back to "Session 20" from the language table.
            If Not UserGetLabelDsc("Session20", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session20", "Session 20")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session20_IsChecked As Boolean
        Get
            Return Session20.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session20.HasValue
            If Not value Then
                ' Unchecking clears Session20 via its setter.
                Session20 = Nothing
            Else
                ' Checking stamps today's date over any existing one.
                Session20 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session20_IsChecked")
            Me.RaisePropertyChanged("Session20_Visible")
            Me.PropertyModified("Session20_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session20_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session20")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session20 is hidden in View mode under CheckValue.
                        If Not Session20.HasValue Then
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

    Public ReadOnly Property Session20_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session20")
            ' Falls back to "Enter Session20".
            If mToolTip = "" Then
                mToolTip = "Enter Session20"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session3_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter decides Session3's text first.
            If Not UserGetFormattedValue("Session3", mFormatted) Then
                If Session3.HasValue Then
                    ' An unset Session3 leaves "".
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session3)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session3")>
    Public Property Session3 As Date?
        Get
            ' The designer gets the literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session3.HasValue Then
                    Return ItemModel.Session3
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' No model, no change.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session3
                ' ChangePropertyValue gates the three Session3 notifications.
                If Me.ChangePropertyValue(ItemModel.Session3, value, "Session3") Then
                    Me.RaisePropertyChanged("Session3")
                    Me.RaisePropertyChanged("Session3_Formatted")
                    Me.RaisePropertyChanged("Session3_Visible")
                End If
                ' Runs even when the date is unchanged.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' The old Session3 value is reported.
                Me.PropertyModified("Session3", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session3_Label As String
        Get
            Dim mLabel As String = ""
            ' A user label overrides "Session 3".
            If Not UserGetLabelDsc("Session3", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session3", "Session 3")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session3_IsChecked As Boolean
        Get
            Return Session3.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session3.HasValue
            If Not value Then
                ' Unchecking clears Session3 through the setter.
                Session3 = Nothing
            Else
                ' Checking writes today's date at midnight, overwriting any stored date.
                Session3 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session3_IsChecked")
            Me.RaisePropertyChanged("Session3_Visible")
            Me.PropertyModified("Session3_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session3_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session3")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session3 is hidden in View mode under CheckValue.
                        If Not Session3.HasValue Then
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

    Public ReadOnly Property Session3_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session3")
            ' Falls back to "Enter Session3".
            If mToolTip = "" Then
                mToolTip = "Enter Session3"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session4_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter is asked first for Session4.
            If Not UserGetFormattedValue("Session4", mFormatted) Then
                If Session4.HasValue Then
                    ' Present dates are formatted in the UI culture.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session4)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session4")>
    Public Property Session4 As Date?
        Get
            ' Design mode returns the literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session4.HasValue Then
                    Return ItemModel.Session4
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Dropped when no model is attached.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session4
                ' Raises the Session4 names only on a real change.
                If Me.ChangePropertyValue(ItemModel.Session4, value, "Session4") Then
                    Me.RaisePropertyChanged("Session4")
                    Me.RaisePropertyChanged("Session4_Formatted")
                    Me.RaisePropertyChanged("Session4_Visible")
                End If
                ' Marks the model modified even for an equal value.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the previous Session4 value.
                Me.PropertyModified("Session4", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session4_Label As String
        Get
            Dim mLabel As String = ""
            ' Falls back to "Session 4".
            If Not UserGetLabelDsc("Session4", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session4", "Session 4")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session4_IsChecked As Boolean
        Get
            Return Session4.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session4.HasValue
            If Not value Then
                ' Unchecking clears Session4 via the setter.
                Session4 = Nothing
            Else
                ' Checking replaces Session4 with today's date at midnight.
                Session4 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session4_IsChecked")
            Me.RaisePropertyChanged("Session4_Visible")
            Me.PropertyModified("Session4_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session4_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session4")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session4 is hidden in View mode under CheckValue.
                        If Not Session4.HasValue Then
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

    Public ReadOnly Property Session4_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session4")
            ' Falls back to "Enter Session4".
            If mToolTip = "" Then
                mToolTip = "Enter Session4"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session5_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' A user-formatted Session5 string wins over the built-in pattern.
            If Not UserGetFormattedValue("Session5", mFormatted) Then
                If Session5.HasValue Then
                    ' Renders a present date; an empty one leaves "".
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session5)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session5")>
    Public Property Session5 As Date?
        Get
            ' The designer gets the literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session5.HasValue Then
                    Return ItemModel.Session5
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Ignored without a model.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session5
                ' Session5 notifications depend on ChangePropertyValue.
                If Me.ChangePropertyValue(ItemModel.Session5, value, "Session5") Then
                    Me.RaisePropertyChanged("Session5")
                    Me.RaisePropertyChanged("Session5_Formatted")
                    Me.RaisePropertyChanged("Session5_Visible")
                End If
                ' Unconditional modified marking.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the pre-assignment Session5 value.
                Me.PropertyModified("Session5", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session5_Label As String
        Get
            Dim mLabel As String = ""
            ' A user label overrides "Session 5".
            If Not UserGetLabelDsc("Session5", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session5", "Session 5")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session5_IsChecked As Boolean
        Get
            Return Session5.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session5.HasValue
            If Not value Then
                ' Unchecking clears Session5 through the setter.
                Session5 = Nothing
            Else
                ' Checking stamps today's date, overwriting any stored one.
                Session5 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session5_IsChecked")
            Me.RaisePropertyChanged("Session5_Visible")
            Me.PropertyModified("Session5_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session5_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session5")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session5 is hidden in View mode under CheckValue.
                        If Not Session5.HasValue Then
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

    Public ReadOnly Property Session5_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session5")
            ' Falls back to "Enter Session5".
            If mToolTip = "" Then
                mToolTip = "Enter Session5"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session6_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter is tried first for Session6.
            If Not UserGetFormattedValue("Session6", mFormatted) Then
                If Session6.HasValue Then
                    ' Formats a present date in the UI culture.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session6)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session6")>
    Public Property Session6 As Date?
        Get
            ' Design mode yields the literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session6.HasValue Then
                    Return ItemModel.Session6
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' No model, no write.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session6
                ' Session6 names are raised only on a real change.
                If Me.ChangePropertyValue(ItemModel.Session6, value, "Session6") Then
                    Me.RaisePropertyChanged("Session6")
                    Me.RaisePropertyChanged("Session6_Formatted")
                    Me.RaisePropertyChanged("Session6_Visible")
                End If
                ' Marks the model modified even for an unchanged value.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the old Session6 value.
                Me.PropertyModified("Session6", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session6_Label As String
        Get
            Dim mLabel As String = ""
            ' Falls back to "Session 6".
            If Not UserGetLabelDsc("Session6", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session6", "Session 6")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session6_IsChecked As Boolean
        Get
            Return Session6.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session6.HasValue
            If Not value Then
                ' Unchecking clears Session6 via the setter.
                Session6 = Nothing
            Else
                ' Checking writes today's date over any existing value.
                Session6 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session6_IsChecked")
            Me.RaisePropertyChanged("Session6_Visible")
            Me.PropertyModified("Session6_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session6_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session6")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session6 is hidden in View mode under CheckValue.
                        If Not Session6.HasValue Then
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

    Public ReadOnly Property Session6_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session6")
            ' Falls back to "Enter Session6".
            If mToolTip = "" Then
                mToolTip = "Enter Session6"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session7_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' A user-formatted string takes precedence for Session7.
            If Not UserGetFormattedValue("Session7", mFormatted) Then
                If Session7.HasValue Then
                    ' An empty Session7 leaves "".
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session7)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session7")>
    Public Property Session7 As Date?
        Get
            ' The designer gets the literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session7.HasValue Then
                    Return ItemModel.Session7
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Skipped when no model exists.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session7
                ' ChangePropertyValue gates the Session7 notifications.
                If Me.ChangePropertyValue(ItemModel.Session7, value, "Session7") Then
                    Me.RaisePropertyChanged("Session7")
                    Me.RaisePropertyChanged("Session7_Formatted")
                    Me.RaisePropertyChanged("Session7_Visible")
                End If
                ' Runs whether or not the date changed.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the prior Session7 value.
                Me.PropertyModified("Session7", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session7_Label As String
        Get
            Dim mLabel As String = ""
            ' A user label overrides "Session 7".
            If Not UserGetLabelDsc("Session7", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session7", "Session 7")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session7_IsChecked As Boolean
        Get
            Return Session7.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session7.HasValue
            If Not value Then
                ' Unchecking clears Session7 through its setter.
                Session7 = Nothing
            Else
                ' Checking stamps today's date at midnight over any stored date.
                Session7 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session7_IsChecked")
            Me.RaisePropertyChanged("Session7_Visible")
            Me.PropertyModified("Session7_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session7_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session7")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session7 is hidden in View mode under CheckValue.
                        If Not Session7.HasValue Then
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

    Public ReadOnly Property Session7_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session7")
            ' Falls back to "Enter Session7".
            If mToolTip = "" Then
                mToolTip = "Enter Session7"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session8_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter decides Session8's text first.
            If Not UserGetFormattedValue("Session8", mFormatted) Then
                If Session8.HasValue Then
                    ' Present dates use the UI culture's month abbreviation.
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session8)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session8")>
    Public Property Session8 As Date?
        Get
            ' Design mode returns the literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session8.HasValue Then
                    Return ItemModel.Session8
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' Ignored without a model.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session8
                ' Raises the Session8 names only when the value changed.
                If Me.ChangePropertyValue(ItemModel.Session8, value, "Session8") Then
                    Me.RaisePropertyChanged("Session8")
                    Me.RaisePropertyChanged("Session8_Formatted")
                    Me.RaisePropertyChanged("Session8_Visible")
                End If
                ' Marks the model modified unconditionally.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the old Session8 value.
                Me.PropertyModified("Session8", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session8_Label As String
        Get
            Dim mLabel As String = ""
            ' Falls back to "Session 8".
            If Not UserGetLabelDsc("Session8", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session8", "Session 8")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session8_IsChecked As Boolean
        Get
            Return Session8.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session8.HasValue
            If Not value Then
                ' Unchecking clears Session8 via the setter.
                Session8 = Nothing
            Else
                ' Checking replaces Session8 with today's date.
                Session8 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session8_IsChecked")
            Me.RaisePropertyChanged("Session8_Visible")
            Me.PropertyModified("Session8_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session8_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session8")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session8 is hidden in View mode under CheckValue.
                        If Not Session8.HasValue Then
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

    Public ReadOnly Property Session8_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session8")
            ' Falls back to "Enter Session8".
            If mToolTip = "" Then
                mToolTip = "Enter Session8"
            End If
            Return mToolTip
        End Get
    End Property

    Public ReadOnly Property Session9_Formatted As String
        Get
            Dim mFormatted As String = ""
            ' The user formatter is asked first for Session9.
            If Not UserGetFormattedValue("Session9", mFormatted) Then
                If Session9.HasValue Then
                    ' Renders a present date; an empty one leaves "".
                    mFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Session9)
                End If
            End If
            Return mFormatted
        End Get
    End Property

    <VSEditor("", "Session9")>
    Public Property Session9 As Date?
        Get
            ' The designer gets the literal date.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            ElseIf ItemModel IsNot Nothing Then
                If ItemModel.Session9.HasValue Then
                    Return ItemModel.Session9
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date?)
            ' No model, no write and no flags.
            If ItemModel IsNot Nothing Then
                Dim mOldValue As Date? = ItemModel.Session9
                ' Session9 notifications depend on ChangePropertyValue reporting a change.
                If Me.ChangePropertyValue(ItemModel.Session9, value, "Session9") Then
                    Me.RaisePropertyChanged("Session9")
                    Me.RaisePropertyChanged("Session9_Formatted")
                    Me.RaisePropertyChanged("Session9_Visible")
                End If
                ' The model is marked modified even for an equal value.
                ItemModel.MarkAsModified()
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Me.Modified = True
                ' Reports the pre-assignment Session9 value.
                Me.PropertyModified("Session9", mOldValue, True)
            End If
        End Set
    End Property

    Public ReadOnly Property Session9_Label As String
        Get
            Dim mLabel As String = ""
            ' A user label overrides "Session 9".
            If Not UserGetLabelDsc("Session9", mLabel) Then
                mLabel = XperiosLanguage.GetLanguageString("Session9", "Session 9")
            End If
            Return mLabel
        End Get
    End Property

    Public Property Session9_IsChecked As Boolean
        Get
            Return Session9.HasValue
        End Get
        Set(value As Boolean)
            Dim mOldValue As Boolean = Session9.HasValue
            If Not value Then
                ' Unchecking clears Session9 through its setter.
                Session9 = Nothing
            Else
                ' Checking writes today's date at midnight, replacing any stored date.
                Session9 = DateTime.Now.Date
            End If
            Me.RaisePropertyChanged("Session9_IsChecked")
            Me.RaisePropertyChanged("Session9_Visible")
            Me.PropertyModified("Session9_IsChecked", mOldValue, True)
        End Set
    End Property

    Public ReadOnly Property Session9_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Session9")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.CheckValue
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' An unset Session9 is hidden in View mode under CheckValue.
                        If Not Session9.HasValue Then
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

    Public ReadOnly Property Session9_ToolTip As String
        Get
            Dim mToolTip As String = Me.UserDefinedToolTip("Session9")
            ' Falls back to "Enter Session9".
            If mToolTip = "" Then
                mToolTip = "Enter Session9"
            End If
            Return mToolTip
        End Get
    End Property

#End Region

#Region "Child Collection Properties"
    ''' <summary>
    ''' Backing field for the child collection; it is held here rather than in the model, so the
    ''' field setters' modified marking does not cover it.
    ''' </summary>
    Private m_Diary_SelectRegister_TuitionApplicantViewModelCollection As Diary_SelectRegister_TuitionApplicantViewModelCollection
    ''' <summary>
    ''' Child rows of this register; the constructor does not create it, so it stays Nothing until
    ''' something assigns it.
    ''' </summary>
    Public Property Diary_SelectRegister_TuitionApplicantViewModelCollection As Diary_SelectRegister_TuitionApplicantViewModelCollection
        Get
            Return Me.m_Diary_SelectRegister_TuitionApplicantViewModelCollection
        End Get
        Set(value As Diary_SelectRegister_TuitionApplicantViewModelCollection)
            ' ChangePropertyValue gets an empty property name here and the notification is raised
            ' by name afterwards, only on a real change; replacing the collection does not mark
            ' the row or the model modified.
            If Me.ChangePropertyValue(Me.m_Diary_SelectRegister_TuitionApplicantViewModelCollection, value, "") Then Me.RaisePropertyChanged("Diary_SelectRegister_TuitionApplicantViewModelCollection")
        End Set
    End Property

#End Region

#Region "Parent properties if any"

    ''' <summary>
    ''' Forwards to the parent collection's ParentUpdateableViewModel, so the row reaches its owning
    ''' updatable view model through the collection rather than holding its own reference.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' The null-conditional yields Nothing when no parent collection is stored, for example
            ' in design mode, instead of throwing.
            Return Me.ParentCollection?.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the parent collection's container view model in the same way as
    ''' ParentUpdateableViewModel.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' Nothing when ParentCollection is Nothing, so callers must handle a row with no
            ' parent.
            Return Me.ParentCollection?.ParentContainerViewModel
        End Get

    End Property


#End Region

#Region "New Destructor, Constructors"

    ''' <summary>
    ''' Builds a row for a given collection; Attach controls whether the row joins the collection's
    ''' VmList and whether later edits mark the collection modified.
    ''' </summary>
    Public Sub New(ParentCollection As Diary_SelectRegisterViewModelCollection, Attach As Boolean)
        ' The base constructor runs first, so the inherited slots exist before the parent and
        ' attach flag are stored.
        MyBase.New()
        ' In design mode the parent and attach flag are not stored and the row is not added, so
        ' ParentCollection and the parent forwarding properties read whatever the base left.
        If Not Bootstrapper.IsDesignMode Then
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            If Attach Then
                ' The row is added to VmList before InitialiseViewModel runs, so the list holds
                ' the row while it is still being set up.
                Me.ParentCollection.VmList.Add(Me)
            End If
        End If
        ' Set before InitialiseViewModel and DefineMenuToolBar, so both see the item type
        ' description already in place.
        Me.ItemTypeDsc = "Diary_SelectRegisters"
        ' Runs after the parent, attach flag and item type are stored; DefineMenuToolBar follows
        ' it.
        Me.InitialiseViewModel()
        Me.DefineMenuToolBar()
    End Sub


    ''' <summary>
    ''' Builds a fresh row on each read for designers, wrapping a new empty collection and a blank
    ''' model; nothing is cached between reads.
    ''' </summary>
    Public Shared ReadOnly Property Diary_SelectRegisterViewModel_DesignMode As Diary_SelectRegisterViewModel
        Get
            ' Attach is True here, but in design mode the constructor ignores both arguments, so
            ' the new collection is not linked to the row.
            Dim mVm As New Diary_SelectRegisterViewModel(New Diary_SelectRegisterViewModelCollection, True)
            Dim mModel As New Diary_SelectRegisterModel

            ' Assigned through the base slot directly, so no notifications are raised for the new
            ' model.
            mVm.ItemModelBase = mModel

            ' The returned row's field getters yield their fixed design-time values, since they
            ' check design mode before reading the blank model.
            Return mVm
        End Get
    End Property

#End Region

End Class
