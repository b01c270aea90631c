' Exposes the service-type settings for activity progression, pupil absence email limits and the
' reply address as bindable view-model properties, each with a label, a visibility flag and a
' tooltip. Each value getter reads from ItemModel when a record is loaded, otherwise from
' LKServiceTypeViewModel by column name, and returns a fixed placeholder in design mode. Setters
' write only to ItemModel, raise change notification only when ChangePropertyValue reports a
' change, and then call PropertyModified with the prior value. Labels, tooltips, visibility and
' the status text each try a user override first and fall back to a language string or a built-in
' rule.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeViewModel


#Region "Fields"

    ''' <summary>
    ''' The VSEditor attribute ties the property to the ProgressActivitiesAutomatically column of
    ''' tblServiceType. The getter checks its sources in a fixed order (design mode, loaded
    ''' ItemModel, then LKServiceTypeViewModel), so a loaded item always wins over the lookup view
    ''' model. The same layout is repeated for every value property below.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")> Public Property ProgressActivitiesAutomatically() As Boolean
        Get
            ' In the designer there is no data to read, so a placeholder is returned; Nothing
            ' converts to False for a Boolean property.
            If Bootstrapper.IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then Return ItemModel.ProgressActivitiesAutomatically
            ' Used when no item is loaded: the value is fetched by its column name, so the string
            ' must match the column name in the attribute exactly.
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("ProgressActivitiesAutomatically")
            ' With neither source present, Nothing becomes the Boolean default False, so callers
            ' cannot tell "no data" from a stored False.
            Return Nothing
        End Get
        Set(value As Boolean)
            ' Without a loaded ItemModel the assignment is dropped silently; a value read from
            ' LKServiceTypeViewModel can never be written back through this setter.
            If ItemModel Is Nothing Then Exit Property
            ' The old value is read before ChangePropertyValue runs, so PropertyModified below
            ' gets the value as it stood before the assignment.
            Dim OldValue = ItemModel.ProgressActivitiesAutomatically
            ' PropertyChanged is raised only when ChangePropertyValue returns True, so assigning
            ' the value already held does not notify bound controls.
            If ChangePropertyValue(ItemModel.ProgressActivitiesAutomatically, value, "ProgressActivitiesAutomatically") Then
                RaisePropertyChanged("ProgressActivitiesAutomatically")
            End If
            ' Called whether or not the value changed, always passing the captured old value and
            ' True.
            PropertyModified("ProgressActivitiesAutomatically", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProgressActivitiesAutomatically_Label As String
        Get
            ' S starts empty and is filled by UserGetLabelDsc only when a user-defined label
            ' exists for this property name.
            Dim S As String = ""
            If Not UserGetLabelDsc("ProgressActivitiesAutomatically", S) Then
                ' Without a user label, the language string keyed by the property name is used,
                ' with the spaced English text as the fallback.
                S = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesAutomatically_Visible As Boolean
        Get
            ' The user-code rule for this property name decides first; only Notspecified leads to
            ' the built-in default.
            Select Case UserCodeCheckVisibility("ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' For this Boolean field the built-in default is to show it in every view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Dim VM = ViewMode : Return True
                ' Any enum value other than the three handled ones hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesAutomatically_ToolTip As String
        Get
            ' A user-defined tooltip wins; an empty result (in VB, Nothing also equals "") falls
            ' back to the language string with its "_ToolTip" key.
            Dim S As String = UserDefinedToolTip("ProgressActivitiesAutomatically") : If S = "" Then S = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically_ToolTip", "Enter Progress Activities Automatically")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' Same source order and setter flow as ProgressActivitiesAutomatically, mapped to the
    ''' ProgressActivitiesDiscountsReApply column.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")> Public Property ProgressActivitiesDiscountsReApply() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then Return ItemModel.ProgressActivitiesDiscountsReApply
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("ProgressActivitiesDiscountsReApply")
            Return Nothing
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ProgressActivitiesDiscountsReApply
            If ChangePropertyValue(ItemModel.ProgressActivitiesDiscountsReApply, value, "ProgressActivitiesDiscountsReApply") Then
                RaisePropertyChanged("ProgressActivitiesDiscountsReApply")
            End If
            PropertyModified("ProgressActivitiesDiscountsReApply", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ProgressActivitiesDiscountsReApply", S) Then
                S = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Dim VM = ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesDiscountsReApply_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ProgressActivitiesDiscountsReApply") : If S = "" Then S = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply_ToolTip", "Enter Progress Activities Discounts Re Apply")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' An Integer property that follows the same pattern; in design mode it shows 1 rather than 0
    ''' so the editor displays a non-empty number.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")> Public Property ProgressActivitiesReminderPeriod() As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.ProgressActivitiesReminderPeriod
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Integer)("ProgressActivitiesReminderPeriod")
            ' With no source, Nothing becomes the Integer default 0.
            Return Nothing
        End Get
        Set(value As Integer)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ProgressActivitiesReminderPeriod
            If ChangePropertyValue(ItemModel.ProgressActivitiesReminderPeriod, value, "ProgressActivitiesReminderPeriod") Then
                RaisePropertyChanged("ProgressActivitiesReminderPeriod")
            End If
            PropertyModified("ProgressActivitiesReminderPeriod", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ProgressActivitiesReminderPeriod", S) Then
                S = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            ' Unlike the Boolean fields, this one can be hidden by the default rule when the
            ' record is only being viewed.
            Select Case UserCodeCheckVisibility("ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In View mode, comparing the Integer to Nothing means comparing it to 0. Example:
                ' a stored period of 0 hides the field when viewing, 14 shows it, and any other
                ' view mode shows it whatever the value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then If ProgressActivitiesReminderPeriod = Nothing Then Return False Else Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesReminderPeriod_ToolTip As String
        Get
            ' The zero-means-seven rule appears only in this fallback text; the getter itself
            ' returns the stored 0 unchanged.
            Dim S As String = UserDefinedToolTip("ProgressActivitiesReminderPeriod") : If S = "" Then S = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod_ToolTip", "The period in days between each progression reminder email.  If zero then defaults to 7 days")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' Stored as a Byte, so the value is limited to 0 through 255; design mode shows 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")> Public Property ProgressActivitiesTimeLimit() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.ProgressActivitiesTimeLimit
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Byte)("ProgressActivitiesTimeLimit")
            Return Nothing
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ProgressActivitiesTimeLimit
            If ChangePropertyValue(ItemModel.ProgressActivitiesTimeLimit, value, "ProgressActivitiesTimeLimit") Then
                RaisePropertyChanged("ProgressActivitiesTimeLimit")
            End If
            PropertyModified("ProgressActivitiesTimeLimit", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProgressActivitiesTimeLimit_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ProgressActivitiesTimeLimit", S) Then
                S = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            ' Default rule for Notspecified is always to show, including for a stored 0, unlike
            ' ProgressActivitiesReminderPeriod.
            Select Case UserCodeCheckVisibility("ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Dim VM = ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesTimeLimit_ToolTip As String
        Get
            ' The fifteen-day default described here is text only; the getter returns 0 unchanged
            ' when 0 is stored.
            Dim S As String = UserDefinedToolTip("ProgressActivitiesTimeLimit") : If S = "" Then S = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit_ToolTip", "The number of days after the start of the academic year the progression is open.  When zero defaults to 15 days")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' Boolean setting, read and written the same way as the other Boolean fields in this file.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")> Public Property ProgressActivitiesToNewActivityPlan() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then Return ItemModel.ProgressActivitiesToNewActivityPlan
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("ProgressActivitiesToNewActivityPlan")
            Return Nothing
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ProgressActivitiesToNewActivityPlan
            If ChangePropertyValue(ItemModel.ProgressActivitiesToNewActivityPlan, value, "ProgressActivitiesToNewActivityPlan") Then
                RaisePropertyChanged("ProgressActivitiesToNewActivityPlan")
            End If
            PropertyModified("ProgressActivitiesToNewActivityPlan", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ProgressActivitiesToNewActivityPlan", S) Then
                S = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressActivitiesToNewActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Dim VM = ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressActivitiesToNewActivityPlan_ToolTip As String
        Get
            ' This long description is only the fallback text; a user-defined tooltip or a
            ' language string under this key replaces it.
            Dim S As String = UserDefinedToolTip("ProgressActivitiesToNewActivityPlan") : If S = "" Then S = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan_ToolTip", "Where pupil is changing school progress the activity to a matching activity plan in the new school where one is found.  The system will look for a plan with the same activity and teacher and if not found will look for the same activity.  If an activity is not found the pupils activity is added to the waiting list at that school.")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter status code into display text, and is refreshed by the
    ''' ProgressPlansStatus setter.
    ''' </summary>
    Public ReadOnly Property ProgressPlansStatus_Formatted As String
        Get
            Dim S As String = ""
            ' A user-supplied formatted value takes priority; only when none exists is the
            ' built-in code mapping used.
            If Not UserGetFormattedValue("ProgressPlansStatus", S) Then
                Select Case ProgressPlansStatus
                    ' VB compares strings here with Case Nothing, which also matches "", so both a
                    ' missing and an empty status give "".
                    Case Nothing : Return ""
                    ' Example: a stored "C" shows as "Confirmed" and "P" as "Pending"; these are
                    ' fixed English strings with no language lookup, and any other code, such as a
                    ' lowercase "c", gives "".
                    Case "C" : Return "Confirmed"
                    Case "P" : Return "Pending"
                    Case Else : Return ""
                End Select
            End If
            Return S
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 1 on the attribute fits the single-letter codes that ProgressPlansStatus_Formatted
    ''' maps.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)> Public Property ProgressPlansStatus() As String
        Get
            ' The design-mode placeholder "C" lets the formatted text show "Confirmed" in the
            ' designer.
            If Bootstrapper.IsDesignMode Then Return "C"
            If ItemModel IsNot Nothing Then Return ItemModel.ProgressPlansStatus
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of String)("ProgressPlansStatus")
            Return Nothing
        End Get
        Set(value As String)
            ' Assigning Nothing is ignored, so the value cannot be set to Nothing through this
            ' setter, but an empty string is accepted and stored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ProgressPlansStatus
            If ChangePropertyValue(ItemModel.ProgressPlansStatus, value, "ProgressPlansStatus") Then
                RaisePropertyChanged("ProgressPlansStatus")
                ' The formatted text is derived from this value, so it is notified too; without
                ' this, bound displays of the status text would keep showing the old wording.
                RaisePropertyChanged("ProgressPlansStatus_Formatted")
            End If
            PropertyModified("ProgressPlansStatus", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProgressPlansStatus_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ProgressPlansStatus", S) Then
                S = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In View mode an empty or missing status hides the field, because VB treats
                ' Nothing as equal to "" here; in other modes it is shown.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then If ProgressPlansStatus = "" Then Return False Else Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the "Confirmed" option is looked up under its own key, so a user rule can hide
    ''' that one choice; with no rule it is always shown, whatever the mode or current value.
    ''' </summary>
    Public ReadOnly Property ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same per-option rule for "Pending", under the "ProgressPlansStatus_Pending" key.
    ''' </summary>
    Public ReadOnly Property ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressPlansStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressPlansStatus_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ProgressPlansStatus") : If S = "" Then S = XperiosLanguage.GetLanguageString("ProgressPlansStatus_ToolTip", "Enter Progress Plans Status")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' Boolean setting mapped to the ProgressSchedules column; it reads, writes and notifies as the
    ''' other Boolean fields do.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")> Public Property ProgressSchedules() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then Return ItemModel.ProgressSchedules
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("ProgressSchedules")
            Return Nothing
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ProgressSchedules
            If ChangePropertyValue(ItemModel.ProgressSchedules, value, "ProgressSchedules") Then
                RaisePropertyChanged("ProgressSchedules")
            End If
            PropertyModified("ProgressSchedules", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProgressSchedules_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ProgressSchedules", S) Then
                S = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Dim VM = ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressSchedules_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ProgressSchedules") : If S = "" Then S = XperiosLanguage.GetLanguageString("ProgressSchedules_ToolTip", "Enter Progress Schedules")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' Boolean setting mapped to the ProgressWhenNoSchool column, with the same source order and
    ''' setter flow.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressWhenNoSchool")> Public Property ProgressWhenNoSchool() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return Nothing
            If ItemModel IsNot Nothing Then Return ItemModel.ProgressWhenNoSchool
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Boolean)("ProgressWhenNoSchool")
            Return Nothing
        End Get
        Set(value As Boolean)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ProgressWhenNoSchool
            If ChangePropertyValue(ItemModel.ProgressWhenNoSchool, value, "ProgressWhenNoSchool") Then
                RaisePropertyChanged("ProgressWhenNoSchool")
            End If
            PropertyModified("ProgressWhenNoSchool", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ProgressWhenNoSchool_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ProgressWhenNoSchool", S) Then
                S = XperiosLanguage.GetLanguageString("ProgressWhenNoSchool", "Progress When No School")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ProgressWhenNoSchool_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ProgressWhenNoSchool")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Dim VM = ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ProgressWhenNoSchool_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("ProgressWhenNoSchool") : If S = "" Then S = XperiosLanguage.GetLanguageString("ProgressWhenNoSchool_ToolTip", "Enter Progress When No School")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' Byte-valued count, limited to 0 through 255, that shows 1 in design mode; its Notspecified
    ''' visibility rule shows it even when 0.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")> Public Property PupilAbsentSessionsEmailsTrigger() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.PupilAbsentSessionsEmailsTrigger
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Byte)("PupilAbsentSessionsEmailsTrigger")
            Return Nothing
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.PupilAbsentSessionsEmailsTrigger
            If ChangePropertyValue(ItemModel.PupilAbsentSessionsEmailsTrigger, value, "PupilAbsentSessionsEmailsTrigger") Then
                RaisePropertyChanged("PupilAbsentSessionsEmailsTrigger")
            End If
            PropertyModified("PupilAbsentSessionsEmailsTrigger", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("PupilAbsentSessionsEmailsTrigger", S) Then
                S = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Dim VM = ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilAbsentSessionsEmailsTrigger_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("PupilAbsentSessionsEmailsTrigger") : If S = "" Then S = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger_ToolTip", "Enter Pupil Absent Sessions Emails Trigger")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' Byte-valued limit, stored and notified in the same way as PupilAbsentSessionsEmailsTrigger.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")> Public Property PupilAbsentSessionsMax() As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            If ItemModel IsNot Nothing Then Return ItemModel.PupilAbsentSessionsMax
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of Byte)("PupilAbsentSessionsMax")
            Return Nothing
        End Get
        Set(value As Byte)
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.PupilAbsentSessionsMax
            If ChangePropertyValue(ItemModel.PupilAbsentSessionsMax, value, "PupilAbsentSessionsMax") Then
                RaisePropertyChanged("PupilAbsentSessionsMax")
            End If
            PropertyModified("PupilAbsentSessionsMax", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property PupilAbsentSessionsMax_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("PupilAbsentSessionsMax", S) Then
                S = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Dim VM = ViewMode : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilAbsentSessionsMax_ToolTip As String
        Get
            Dim S As String = UserDefinedToolTip("PupilAbsentSessionsMax") : If S = "" Then S = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax_ToolTip", "Enter Pupil Absent Sessions Max")
            Return S
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 128 on the attribute gives the maximum length for this column. In design mode a
    ''' descriptive placeholder string is shown in place of an address.
    ''' </summary>
    <VSEditor("tblServiceType", "ReplyEmail", MaxLength:=128)> Public Property ReplyEmail() As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ReplyEmail Value)"
            If ItemModel IsNot Nothing Then Return ItemModel.ReplyEmail
            If LKServiceTypeViewModel IsNot Nothing Then Return LKServiceTypeViewModel.GetValue(Of String)("ReplyEmail")
            Return Nothing
        End Get
        Set(value As String)
            ' As with ProgressPlansStatus, assigning Nothing does nothing, while assigning "" is
            ' passed on to ChangePropertyValue.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property
            Dim OldValue = ItemModel.ReplyEmail
            If ChangePropertyValue(ItemModel.ReplyEmail, value, "ReplyEmail") Then
                RaisePropertyChanged("ReplyEmail")
            End If
            PropertyModified("ReplyEmail", OldValue, True)
        End Set
    End Property
    Public ReadOnly Property ReplyEmail_Label As String
        Get
            Dim S As String = ""
            If Not UserGetLabelDsc("ReplyEmail", S) Then
                S = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return S
        End Get
    End Property
    Public ReadOnly Property ReplyEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ReplyEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' In View mode a missing or empty address hides the field, since Nothing equals ""
                ' in this comparison; in other modes it stays visible so an address can be
                ' entered.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then If ReplyEmail = "" Then Return False Else Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ReplyEmail_ToolTip As String
        Get
            ' A user tooltip overrides the default; otherwise the language string under
            ' "ReplyEmail_ToolTip" is used, with "Enter Reply Email" as the fallback.
            Dim S As String = UserDefinedToolTip("ReplyEmail") : If S = "" Then S = XperiosLanguage.GetLanguageString("ReplyEmail_ToolTip", "Enter Reply Email")
            Return S
        End Get
    End Property

#End Region

End Class
