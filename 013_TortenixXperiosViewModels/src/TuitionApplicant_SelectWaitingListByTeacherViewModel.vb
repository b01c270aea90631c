Option Explicit On
Option Strict On

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

'----------------------------------------------------------------------------------------
' Filename : \ViewModels\TuitionApplicant_SelectWaitingListByTeacherViewModel.vb
'----------------------------------------------------------------------------------------

Public Class TuitionApplicant_SelectWaitingListByTeacherViewModel
    Inherits ListItemBaseViewModel

    '----------------------------------------------------------------------------------------
    ' Class TuitionApplicant_SelectWaitingListByTeacherViewModel
    '----------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------
    ' Public Readonly Properties
    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ParentCollection As TuitionApplicant_SelectWaitingListByTeacherViewModelCollection
        Get
            ' DirectCast throws InvalidCastException if ParentListCollection holds a different
            ' collection type. A Nothing base collection gives Nothing here.
            Return DirectCast(ParentListCollection, TuitionApplicant_SelectWaitingListByTeacherViewModelCollection)
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    ' Public Properties
    '----------------------------------------------------------------------------------------

    Public Property ItemModel As TuitionApplicant_SelectWaitingListByTeacherModel
        Get
            ' ItemModelBase must hold a TuitionApplicant_SelectWaitingListByTeacherModel or
            ' Nothing, or this cast throws. Every field treats Nothing as having no row data:
            ' getters return the type's default value and setters do nothing.
            Return DirectCast(ItemModelBase, TuitionApplicant_SelectWaitingListByTeacherModel)
        End Get
        Set(Value As TuitionApplicant_SelectWaitingListByTeacherModel)
            ' Assigning a model here raises no property-change notifications for the fields
            ' that read from it.
            ItemModelBase = Value
        End Set
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblActivity", "Activity")>
    Public Property Activity As Guid
        '----------------------------------------------------------------------------------------
        Get
            ' In design mode a fixed placeholder is returned before the model is checked, so
            ' the designer can render the row without data. Every field getter in this class
            ' starts with the same check.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' ItemModel repeats its DirectCast of ItemModelBase on every use. With a model
            ' present, this getter therefore casts twice: once for the test and once for the read.
            If ItemModel IsNot Nothing Then
                ' Guid is a non-nullable structure, so the model's value comes back directly.
                ' There is no HasValue branch like the one the Guid? fields use.
                Return ItemModel.Activity
            Else
                ' Nothing converts to the default value of the property's type, so a row
                ' without a model reads as that default instead of failing.
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Guid)
            ' Assignments made before a model is set are dropped, not queued. A model assigned
            ' later keeps its own values, and no PropertyModified record exists for the earlier
            ' attempt.
            If ItemModel IsNot Nothing Then
                ' Guid is a value type, so OldValue is an independent copy that later writes to
                ' the model cannot change.
                Dim OldValue As Guid = ItemModel.Activity
                ' OldValue is read before ChangePropertyValue, so PropertyModified below
                ' receives the value the model held before this assignment.
                If ChangePropertyValue(ItemModel.Activity, Value, "Activity") Then
                    ' No other property in this class reads Activity, so this setter has no
                    ' companion notification such as a _Visible or _Formatted name.
                    RaisePropertyChanged("Activity")

                End If
                ' This block runs whether or not ChangePropertyValue reported a change.
                ' Assigning the value the field already holds still marks the model and the
                ' row as modified, and the list too when the row is attached. Every setter in
                ' this class follows the same order.
                ItemModel.MarkAsModified()

                ' Only an attached row flags its collection. A row built with Attach False is
                ' never added to VmList and leaves the list's Modified flag alone.
                If Attached Then
                    ' This dereferences ParentCollection whenever Attached is True, so an
                    ' attached row must have a parent collection of the expected type.
                    ParentCollection.Modified = True
                End If
                ' Modified is this row's own flag. It is set after the collection's flag, so both
                ' flags are already True when PropertyModified runs on the next line.
                Modified = True
                ' Only the name, the prior value and True are passed. A handler that needs the new
                ' value must read it back through the Activity property.
                PropertyModified(Of Guid)("Activity", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property Activity_Label() As String

        Get
            ' If UserGetLabelDsc returns True without writing to LabelDsc, this empty start value
            ' is what the property returns.
            Dim LabelDsc As String = ""
            ' When UserGetLabelDsc returns True, it has already placed the label in LabelDsc
            ' and that text is used as it is. Otherwise the label comes from the language
            ' strings under the key "Activity", with the English text passed alongside.
            If UserGetLabelDsc("Activity", LabelDsc) Then
            Else
                ' Here the key and the English text are the same word. For multi-word fields the
                ' second argument spells the key out in spaced words, as with "Activity Plan Type"
                ' further down.
                LabelDsc = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Activity_Visible As Boolean
        Get
            ' An explicit Hidden or Visible from UserCodeCheckVisibility always wins. Default
            ' applies the field's own rule, and any other result hides the field. Every
            ' _Visible property in this class uses this order.
            Select Case UserCodeCheckVisibility("Activity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then

                    End If
                    ' Under Default this field is shown in every view mode, including Input,
                    ' whatever its value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Activity_ToolTip As String
        Get
            ' Example: a hook that returns "Pick the course" is used as it is. A hook that returns
            ' a single space is not equal to "", so the tooltip shows blank instead of the default
            ' prompt.
            Dim ToolTipHelp As String = UserDefinedToolTip("Activity")
            ' A Nothing result also equals "" in Visual Basic, so a missing user tooltip and
            ' an empty one both fall back to the default prompt.
            If ToolTipHelp = "" Then ToolTipHelp = "Enter Activity"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' The model's text passes through unchanged. A model loaded with Nothing makes
                ' ActivityDsc read Nothing, even though this setter never writes Nothing.
                Return ItemModel.ActivityDsc
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            ' A Nothing value returns at once and marks nothing, so a String field cannot be
            ' set to Nothing through its property; assign "" to clear it. Every String
            ' property here follows this rule, while the Guid?, Integer? and Date? setters do
            ' accept Nothing.
            If Value Is Nothing Then Exit Property
            ' Only a non-Nothing value reaches this test. A row with no model still discards it
            ' here.
            If ItemModel IsNot Nothing Then
                ' OldValue can still be Nothing when the model was loaded that way, so
                ' PropertyModified may record Nothing as the prior text.
                Dim OldValue As String = ItemModel.ActivityDsc
                ' When ChangePropertyValue returns False, no notification fires for ActivityDsc,
                ' but the model, row and collection flags and the PropertyModified record below
                ' are still set.
                If ChangePropertyValue(ItemModel.ActivityDsc, Value, "ActivityDsc") Then
                    RaisePropertyChanged("ActivityDsc")

                End If
                ItemModel.MarkAsModified()

                ' In this class Attached is set only in the constructor. Whether the row was
                ' attached when built therefore decides, for every later edit, whether the
                ' collection is flagged.
                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The generic argument matches the property type in each setter, here String, so
                ' OldValue goes in without conversion.
                PropertyModified(Of String)("ActivityDsc", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ActivityDsc_Label() As String

        Get
            Dim LabelDsc As String = ""
            ' Overrides are looked up by property name, so renaming the property changes which
            ' user label applies to it.
            If UserGetLabelDsc("ActivityDsc", LabelDsc) Then
            Else
                ' ActivityDsc and Activity share the default text "Activity", so their labels
                ' read the same unless a language string or a user label separates them.
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            ' Select Case calls UserCodeCheckVisibility once and tests that single result against
            ' each Case in order.
            Select Case UserCodeCheckVisibility("ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    ' Under Default, this field is hidden in Input mode while it is empty and
                    ' shown in every other view mode.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' In Visual Basic a Nothing string compares equal to "", so a missing
                        ' value hides the field here exactly as an empty one does. The same
                        ' holds for every String field's visibility rule in this class.
                        If ActivityDsc = "" Then
                            ' Example: in Input mode, ActivityDsc "" returns False here, while
                            ' "Guitar" skips this branch and the field shows. In any other view
                            ' mode the text is never examined.
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ActivityDsc_ToolTip As String
        Get
            ' The hook is asked with the bare property name, the same key used by the label and
            ' visibility hooks for this field.
            Dim ToolTipHelp As String = UserDefinedToolTip("ActivityDsc")
            ' The default prompt is "Enter " joined to the unspaced property name, "Enter
            ' ActivityDsc", and differs from the spaced default label text.
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ActivityDsc"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "ActivityPlanType", MaxLength:=1)>
    Public Property ActivityPlanType As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityPlanType Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned without trimming or padding. A stored "" reads as "" and hides the
                ' field under Default in Input mode.
                Return ItemModel.ActivityPlanType
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' Example: with "A" stored and "B" assigned, OldValue is "A", and PropertyModified
                ' receives "A" once the flags below are set.
                Dim OldValue As String = ItemModel.ActivityPlanType
                ' ChangePropertyValue is the only call in this setter that receives the new value,
                ' so any storing, comparison or validation for this field happens inside it.
                If ChangePropertyValue(ItemModel.ActivityPlanType, Value, "ActivityPlanType") Then
                    RaisePropertyChanged("ActivityPlanType")

                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("ActivityPlanType", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ActivityPlanType_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ActivityPlanType", LabelDsc) Then
            Else
                ' The English default "Activity Plan Type" is the key split into words.
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Only "" or Nothing hides the field here. A single space or "0" is not
                        ' equal to "" and keeps it visible.
                        If ActivityPlanType = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ActivityPlanType_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("ActivityPlanType")
            ' With no usable hook text the tooltip reads "Enter ActivityPlanType".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ActivityPlanType"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "ActivityRate")>
    Public Property ActivityRate As Guid?
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' A model with no rate comes back as a Guid? without a value, so callers should
                ' test HasValue rather than compare against a particular Guid.
                If ItemModel.ActivityRate.HasValue Then
                    Return ItemModel.ActivityRate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                ' Guid? is a structure, so OldValue keeps the prior state, a rate or no rate, even
                ' after the model changes.
                Dim OldValue As Guid? = ItemModel.ActivityRate
                ' Example: with a rate stored and Nothing assigned, OldValue holds that rate. If a
                ' change is reported, both notifications fire, and under Default in Input mode
                ' ActivityRate_Visible then reads False.
                If ChangePropertyValue(ItemModel.ActivityRate, Value, "ActivityRate") Then
                    RaisePropertyChanged("ActivityRate")
                    ' ActivityRate_Visible depends on whether ActivityRate has a value, so it
                    ' is raised together with the value.
                    RaisePropertyChanged("ActivityRate_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Guid? lets the record hold either a prior rate or the absence of one.
                PropertyModified(Of Guid?)("ActivityRate", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ActivityRate_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ActivityRate", LabelDsc) Then
            Else
                ' The English default is "Activity Rate".
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------

    Public Property ActivityRate_IsChecked As Boolean
        Get
            ' The checkbox state is derived from whether ActivityRate has a value and is not
            ' stored separately.
            Return (ActivityRate.HasValue)
        End Get

        Set(value As Boolean)
            Dim OldValue As Boolean = ActivityRate.HasValue

            If Not value Then
                ActivityRate = Nothing
            Else
                ActivityRate = Nothing
            End If

            RaisePropertyChanged("ActivityRate_IsChecked")
            RaisePropertyChanged("ActivityRate_Visible")
            PropertyModified(Of Boolean)("ActivityRate_IsChecked", OldValue, True)

        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode, a missing ActivityRate hides the field;
                        ' any stored value keeps it visible.
                        If Not ActivityRate.HasValue Then
                            ' This branch is also reached when the row has no model, because the
                            ' getter returns Nothing then. A model-less row therefore hides this
                            ' field under Default in Input mode.
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("ActivityRate")
            ' The fallback prompt is "Enter ActivityRate".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ActivityRate"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public Property ActivityRateDsc As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored, so a model holding Nothing reads as Nothing here and counts
                ' as empty in the visibility test.
                Return ItemModel.ActivityRateDsc
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ActivityRateDsc
                ' Example: "Weekly" changed to "". If a change is reported, both ActivityRateDsc
                ' and ActivityRateDsc_Visible are raised, and in Input mode under Default the
                ' field hides at once.
                If ChangePropertyValue(ItemModel.ActivityRateDsc, Value, "ActivityRateDsc") Then
                    RaisePropertyChanged("ActivityRateDsc")
                    ' ActivityRateDsc_Visible depends on whether this text is empty, so it is
                    ' raised together with the value.
                    RaisePropertyChanged("ActivityRateDsc_Visible")
                End If
                ' The steps run in a fixed order: model first, then the collection flag, then the
                ' row flag, and the PropertyModified record last.
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("ActivityRateDsc", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ActivityRateDsc_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ActivityRateDsc", LabelDsc) Then
            Else
                ' ActivityRateDsc and ActivityRate share the default text "Activity Rate", so
                ' their labels read the same unless overridden.
                LabelDsc = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' The test reads the ActivityRateDsc property, not the model. In design
                        ' mode that property returns its fixed non-empty text, so the field stays
                        ' visible in the designer.
                        If ActivityRateDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ActivityRateDsc_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("ActivityRateDsc")
            ' The fallback prompt is "Enter ActivityRateDsc".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ActivityRateDsc"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("", "Age")>
    Public Property Age As Integer?
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1 rather than Nothing, so in the designer Age_IsChecked
                ' reads True and Age_Visible is not hidden by its 0 test.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                ' A set model value is returned as it is. Without one the caller gets an Integer?
                ' with no value, not 0.
                If ItemModel.Age.HasValue Then
                    Return ItemModel.Age
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Integer?)
            If ItemModel IsNot Nothing Then
                ' Integer? is a structure, so OldValue holds its own copy of the prior age or of
                ' its absence.
                Dim OldValue As Integer? = ItemModel.Age
                ' Example: age 12 set to 13 records 12. Age 12 set to Nothing also records 12 and,
                ' if a change is reported, raises Age_Visible, which stays True in Input mode
                ' because a missing age does not equal 0.
                If ChangePropertyValue(ItemModel.Age, Value, "Age") Then
                    RaisePropertyChanged("Age")
                    RaisePropertyChanged("Age_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Integer? lets the record tell a prior age of 0 apart from no prior age.
                PropertyModified(Of Integer?)("Age", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property Age_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Age", LabelDsc) Then
            Else
                ' The key and the English text are both "Age".
                LabelDsc = XperiosLanguage.GetLanguageString("Age", "Age")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------

    Public Property Age_IsChecked As Boolean
        Get
            ' This reads the Age property, so it is False when the row has no model and True in
            ' design mode.
            Return (Age.HasValue)
        End Get

        Set(value As Boolean)
            ' Example: unchecking a row whose age is 10 records True as the old checkbox state,
            ' and the row then has no age.
            Dim OldValue As Boolean = Age.HasValue

            ' Only unchecking changes Age. Checking leaves Age without a value, so
            ' Age_IsChecked still reads False after the notification below, until an age is
            ' entered.
            If Not value Then
                ' This goes through the Age setter, so when a model is present, clearing also
                ' marks the model, the row and, if attached, the collection modified, and records
                ' the prior age.
                Age = Nothing
            End If

            ' These three steps run even when there is no model and the Age setter did nothing.
            RaisePropertyChanged("Age_IsChecked")
            RaisePropertyChanged("Age_Visible")
            PropertyModified(Of Boolean)("Age_IsChecked", OldValue, True)

        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Age_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Age")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Age is Integer?, so when it has no value this comparison yields
                        ' Nothing, which If treats as False. A missing age therefore leaves
                        ' the field visible under Default in Input mode, and only a stored 0
                        ' hides it.
                        If Age = 0 Then
                            Return False
                        End If
                    End If
                    ' Reached for any age other than 0, including a missing age and negative
                    ' numbers.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Age_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("Age")
            ' The fallback prompt is "Enter Age".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter Age"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ApplicationDateTime_Formatted As String

        Get
            ' The Else branch formats without a HasValue test, so this "" is replaced whenever
            ' UserGetFormattedValue returns False. It survives only if the hook returns True
            ' without writing.
            Dim ApplicationDateTimeFormatted As String = ""

            ' A True result means UserGetFormattedValue has already put the text in
            ' ApplicationDateTimeFormatted, and the built-in format is skipped.
            If UserGetFormattedValue("ApplicationDateTime", ApplicationDateTimeFormatted) Then
            Else
                ' This formats with the current UI culture: a two-digit day, the culture's
                ' abbreviated month name and a two-digit year, joined by hyphens.
                ' ApplicationDateTime is a non-nullable Date, so a row without a model formats
                ' the default Date instead of giving an empty string.
                ApplicationDateTimeFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
            End If
            Return ApplicationDateTimeFormatted
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
    Public Property ApplicationDateTime As Date
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this text by the current culture's rules, so the designer's fixed
                ' date comes from a culture-dependent conversion.
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                ' Date is non-nullable, so the model always supplies a Date here, with no branch
                ' for a missing value as the Date? fields have.
                Return ItemModel.ApplicationDateTime
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Date)
            If ItemModel IsNot Nothing Then
                ' A separate copy of the prior Date, taken before the model is touched.
                Dim OldValue As Date = ItemModel.ApplicationDateTime
                ' Whenever ChangePropertyValue reports a change, both ApplicationDateTime and
                ' ApplicationDateTime_Formatted are raised, so a bound dd-MMM-yy text refreshes
                ' together with the value.
                If ChangePropertyValue(ItemModel.ApplicationDateTime, Value, "ApplicationDateTime") Then
                    RaisePropertyChanged("ApplicationDateTime")
                    ' ApplicationDateTime_Formatted is derived from this value, so it is
                    ' re-raised whenever the value changes.
                    RaisePropertyChanged("ApplicationDateTime_Formatted")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Date keeps the full prior date and time in the record, not the formatted
                ' text.
                PropertyModified(Of Date)("ApplicationDateTime", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ApplicationDateTime_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ApplicationDateTime", LabelDsc) Then
            Else
                ' The English default is "Application Date Time".
                LabelDsc = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' A Date cannot hold Nothing, so this tests for the default Date. That
                        ' is also what the getter returns when ItemModel is Nothing, so a row
                        ' without a model hides this field under Default in Input mode.
                        If ApplicationDateTime = Nothing Then
                            Return False
                        End If
                    End If
                    ' Any Date other than the default Date keeps the field visible.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ApplicationDateTime_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("ApplicationDateTime")
            ' The fallback prompt is "Enter ApplicationDateTime".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ApplicationDateTime"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("", "ApplicationType", MaxLength:=9)>
    Public Property ApplicationType As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationType Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' There is no HasValue step because a String can itself be Nothing, so the model's
                ' reference is returned as it is.
                Return ItemModel.ApplicationType
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' Example: replacing "New" with "Transfer" keeps "New" here, and it is recorded
                ' after the modified flags are set.
                Dim OldValue As String = ItemModel.ApplicationType
                ' As in every String setter, a Nothing value never reaches this call, but "" does,
                ' so "" is how the field is cleared.
                If ChangePropertyValue(ItemModel.ApplicationType, Value, "ApplicationType") Then
                    RaisePropertyChanged("ApplicationType")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' The record uses Of String, and OldValue may be Nothing if the model was loaded
                ' without a value.
                PropertyModified(Of String)("ApplicationType", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ApplicationType_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ApplicationType", LabelDsc) Then
            Else
                ' The English default is "Application Type".
                LabelDsc = XperiosLanguage.GetLanguageString("ApplicationType", "Application Type")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ApplicationType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ApplicationType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' This reads the ApplicationType property after its design-mode check, so
                        ' the designer's fixed text keeps the field visible.
                        If ApplicationType = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ApplicationType_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("ApplicationType")
            ' The fallback prompt is "Enter ApplicationType".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ApplicationType"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblContact", "ContactName", MaxLength:=100)>
    Public Property ContactName As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ContactName Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' The model's text is returned unchanged, with no trimming, so leading or trailing
                ' spaces appear in the view.
                Return ItemModel.ContactName
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' OldValue is taken after the Nothing guard, so it reflects the model even when
                ' the new value matches it.
                Dim OldValue As String = ItemModel.ContactName
                ' Example: "J Smith" changed to "J. Smith". On a reported change only ContactName
                ' is raised, and the modified flags and record follow either way.
                If ChangePropertyValue(ItemModel.ContactName, Value, "ContactName") Then
                    RaisePropertyChanged("ContactName")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                ' The row flag is set even when ChangePropertyValue reported no change.
                Modified = True
                PropertyModified(Of String)("ContactName", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ContactName_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ContactName", LabelDsc) Then
            Else
                ' The English default is "Contact Name".
                LabelDsc = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Example: an Input-mode row whose ContactName is Nothing because its
                        ' model holds Nothing hides this field, exactly as one holding "" does.
                        If ContactName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ContactName_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("ContactName")
            ' The fallback prompt is "Enter ContactName".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ContactName"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "CurrentLevel", MaxLength:=500)>
    Public Property CurrentLevel As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(CurrentLevel Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored. A model holding Nothing gives Nothing here, which the
                ' visibility test counts as empty.
                Return ItemModel.CurrentLevel
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' OldValue is captured before the call that receives the new value, so it can be
                ' recorded after the model has been updated.
                Dim OldValue As String = ItemModel.CurrentLevel
                ' Example: "Grade 2" assigned over "Grade 1". OldValue is "Grade 1", and on a
                ' reported change CurrentLevel is raised.
                If ChangePropertyValue(ItemModel.CurrentLevel, Value, "CurrentLevel") Then
                    RaisePropertyChanged("CurrentLevel")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("CurrentLevel", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property CurrentLevel_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("CurrentLevel", LabelDsc) Then
            Else
                ' The English default is "Current Level".
                LabelDsc = XperiosLanguage.GetLanguageString("CurrentLevel", "Current Level")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property CurrentLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CurrentLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode, a CurrentLevel of "" or Nothing hides the
                        ' field, and any other text shows it.
                        If CurrentLevel = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property CurrentLevel_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("CurrentLevel")
            ' The fallback prompt is "Enter CurrentLevel".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter CurrentLevel"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblContact", "DebtorEmail", MaxLength:=100)>
    Public Property DebtorEmail As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Email Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' The model's text comes back as it is, and no format check is made in this class.
                Return ItemModel.DebtorEmail
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' OldValue holds the prior text, or Nothing if the model was loaded without one.
                Dim OldValue As String = ItemModel.DebtorEmail
                ' Example: changing one address to another records the first. Assigning "" is
                ' accepted, but assigning Nothing is not.
                If ChangePropertyValue(ItemModel.DebtorEmail, Value, "DebtorEmail") Then
                    RaisePropertyChanged("DebtorEmail")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("DebtorEmail", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property DebtorEmail_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("DebtorEmail", LabelDsc) Then
            Else
                ' The English default is "Debtor Email".
                LabelDsc = XperiosLanguage.GetLanguageString("DebtorEmail", "Debtor Email")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DebtorEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode an empty or missing DebtorEmail hides the
                        ' field.
                        If DebtorEmail = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DebtorEmail_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("Email")
            If ToolTipHelp = "" Then ToolTipHelp = "Enter Email"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblContact", "DebtorLandline", MaxLength:=20)>
    Public Property DebtorLandline As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LandLine1 Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored, so the text is not reformatted.
                Return ItemModel.DebtorLandline
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                ' Captured before ChangePropertyValue so that the recorded old value is the one
                ' before this edit.
                Dim OldValue As String = ItemModel.DebtorLandline
                ' Example: "" assigned over a stored number clears it through ChangePropertyValue,
                ' and under Default in Input mode DebtorLandline_Visible then reads False.
                If ChangePropertyValue(ItemModel.DebtorLandline, Value, "DebtorLandline") Then
                    RaisePropertyChanged("DebtorLandline")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("DebtorLandline", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property DebtorLandline_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("DebtorLandline", LabelDsc) Then
            Else
                ' The English default is "Debtor Landline".
                LabelDsc = XperiosLanguage.GetLanguageString("DebtorLandline", "Debtor Landline")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DebtorLandline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorLandline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Digits, spaces or any other non-empty text keep the field visible, and
                        ' only "" or Nothing hides it.
                        If DebtorLandline = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DebtorLandline_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("LandLine1")
            If ToolTipHelp = "" Then ToolTipHelp = "Enter LandLine1"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblContact", "DebtorMobileNo", MaxLength:=20)>
    Public Property DebtorMobileNo As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Mobile1 Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored, so spacing and symbols typed into the number are kept.
                Return ItemModel.DebtorMobileNo
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.DebtorMobileNo
                ' Example: a changed number records the previous one as OldValue. If
                ' ChangePropertyValue reports no change, DebtorMobileNo is not raised.
                If ChangePropertyValue(ItemModel.DebtorMobileNo, Value, "DebtorMobileNo") Then
                    RaisePropertyChanged("DebtorMobileNo")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("DebtorMobileNo", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property DebtorMobileNo_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("DebtorMobileNo", LabelDsc) Then
            Else
                ' The English default is "Debtor Mobile No".
                LabelDsc = XperiosLanguage.GetLanguageString("DebtorMobileNo", "Debtor Mobile No")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DebtorMobileNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorMobileNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode an empty or missing DebtorMobileNo hides the
                        ' field.
                        If DebtorMobileNo = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DebtorMobileNo_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("Mobile1")
            If ToolTipHelp = "" Then ToolTipHelp = "Enter Mobile1"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("", "DebtorName", MaxLength:=61)>
    Public Property DebtorName As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DebtorName Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored, with no joining or splitting of name parts in this class.
                Return ItemModel.DebtorName
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.DebtorName
                ' Example: assigning "Ann Lee" over "Ann Leigh" records "Ann Leigh", and on a
                ' reported change DebtorName is raised.
                If ChangePropertyValue(ItemModel.DebtorName, Value, "DebtorName") Then
                    RaisePropertyChanged("DebtorName")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("DebtorName", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property DebtorName_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("DebtorName", LabelDsc) Then
            Else
                ' The English default is "Debtor Name".
                LabelDsc = XperiosLanguage.GetLanguageString("DebtorName", "Debtor Name")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DebtorName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode a DebtorName of "" or Nothing hides the
                        ' field.
                        If DebtorName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DebtorName_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("DebtorName")
            ' The fallback prompt is "Enter DebtorName".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter DebtorName"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblDebtor", "DebtorStatus", MaxLength:=1)>
    Public Property DebtorStatus As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DebtorStatus Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored, and its contents are not checked here.
                Return ItemModel.DebtorStatus
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.DebtorStatus
                ' Example: "A" replaced by "B" records "A" as OldValue, and on a reported change
                ' DebtorStatus is raised.
                If ChangePropertyValue(ItemModel.DebtorStatus, Value, "DebtorStatus") Then
                    RaisePropertyChanged("DebtorStatus")

                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("DebtorStatus", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property DebtorStatus_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("DebtorStatus", LabelDsc) Then
            Else
                ' The English default is "Debtor Status".
                LabelDsc = XperiosLanguage.GetLanguageString("DebtorStatus", "Debtor Status")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DebtorStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DebtorStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode an empty or missing DebtorStatus hides the
                        ' field, and any one character shows it.
                        If DebtorStatus = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DebtorStatus_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("DebtorStatus")
            ' The fallback prompt is "Enter DebtorStatus".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter DebtorStatus"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=4000)>
    Public Property DescriptionDetail As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DescriptionDetail Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored, and line breaks inside the text pass through unchanged.
                Return ItemModel.DescriptionDetail
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.DescriptionDetail
                ' Example: clearing a long description to "" raises DescriptionDetail and
                ' DescriptionDetail_Visible on a reported change, so in Input mode under Default
                ' the field hides at once.
                If ChangePropertyValue(ItemModel.DescriptionDetail, Value, "DescriptionDetail") Then
                    RaisePropertyChanged("DescriptionDetail")
                    ' DescriptionDetail_Visible reads this text, so it is raised together with the
                    ' value.
                    RaisePropertyChanged("DescriptionDetail_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("DescriptionDetail", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property DescriptionDetail_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("DescriptionDetail", LabelDsc) Then
            Else
                ' The English default is "Description Detail".
                LabelDsc = XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DescriptionDetail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DescriptionDetail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Whitespace-only text is not equal to "" and keeps the field visible.
                        If DescriptionDetail = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property DescriptionDetail_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("DescriptionDetail")
            ' The fallback prompt is "Enter DescriptionDetail".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter DescriptionDetail"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("", "Duration")>
    Public Property Duration As Integer
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so in the designer Duration_Visible does not hide the
                ' field on its 0 test.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                ' Integer is non-nullable, so the model always supplies a number, and a stored 0
                ' looks the same as a row with no model.
                Return ItemModel.Duration
            Else
                ' With no model this returns 0, and a Duration of 0 hides the field under
                ' Default in Input mode.
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Integer)
            If ItemModel IsNot Nothing Then
                ' Integer is a value type, so OldValue is a plain copy of the prior number.
                Dim OldValue As Integer = ItemModel.Duration
                ' Example: 30 changed to 45 records 30. Setting 0 is accepted and, under Default
                ' in Input mode, hides the field the next time visibility is read.
                If ChangePropertyValue(ItemModel.Duration, Value, "Duration") Then
                    RaisePropertyChanged("Duration")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Integer records the prior number exactly as stored.
                PropertyModified(Of Integer)("Duration", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property Duration_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Duration", LabelDsc) Then
            Else
                ' The key and the English text are both "Duration".
                LabelDsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' A Duration of 0 hides the field under Default in Input mode. This
                        ' includes the 0 read when there is no model.
                        If Duration = 0 Then
                            Return False
                        End If
                    End If
                    ' Reached for any Duration other than 0, including negative numbers.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Duration_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("Duration")
            ' The fallback prompt is "Enter Duration".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter Duration"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(FirstName Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored, and FirstName is not combined with LastName anywhere in this
                ' class.
                Return ItemModel.FirstName
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.FirstName
                ' Example: "Jo" changed to "Joanne" records "Jo", and on a reported change only
                ' FirstName is raised.
                If ChangePropertyValue(ItemModel.FirstName, Value, "FirstName") Then
                    RaisePropertyChanged("FirstName")

                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("FirstName", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property FirstName_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("FirstName", LabelDsc) Then
            Else
                ' The English default is "First Name".
                LabelDsc = XperiosLanguage.GetLanguageString("FirstName", "First Name")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode a FirstName of "" or Nothing hides the
                        ' field.
                        If FirstName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property FirstName_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("FirstName")
            ' The fallback prompt is "Enter FirstName".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter FirstName"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("", "HasHire")>
    Public Property HasHire As Integer
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so the HasHire visibility test does not hide the field in
                ' the designer.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                ' An Integer comes straight from the model, and 0 and any other number are passed
                ' through alike.
                Return ItemModel.HasHire
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Integer)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Integer = ItemModel.HasHire
                ' Example: 0 changed to 1 records 0. On a reported change HasHire is raised, but
                ' no other property is re-announced.
                If ChangePropertyValue(ItemModel.HasHire, Value, "HasHire") Then
                    RaisePropertyChanged("HasHire")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Integer records the prior number exactly as stored.
                PropertyModified(Of Integer)("HasHire", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property HasHire_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("HasHire", LabelDsc) Then
            Else
                ' The English default is "Has Hire".
                LabelDsc = XperiosLanguage.GetLanguageString("HasHire", "Has Hire")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property HasHire_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HasHire")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' A HasHire of 0 hides the field under Default in Input mode. This
                        ' includes the 0 read when there is no model.
                        If HasHire = 0 Then
                            Return False
                        End If
                    End If
                    ' Any non-zero HasHire, positive or negative, keeps the field visible under
                    ' Default.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property HasHire_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("HasHire")
            ' The fallback prompt is "Enter HasHire".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter HasHire"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblHire", "HireID")>
    Public Property HireID As Guid?
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' With a value, the model's Guid? is returned, and without one the caller gets a
                ' Guid? with no value.
                If ItemModel.HireID.HasValue Then
                    Return ItemModel.HireID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                ' OldValue is a Guid? copy, so it keeps the prior link, or its absence, after the
                ' model changes.
                Dim OldValue As Guid? = ItemModel.HireID
                ' Example: clearing a stored HireID with Nothing records that ID. On a reported
                ' change HireID_Visible is raised and then reads False under Default in Input
                ' mode.
                If ChangePropertyValue(ItemModel.HireID, Value, "HireID") Then
                    RaisePropertyChanged("HireID")
                    ' HireID_Visible depends on whether HireID has a value, so it is raised
                    ' together with the value.
                    RaisePropertyChanged("HireID_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Guid? lets the record hold either a prior ID or no prior ID.
                PropertyModified(Of Guid?)("HireID", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property HireID_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("HireID", LabelDsc) Then
            Else
                ' The English default is "Hire ID".
                LabelDsc = XperiosLanguage.GetLanguageString("HireID", "Hire ID")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------

    Public Property HireID_IsChecked As Boolean
        Get
            ' Reads the HireID property, so it is False with no model and True in design mode,
            ' where HireID returns a value before the model check.
            Return (HireID.HasValue)
        End Get

        Set(value As Boolean)
            Dim OldValue As Boolean = HireID.HasValue

            If Not value Then
                HireID = Nothing
            Else
                HireID = Nothing
            End If

            RaisePropertyChanged("HireID_IsChecked")
            RaisePropertyChanged("HireID_Visible")
            PropertyModified(Of Boolean)("HireID_IsChecked", OldValue, True)

        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property HireID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode, a missing HireID hides the field.
                        If Not HireID.HasValue Then
                            ' This branch is also taken for a row with no model, since HireID
                            ' returns Nothing then.
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property HireID_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("HireID")
            ' The fallback prompt is "Enter HireID".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter HireID"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "HireRequired")>
    Public Property HireRequired As Boolean
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns False, and HireRequired_Visible shows the field either way.
                Return False
            End If

            If ItemModel IsNot Nothing Then
                ' Boolean is non-nullable, so False from the model and a model-less row read the
                ' same.
                Return ItemModel.HireRequired
            Else
                ' For a Boolean, Nothing is False, so a row without a model reads as not
                ' requiring hire.
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Boolean)
            If ItemModel IsNot Nothing Then
                ' Boolean is a value type, so OldValue is a plain copy of the prior flag.
                Dim OldValue As Boolean = ItemModel.HireRequired
                ' Example: False changed to True records False. On a reported change only
                ' HireRequired is raised, because its visibility does not depend on the value.
                If ChangePropertyValue(ItemModel.HireRequired, Value, "HireRequired") Then
                    RaisePropertyChanged("HireRequired")

                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Boolean records the prior flag exactly as stored.
                PropertyModified(Of Boolean)("HireRequired", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property HireRequired_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("HireRequired", LabelDsc) Then
            Else
                ' The English default is "Hire Required".
                LabelDsc = XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property HireRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then

                    End If
                    ' Under Default, HireRequired is shown in every view mode whatever its
                    ' value, including False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property HireRequired_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("HireRequired")
            ' The fallback prompt is "Enter HireRequired".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter HireRequired"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LastName Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored, with no case change or trimming.
                Return ItemModel.LastName
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.LastName
                ' Example: "Smith" changed to "Smyth" records "Smith", and on a reported change
                ' LastName is raised.
                If ChangePropertyValue(ItemModel.LastName, Value, "LastName") Then
                    RaisePropertyChanged("LastName")

                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("LastName", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property LastName_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("LastName", LabelDsc) Then
            Else
                ' The English default is "Last Name".
                LabelDsc = XperiosLanguage.GetLanguageString("LastName", "Last Name")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode a LastName of "" or Nothing hides the field.
                        If LastName = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property LastName_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("LastName")
            ' The fallback prompt is "Enter LastName".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter LastName"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property LeaveRequestDate_Formatted As String

        Get
            ' Stays "" when the hook returns False and LeaveRequestDate has no value, so a missing
            ' date shows as empty text rather than a default date.
            Dim LeaveRequestDateFormatted As String = ""
            If UserGetFormattedValue("LeaveRequestDate", LeaveRequestDateFormatted) Then
            Else
                ' The HasValue test reads the LeaveRequestDate property, so it is False when there
                ' is no model and True in design mode.
                If LeaveRequestDate.HasValue Then
                    ' LeaveRequestDate is Date?; when it has a value it is boxed as a plain
                    ' Date, so the dd-MMM-yy pattern applies. Without a value the result stays
                    ' "".
                    LeaveRequestDateFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", LeaveRequestDate)
                End If

            End If
            ' Returns either the hook's text, the formatted date or "".
            Return LeaveRequestDateFormatted
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "LeaveRequestDate")>
    Public Property LeaveRequestDate As Date?
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses this text by the current culture's rules to give the designer's
                ' fixed date.
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                ' A stored date is returned with its time part intact. Without one, the caller
                ' gets a Date? with no value.
                If ItemModel.LeaveRequestDate.HasValue Then
                    Return ItemModel.LeaveRequestDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Date?)
            If ItemModel IsNot Nothing Then
                ' OldValue is a Date? copy, so it keeps the prior date, or its absence, after the
                ' model changes.
                Dim OldValue As Date? = ItemModel.LeaveRequestDate
                ' Example: assigning Nothing over a stored date records that date. If a change is
                ' reported, all three notifications fire, the _Formatted text becomes "", and
                ' under Default in Input mode the field hides.
                If ChangePropertyValue(ItemModel.LeaveRequestDate, Value, "LeaveRequestDate") Then
                    RaisePropertyChanged("LeaveRequestDate")
                    ' Both LeaveRequestDate_Formatted and LeaveRequestDate_Visible are derived
                    ' from this value. They are raised only when ChangePropertyValue reports a
                    ' change.
                    RaisePropertyChanged("LeaveRequestDate_Formatted")
                    ' LeaveRequestDate_Visible uses HasValue, so it flips only when a date appears
                    ' or disappears.
                    RaisePropertyChanged("LeaveRequestDate_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Date? lets the record hold a prior date or none.
                PropertyModified(Of Date?)("LeaveRequestDate", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property LeaveRequestDate_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("LeaveRequestDate", LabelDsc) Then
            Else
                ' The English default is "Leave Request Date".
                LabelDsc = XperiosLanguage.GetLanguageString("LeaveRequestDate", "Leave Request Date")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------

    Public Property LeaveRequestDate_IsChecked As Boolean
        Get
            ' True exactly when LeaveRequestDate has a value, so a date set through the
            ' LeaveRequestDate property also checks the box.
            Return (LeaveRequestDate.HasValue)
        End Get

        Set(value As Boolean)
            ' This is captured before the assignment, so the recorded old checkbox state is
            ' the one before this call.
            Dim OldValue As Boolean = LeaveRequestDate.HasValue

            ' Example: unchecking a row with a date clears it through the setter and records True
            ' as the old checkbox state.
            If Not value Then
                ' With no model, the setter ignores this Nothing, but the notifications and record
                ' below still run.
                LeaveRequestDate = Nothing
            Else
                ' Checking the box fills in today's local date with the time part dropped by
                ' .Date. The assignment goes through the LeaveRequestDate setter, which raises
                ' its own value, Formatted and Visible notifications and marks the row
                ' modified.
                LeaveRequestDate = System.DateTime.Now.Date
            End If

            ' These notifications and the PropertyModified record happen on every call, even
            ' when the checkbox state did not change.
            RaisePropertyChanged("LeaveRequestDate_IsChecked")
            RaisePropertyChanged("LeaveRequestDate_Visible")
            PropertyModified(Of Boolean)("LeaveRequestDate_IsChecked", OldValue, True)

        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property LeaveRequestDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode, a LeaveRequestDate with no value hides
                        ' the field; any stored date keeps it visible.
                        If Not LeaveRequestDate.HasValue Then
                            ' This branch also covers a row with no model, because
                            ' LeaveRequestDate returns Nothing then.
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property LeaveRequestDate_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("LeaveRequestDate")
            ' The fallback prompt is "Enter LeaveRequestDate".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter LeaveRequestDate"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "LeaveRequestInfo", MaxLength:=1000)>
    Public Property LeaveRequestInfo As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(LeaveRequestInfo Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored, and line breaks and spacing pass through.
                Return ItemModel.LeaveRequestInfo
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.LeaveRequestInfo
                ' Example: assigning "" over existing notes records the notes as OldValue, and on
                ' a reported change LeaveRequestInfo is raised.
                If ChangePropertyValue(ItemModel.LeaveRequestInfo, Value, "LeaveRequestInfo") Then
                    RaisePropertyChanged("LeaveRequestInfo")

                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("LeaveRequestInfo", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property LeaveRequestInfo_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("LeaveRequestInfo", LabelDsc) Then
            Else
                ' The English default is "Leave Request Info".
                LabelDsc = XperiosLanguage.GetLanguageString("LeaveRequestInfo", "Leave Request Info")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode, LeaveRequestInfo that is "" or Nothing
                        ' hides the field.
                        If LeaveRequestInfo = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property LeaveRequestInfo_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("LeaveRequestInfo")
            ' The fallback prompt is "Enter LeaveRequestInfo".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter LeaveRequestInfo"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property OfferDate_Formatted As String

        Get
            ' Stays "" when the hook returns False and OfferDate has no value, so a missing offer
            ' date shows as empty text.
            Dim OfferDateFormatted As String = ""
            If UserGetFormattedValue("OfferDate", OfferDateFormatted) Then
            Else
                If OfferDate.HasValue Then
                    ' OfferDate is Date?; when it has a value the dd-MMM-yy pattern applies in
                    ' the current UI culture. Without a value the result stays "".
                    OfferDateFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", OfferDate)
                End If

            End If
            ' Returns either the hook's text, the formatted date or "".
            Return OfferDateFormatted
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "OfferDate")>
    Public Property OfferDate As Date?
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer's fixed date also makes OfferDate_IsChecked and OfferDate_Visible
                ' read True.
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                ' A stored date is returned with its time part. Without one, the caller gets a
                ' Date? with no value.
                If ItemModel.OfferDate.HasValue Then
                    Return ItemModel.OfferDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Date?)
            If ItemModel IsNot Nothing Then
                ' A Date? copy of the prior offer date, or of its absence.
                Dim OldValue As Date? = ItemModel.OfferDate
                ' Example: a date assigned over no date records no prior value. If a change is
                ' reported, the _Formatted text then shows the date as dd-MMM-yy, and the field
                ' becomes visible in Input mode under Default.
                If ChangePropertyValue(ItemModel.OfferDate, Value, "OfferDate") Then
                    RaisePropertyChanged("OfferDate")
                    ' OfferDate_Formatted and OfferDate_Visible both read OfferDate, so bound
                    ' views refresh them along with the value.
                    RaisePropertyChanged("OfferDate_Formatted")
                    RaisePropertyChanged("OfferDate_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Date? keeps the prior full date and time, or no value, in the record.
                PropertyModified(Of Date?)("OfferDate", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property OfferDate_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("OfferDate", LabelDsc) Then
            Else
                ' The English default is "Offer Date".
                LabelDsc = XperiosLanguage.GetLanguageString("OfferDate", "Offer Date")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------

    Public Property OfferDate_IsChecked As Boolean
        Get
            ' True exactly when OfferDate has a value, so assigning a date through OfferDate also
            ' checks the box.
            Return (OfferDate.HasValue)
        End Get

        Set(value As Boolean)
            ' Captured before the assignment below, so it records the checkbox state before this
            ' call.
            Dim OldValue As Boolean = OfferDate.HasValue

            If Not value Then
                ' This goes through the OfferDate setter. With a model present, it raises
                ' OfferDate, _Formatted and _Visible on a reported change and marks the row
                ' modified.
                OfferDate = Nothing
            Else
                ' Checking the box sets OfferDate to today's local date at midnight, through
                ' the OfferDate setter, so the row is marked modified as for any other edit.
                OfferDate = System.DateTime.Now.Date
            End If

            ' These notifications and the record run on every call, even when the box was already
            ' in the requested state. Checking an already-checked box replaces the stored date
            ' with today's date.
            RaisePropertyChanged("OfferDate_IsChecked")
            RaisePropertyChanged("OfferDate_Visible")
            ' The record is typed Of Boolean and holds the checkbox state before this call.
            PropertyModified(Of Boolean)("OfferDate_IsChecked", OldValue, True)

        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property OfferDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("OfferDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode, an OfferDate with no value hides the
                        ' field; any stored date keeps it visible.
                        If Not OfferDate.HasValue Then
                            ' This branch also covers a row with no model, since OfferDate returns
                            ' Nothing then.
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property OfferDate_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("OfferDate")
            ' The fallback prompt is "Enter OfferDate".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter OfferDate"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "ProspectusItem")>
    Public Property ProspectusItem As Guid?
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' With a value, the model's Guid? is returned, and without one the caller gets a
                ' Guid? with no value.
                If ItemModel.ProspectusItem.HasValue Then
                    Return ItemModel.ProspectusItem
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                ' A Guid? copy, so the prior link, or its absence, survives the change to the
                ' model.
                Dim OldValue As Guid? = ItemModel.ProspectusItem
                ' Example: clearing a stored ProspectusItem with Nothing records that ID and, on a
                ' reported change, raises ProspectusItem_Visible, which then reads False under
                ' Default in Input mode.
                If ChangePropertyValue(ItemModel.ProspectusItem, Value, "ProspectusItem") Then
                    RaisePropertyChanged("ProspectusItem")
                    ' ProspectusItem_Visible depends on whether ProspectusItem has a value, so
                    ' it is raised together with the value.
                    RaisePropertyChanged("ProspectusItem_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Guid? lets the record hold a prior ID or none.
                PropertyModified(Of Guid?)("ProspectusItem", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ProspectusItem_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ProspectusItem", LabelDsc) Then
            Else
                ' The English default is "Prospectus Item".
                LabelDsc = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------

    Public Property ProspectusItem_IsChecked As Boolean
        Get
            ' Reads the ProspectusItem property, so it is False with no model and True in design
            ' mode.
            Return (ProspectusItem.HasValue)
        End Get

        Set(value As Boolean)
            Dim OldValue As Boolean = ProspectusItem.HasValue

            If Not value Then
                ProspectusItem = Nothing
            Else
                ProspectusItem = Nothing
            End If

            RaisePropertyChanged("ProspectusItem_IsChecked")
            RaisePropertyChanged("ProspectusItem_Visible")
            PropertyModified(Of Boolean)("ProspectusItem_IsChecked", OldValue, True)

        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ProspectusItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProspectusItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        If Not ProspectusItem.HasValue Then
                            ' This branch also covers a row with no model, since ProspectusItem
                            ' returns Nothing then.
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ProspectusItem_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("ProspectusItem")
            ' The fallback prompt is "Enter ProspectusItem".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ProspectusItem"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "PupilID")>
    Public Property PupilID As Guid?
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' With a value, the model's Guid? is returned, and without one the caller gets a
                ' Guid? with no value.
                If ItemModel.PupilID.HasValue Then
                    Return ItemModel.PupilID
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                ' A Guid? copy of the prior pupil link, or of its absence.
                Dim OldValue As Guid? = ItemModel.PupilID
                ' Example: assigning an ID over none records no prior value. On a reported change
                ' PupilID_Visible is raised and then reads True.
                If ChangePropertyValue(ItemModel.PupilID, Value, "PupilID") Then
                    RaisePropertyChanged("PupilID")
                    ' PupilID_Visible depends on whether PupilID has a value, so it is raised
                    ' together with the value.
                    RaisePropertyChanged("PupilID_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid?)("PupilID", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property PupilID_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("PupilID", LabelDsc) Then
            Else
                ' The English default is "Pupil ID".
                LabelDsc = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------

    Public Property PupilID_IsChecked As Boolean
        Get
            ' Reads the PupilID property, so it is False with no model and True in design mode.
            Return (PupilID.HasValue)
        End Get

        Set(value As Boolean)
            Dim OldValue As Boolean = PupilID.HasValue

            If Not value Then
                PupilID = Nothing
            Else
                PupilID = Nothing
            End If

            RaisePropertyChanged("PupilID_IsChecked")
            RaisePropertyChanged("PupilID_Visible")
            PropertyModified(Of Boolean)("PupilID_IsChecked", OldValue, True)

        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' This branch also covers a row with no model, since PupilID returns
                        ' Nothing then.
                        If Not PupilID.HasValue Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property PupilID_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("PupilID")
            ' The fallback prompt is "Enter PupilID".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter PupilID"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("", "PupilSchoolYear")>
    Public Property PupilSchoolYear As Integer?
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so in the designer PupilSchoolYear_IsChecked reads True
                ' and the 0 test does not hide the field.
                Return 1
            End If

            If ItemModel IsNot Nothing Then
                ' A set year is returned as it is. Without one the caller gets an Integer? with no
                ' value, not 0.
                If ItemModel.PupilSchoolYear.HasValue Then
                    Return ItemModel.PupilSchoolYear
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Integer?)
            If ItemModel IsNot Nothing Then
                ' An Integer? copy, so OldValue keeps the prior year or its absence.
                Dim OldValue As Integer? = ItemModel.PupilSchoolYear
                ' Example: year 3 set to 0 records 3 and, on a reported change, raises
                ' PupilSchoolYear_Visible, which then reads False in Input mode under Default.
                If ChangePropertyValue(ItemModel.PupilSchoolYear, Value, "PupilSchoolYear") Then
                    RaisePropertyChanged("PupilSchoolYear")
                    ' PupilSchoolYear_Visible depends on this value, so it is raised together
                    ' with it.
                    RaisePropertyChanged("PupilSchoolYear_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Integer? lets the record tell a prior 0 apart from no prior year.
                PropertyModified(Of Integer?)("PupilSchoolYear", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property PupilSchoolYear_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("PupilSchoolYear", LabelDsc) Then
            Else
                ' The English default is "Pupil School Year".
                LabelDsc = XperiosLanguage.GetLanguageString("PupilSchoolYear", "Pupil School Year")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------

    Public Property PupilSchoolYear_IsChecked As Boolean
        Get
            ' Reads the PupilSchoolYear property, so it is False with no model and True in design
            ' mode.
            Return (PupilSchoolYear.HasValue)
        End Get

        Set(value As Boolean)
            ' Example: unchecking a row whose year is 4 records True here, and the row then has no
            ' year.
            Dim OldValue As Boolean = PupilSchoolYear.HasValue

            ' Only unchecking changes PupilSchoolYear. Checking leaves it without a value, so
            ' PupilSchoolYear_IsChecked still reads False until a year is entered.
            If Not value Then
                ' This goes through the PupilSchoolYear setter, so with a model present the clear
                ' marks the row modified and records the prior year.
                PupilSchoolYear = Nothing
            End If

            ' These steps run even when no model exists and the setter did nothing.
            RaisePropertyChanged("PupilSchoolYear_IsChecked")
            RaisePropertyChanged("PupilSchoolYear_Visible")
            PropertyModified(Of Boolean)("PupilSchoolYear_IsChecked", OldValue, True)

        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property PupilSchoolYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' PupilSchoolYear is Integer?, so a missing value compares as Nothing
                        ' and does not hide the field; only a stored 0 does.
                        If PupilSchoolYear = 0 Then
                            Return False
                        End If
                    End If
                    ' Reached for any year other than 0, including a missing one.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property PupilSchoolYear_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("PupilSchoolYear")
            ' The fallback prompt is "Enter PupilSchoolYear".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter PupilSchoolYear"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("", "PupilSchoolYearDsc", MaxLength:=20)>
    Public Property PupilSchoolYearDsc As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(PupilSchoolYearDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored. This text is separate from PupilSchoolYear, and setting one
                ' does not change the other in this class.
                Return ItemModel.PupilSchoolYearDsc
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.PupilSchoolYearDsc
                ' Example: "Year 5" replaced with "" raises PupilSchoolYearDsc and
                ' PupilSchoolYearDsc_Visible on a reported change, so the field hides at once in
                ' Input mode under Default.
                If ChangePropertyValue(ItemModel.PupilSchoolYearDsc, Value, "PupilSchoolYearDsc") Then
                    RaisePropertyChanged("PupilSchoolYearDsc")
                    ' PupilSchoolYearDsc_Visible reads this text, so it is raised together with
                    ' the value.
                    RaisePropertyChanged("PupilSchoolYearDsc_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("PupilSchoolYearDsc", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property PupilSchoolYearDsc_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("PupilSchoolYearDsc", LabelDsc) Then
            Else
                ' PupilSchoolYearDsc and PupilSchoolYear share the default text "Pupil School
                ' Year", so their labels read the same unless overridden.
                LabelDsc = XperiosLanguage.GetLanguageString("PupilSchoolYearDsc", "Pupil School Year")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property PupilSchoolYearDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilSchoolYearDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode, "" or Nothing hides the field, and any
                        ' other text shows it.
                        If PupilSchoolYearDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property PupilSchoolYearDsc_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("PupilSchoolYearDsc")
            ' The fallback prompt is "Enter PupilSchoolYearDsc".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter PupilSchoolYearDsc"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblResource", "RefID", MaxLength:=20)>
    Public Property RefID As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RefID Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored, with no change of case or spacing.
                Return ItemModel.RefID
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.RefID
                ' Example: a new reference over an old one records the old one. On a reported
                ' change RefID and RefID_Visible are raised.
                If ChangePropertyValue(ItemModel.RefID, Value, "RefID") Then
                    RaisePropertyChanged("RefID")
                    RaisePropertyChanged("RefID_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("RefID", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property RefID_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("RefID", LabelDsc) Then
            Else
                ' The English default is "Ref ID".
                LabelDsc = XperiosLanguage.GetLanguageString("RefID", "Ref ID")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property RefID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RefID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode an empty or missing RefID hides the field.
                        If RefID = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property RefID_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("RefID")
            ' The fallback prompt is "Enter RefID".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter RefID"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblRemission", "RemissionDsc", MaxLength:=50)>
    Public Property RemissionDsc As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RemissionDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored from the model.
                Return ItemModel.RemissionDsc
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.RemissionDsc
                ' Example: clearing the text to "" raises RemissionDsc and RemissionDsc_Visible on
                ' a reported change, and the field then hides in Input mode under Default.
                If ChangePropertyValue(ItemModel.RemissionDsc, Value, "RemissionDsc") Then
                    RaisePropertyChanged("RemissionDsc")
                    RaisePropertyChanged("RemissionDsc_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("RemissionDsc", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property RemissionDsc_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("RemissionDsc", LabelDsc) Then
            Else
                ' The English default is "Remission", without the Dsc suffix, so a language string
                ' under "RemissionDsc" is what changes it.
                LabelDsc = XperiosLanguage.GetLanguageString("RemissionDsc", "Remission")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property RemissionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RemissionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode an empty or missing RemissionDsc hides the
                        ' field.
                        If RemissionDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property RemissionDsc_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("RemissionDsc")
            ' The fallback prompt is "Enter RemissionDsc".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter RemissionDsc"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblResource", "ResourceDsc", MaxLength:=100)>
    Public Property ResourceDsc As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored from the model.
                Return ItemModel.ResourceDsc
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ResourceDsc
                ' Example: a new resource name over an old one records the old name, and on a
                ' reported change both ResourceDsc and ResourceDsc_Visible are raised.
                If ChangePropertyValue(ItemModel.ResourceDsc, Value, "ResourceDsc") Then
                    RaisePropertyChanged("ResourceDsc")
                    RaisePropertyChanged("ResourceDsc_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("ResourceDsc", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ResourceDsc_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ResourceDsc", LabelDsc) Then
            Else
                ' The English default is "Resource", without the Dsc suffix.
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceDsc", "Resource")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ResourceDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode an empty or missing ResourceDsc hides the
                        ' field.
                        If ResourceDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ResourceDsc_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("ResourceDsc")
            ' The fallback prompt is "Enter ResourceDsc".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ResourceDsc"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public Property ResourceGroupDsc As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored from the model.
                Return ItemModel.ResourceGroupDsc
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.ResourceGroupDsc
                ' Example: clearing the group name to "" raises ResourceGroupDsc and
                ' ResourceGroupDsc_Visible on a reported change, so the field hides in Input mode
                ' under Default.
                If ChangePropertyValue(ItemModel.ResourceGroupDsc, Value, "ResourceGroupDsc") Then
                    RaisePropertyChanged("ResourceGroupDsc")
                    RaisePropertyChanged("ResourceGroupDsc_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("ResourceGroupDsc", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ResourceGroupDsc_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ResourceGroupDsc", LabelDsc) Then
            Else
                ' The English default is "Resource Group", without the Dsc suffix.
                LabelDsc = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ResourceGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode an empty or missing ResourceGroupDsc hides
                        ' the field.
                        If ResourceGroupDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ResourceGroupDsc_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("ResourceGroupDsc")
            ' The fallback prompt is "Enter ResourceGroupDsc".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ResourceGroupDsc"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "ServiceType")>
    Public Property ServiceType As Guid
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' Guid is non-nullable, so the model always supplies a value, and there is no
                ' _IsChecked switch for this field.
                Return ItemModel.ServiceType
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                ' A value copy of the prior Guid.
                Dim OldValue As Guid = ItemModel.ServiceType
                ' On a reported change only ServiceType is raised, because its visibility does not
                ' depend on the value.
                If ChangePropertyValue(ItemModel.ServiceType, Value, "ServiceType") Then
                    RaisePropertyChanged("ServiceType")

                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Guid records the prior value exactly.
                PropertyModified(Of Guid)("ServiceType", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ServiceType_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("ServiceType", LabelDsc) Then
            Else
                ' The English default is "Service Type".
                LabelDsc = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then

                    End If
                    ' Under Default, ServiceType is shown in every view mode whatever its
                    ' value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("ServiceType")
            ' The fallback prompt is "Enter ServiceType".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ServiceType"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property StartDate_Formatted As String

        Get
            ' Stays "" when the hook returns False and StartDate has no value, so a missing start
            ' date shows as empty text.
            Dim StartDateFormatted As String = ""
            If UserGetFormattedValue("StartDate", StartDateFormatted) Then
            Else
                If StartDate.HasValue Then
                    ' StartDate is Date?; when it has a value the dd-MMM-yy pattern applies in
                    ' the current UI culture. Without a value the result stays "".
                    StartDateFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
                End If

            End If
            ' Returns either the hook's text, the formatted date or "".
            Return StartDateFormatted
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "StartDate")>
    Public Property StartDate As Date?
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer's fixed date also makes StartDate_IsChecked and StartDate_Visible
                ' read True.
                Return CDate("01-Jan-2000")
            End If

            If ItemModel IsNot Nothing Then
                ' A stored date is returned with its time part. Without one, the caller gets a
                ' Date? with no value.
                If ItemModel.StartDate.HasValue Then
                    Return ItemModel.StartDate
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Date?)
            If ItemModel IsNot Nothing Then
                ' A Date? copy of the prior start date, or of its absence.
                Dim OldValue As Date? = ItemModel.StartDate
                ' Example: assigning Nothing over a stored date records that date. On a reported
                ' change the _Formatted text becomes "", and the field hides in Input mode under
                ' Default.
                If ChangePropertyValue(ItemModel.StartDate, Value, "StartDate") Then
                    RaisePropertyChanged("StartDate")
                    ' StartDate_Formatted and StartDate_Visible both read StartDate, so bound
                    ' views refresh them along with the value.
                    RaisePropertyChanged("StartDate_Formatted")
                    RaisePropertyChanged("StartDate_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Date? keeps the prior full date and time, or no value, in the record.
                PropertyModified(Of Date?)("StartDate", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property StartDate_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("StartDate", LabelDsc) Then
            Else
                ' The English default is "Start Date".
                LabelDsc = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------

    Public Property StartDate_IsChecked As Boolean
        Get
            ' True exactly when StartDate has a value, so assigning a date through StartDate also
            ' checks the box.
            Return (StartDate.HasValue)
        End Get

        Set(value As Boolean)
            ' Captured before the assignment below, so it records the checkbox state before this
            ' call.
            Dim OldValue As Boolean = StartDate.HasValue

            If Not value Then
                ' This goes through the StartDate setter. With a model present, it raises
                ' StartDate, _Formatted and _Visible on a reported change and marks the row
                ' modified.
                StartDate = Nothing
            Else
                ' Checking the box sets StartDate to today's local date at midnight, through
                ' the StartDate setter, so the row is marked modified as for any other edit.
                StartDate = System.DateTime.Now.Date
            End If

            ' These notifications and the record run on every call. Checking an already-checked
            ' box replaces the stored start date with today's date.
            RaisePropertyChanged("StartDate_IsChecked")
            RaisePropertyChanged("StartDate_Visible")
            PropertyModified(Of Boolean)("StartDate_IsChecked", OldValue, True)

        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode, a StartDate with no value hides the
                        ' field; any stored date keeps it visible.
                        If Not StartDate.HasValue Then
                            ' This branch also covers a row with no model, since StartDate returns
                            ' Nothing then.
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property StartDate_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("StartDate")
            ' The fallback prompt is "Enter StartDate".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter StartDate"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
    Public Property Status As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Status Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored, and its contents are not checked in this class.
                Return ItemModel.Status
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Status
                ' Example: "W" changed to "O" records "W", and on a reported change only Status is
                ' raised.
                If ChangePropertyValue(ItemModel.Status, Value, "Status") Then
                    RaisePropertyChanged("Status")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("Status", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property Status_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Status", LabelDsc) Then
            Else
                ' The key and the English text are both "Status".
                LabelDsc = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Status")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode an empty or missing Status hides the field,
                        ' and any single character shows it.
                        If Status = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Status_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("Status")
            ' The fallback prompt is "Enter Status".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter Status"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "Subject")>
    Public Property Subject As Guid?
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' With a value, the model's Guid? is returned, and without one the caller gets a
                ' Guid? with no value.
                If ItemModel.Subject.HasValue Then
                    Return ItemModel.Subject
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Guid?)
            If ItemModel IsNot Nothing Then
                ' A Guid? copy of the prior subject link, or of its absence.
                Dim OldValue As Guid? = ItemModel.Subject
                ' Example: clearing a stored Subject records that ID and, on a reported change,
                ' raises Subject_Visible, which then reads False under Default in Input mode.
                ' SubjectDsc is left as it was.
                If ChangePropertyValue(ItemModel.Subject, Value, "Subject") Then
                    RaisePropertyChanged("Subject")
                    ' Subject_Visible depends on whether Subject has a value, so it is raised
                    ' together with the value.
                    RaisePropertyChanged("Subject_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Guid? lets the record hold a prior ID or none.
                PropertyModified(Of Guid?)("Subject", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property Subject_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Subject", LabelDsc) Then
            Else
                ' The key and the English text are both "Subject".
                LabelDsc = XperiosLanguage.GetLanguageString("Subject", "Subject")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------

    Public Property Subject_IsChecked As Boolean
        Get
            ' Reads the Subject property, so it is False with no model and True in design mode.
            Return (Subject.HasValue)
        End Get

        Set(value As Boolean)
            Dim OldValue As Boolean = Subject.HasValue

            If Not value Then
                Subject = Nothing
            Else
                Subject = Nothing
            End If

            RaisePropertyChanged("Subject_IsChecked")
            RaisePropertyChanged("Subject_Visible")
            PropertyModified(Of Boolean)("Subject_IsChecked", OldValue, True)

        End Set
    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Subject_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Subject")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode, a missing Subject hides the field.
                        If Not Subject.HasValue Then
                            ' Also reached for a row with no model, since Subject returns Nothing
                            ' then.
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Subject_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("Subject")
            ' The fallback prompt is "Enter Subject".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter Subject"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public Property SubjectDsc As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SubjectDsc Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored. It is kept separately from Subject, so the two can disagree.
                Return ItemModel.SubjectDsc
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.SubjectDsc
                ' Example: "Cello" changed to "" raises SubjectDsc and SubjectDsc_Visible on a
                ' reported change, and the field hides in Input mode under Default.
                If ChangePropertyValue(ItemModel.SubjectDsc, Value, "SubjectDsc") Then
                    RaisePropertyChanged("SubjectDsc")
                    RaisePropertyChanged("SubjectDsc_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("SubjectDsc", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property SubjectDsc_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("SubjectDsc", LabelDsc) Then
            Else
                ' SubjectDsc and Subject share the default text "Subject", so their labels
                ' read the same unless overridden.
                LabelDsc = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubjectDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode an empty or missing SubjectDsc hides the
                        ' field.
                        If SubjectDsc = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property SubjectDsc_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("SubjectDsc")
            ' The fallback prompt is "Enter SubjectDsc".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter SubjectDsc"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=200)>
    Public Property Title As String
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(Title Value)"
            End If

            If ItemModel IsNot Nothing Then
                ' Returned as stored from the model.
                Return ItemModel.Title
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As String)
            If Value Is Nothing Then Exit Property
            If ItemModel IsNot Nothing Then
                Dim OldValue As String = ItemModel.Title
                ' Example: a new title over an old one records the old one, and on a reported
                ' change Title and Title_Visible are raised.
                If ChangePropertyValue(ItemModel.Title, Value, "Title") Then
                    RaisePropertyChanged("Title")
                    RaisePropertyChanged("Title_Visible")
                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of String)("Title", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property Title_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("Title", LabelDsc) Then
            Else
                ' The key and the English text are both "Title".
                LabelDsc = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Title_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Title")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then
                        ' Under Default in Input mode an empty or missing Title hides the field.
                        If Title = "" Then
                            Return False
                        End If
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property Title_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("Title")
            ' The fallback prompt is "Enter Title".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter Title"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblTuitionApplicant", "TuitionApplicant")>
    Public Property TuitionApplicant As Guid
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' Guid is non-nullable, so the model always supplies a value, and there is no
                ' _IsChecked switch for this field.
                Return ItemModel.TuitionApplicant
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.TuitionApplicant
                ' On a reported change only TuitionApplicant is raised, because its visibility
                ' does not depend on the value.
                If ChangePropertyValue(ItemModel.TuitionApplicant, Value, "TuitionApplicant") Then
                    RaisePropertyChanged("TuitionApplicant")

                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                ' Of Guid records the prior value exactly.
                PropertyModified(Of Guid)("TuitionApplicant", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property TuitionApplicant_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("TuitionApplicant", LabelDsc) Then
            Else
                ' The English default is "Tuition Applicant".
                LabelDsc = XperiosLanguage.GetLanguageString("TuitionApplicant", "Tuition Applicant")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property TuitionApplicant_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then

                    End If
                    ' Under Default, TuitionApplicant is shown in every view mode whatever its
                    ' value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property TuitionApplicant_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("TuitionApplicant")
            ' The fallback prompt is "Enter TuitionApplicant".
            If ToolTipHelp = "" Then ToolTipHelp = "Enter TuitionApplicant"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    <VSEditor("tblContact", "VenueID")>
    Public Property VenueID As Guid
        '----------------------------------------------------------------------------------------
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            If ItemModel IsNot Nothing Then
                ' Guid is non-nullable, so the model always supplies a value, and there is no
                ' _IsChecked switch for this field.
                Return ItemModel.VenueID
            Else
                Return Nothing
            End If
        End Get
        '----------------------------------------------------------------------------------------
        Set(Value As Guid)
            If ItemModel IsNot Nothing Then
                Dim OldValue As Guid = ItemModel.VenueID
                ' On a reported change only VenueID is raised, because its visibility does not
                ' depend on the value.
                If ChangePropertyValue(ItemModel.VenueID, Value, "VenueID") Then
                    RaisePropertyChanged("VenueID")

                End If
                ItemModel.MarkAsModified()

                If Attached Then
                    ParentCollection.Modified = True
                End If
                Modified = True
                PropertyModified(Of Guid)("VenueID", OldValue, True)

            End If
        End Set
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property VenueID_Label() As String

        Get
            Dim LabelDsc As String = ""
            If UserGetLabelDsc("VenueID", LabelDsc) Then
            Else
                ' The English default is "Venue ID".
                LabelDsc = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return LabelDsc
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.[Default]
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Input Then

                    End If
                    ' Under Default, VenueID is shown in every view mode whatever its value.
                    Return True
                Case Else
                    Return False
            End Select
        End Get

    End Property

    '----------------------------------------------------------------------------------------
    Public ReadOnly Property VenueID_ToolTip As String
        Get
            Dim ToolTipHelp As String = UserDefinedToolTip("ContactID")
            If ToolTipHelp = "" Then ToolTipHelp = "Enter ContactID"

            Return ToolTipHelp
        End Get
    End Property

    '----------------------------------------------------------------------------------------
    ' Parents
    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            ' This returns Nothing when the row has no parent collection, such as a
            ' design-mode instance, instead of failing.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' Nothing is cached here. Each read goes through ParentCollection and so repeats
                ' its cast of ParentListCollection.
                Return ParentCollection.ParentUpdateableViewModel
            End If
        End Get
    End Property

    '----------------------------------------------------------------------------------------

    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            ' This returns Nothing when the row has no parent collection, such as a
            ' design-mode instance, instead of failing.
            If ParentCollection Is Nothing Then
                Return Nothing
            Else
                ' Follows the same path as ParentUpdateableViewModel but reads the collection's
                ' container view model.
                Return ParentCollection.ParentContainerViewModel
            End If
        End Get
    End Property


    '----------------------------------------------------------------------------------------
    Public Sub New(ParentCollection As TuitionApplicant_SelectWaitingListByTeacherViewModelCollection, Attach As Boolean)

        ' In design mode no parent is linked and nothing is added to a list. Outside design
        ' mode, ParentCollection must not be Nothing when Attach is True, because VmList is
        ' read from it below.
        If Not Bootstrapper.IsDesignMode Then
            ' Inside this constructor the name ParentCollection means the parameter, so the base
            ' storage is set here, and the add below uses Me.ParentCollection to read it back
            ' through the typed property.
            ParentListCollection = ParentCollection
            ' Attached decides whether every setter also sets ParentCollection.Modified.
            Attached = Attach
            ' An attached row adds itself to its collection's VmList here, so constructing it
            ' is enough to put it in the list. A detached row is never added by this
            ' constructor.
            If Attach Then Me.ParentCollection.VmList.Add(Me)
        End If
        ' Set in both modes, after the parent link, so it is already in place when
        ' InitialiseViewModel runs.
        ItemTypeDsc = "TuitionApplicant_SelectWaitingListByTeachers"
        ' This constructor never sets ItemModelBase, so callers assign the model afterwards, as
        ' the design-mode property below does.
        InitialiseViewModel()
        ' Runs after InitialiseViewModel, with the parent link, Attached and ItemTypeDsc already
        ' set outside design mode.
        DefineMenuToolBar()
    End Sub

    ''' <summary>
    ''' Shared, so it can be read without an existing row. Outside design mode, the Attach value of
    ''' True makes the constructor link the new row to the new collection and add it to that
    ''' collection's VmList.
    ''' </summary>
    Public Shared ReadOnly Property TuitionApplicant_SelectWaitingListByTeacherViewModel_DesignMode As TuitionApplicant_SelectWaitingListByTeacherViewModel

        Get
            ' Each read builds a new view model over a new, empty collection and a new, empty
            ' model. Nothing is cached, so two reads give two separate instances.
            Dim VM As New TuitionApplicant_SelectWaitingListByTeacherViewModel(New TuitionApplicant_SelectWaitingListByTeacherViewModelCollection(), True)
            ' The model is created after the constructor has finished, so InitialiseViewModel and
            ' DefineMenuToolBar do not see it.
            Dim M As New TuitionApplicant_SelectWaitingListByTeacherModel
            ' The empty model gives the setters a target, so they do not skip their work on
            ' the ItemModel IsNot Nothing check.
            VM.ItemModelBase = M
            ' The caller gets a row whose model fields hold their type defaults. While design mode
            ' is on, the getters still return their fixed values rather than the model's.
            Return VM
        End Get

    End Property

End Class

'----------------------------------------------------------------------------------------
' End of \ViewModels\TuitionApplicant_SelectWaitingListByTeacherViewModel.vb
'----------------------------------------------------------------------------------------
