' Exposes a diary record's duration, start time, venue room, task result, all-day and reminder
' flags, reminder lead time, pay-claim date and register key as bindable properties. Each one
' reads from ItemModel when present, otherwise from the LKDiaryViewModel lookup row by column
' name, otherwise a default. Data properties come with companion properties: a label (a user
' override or localized text), a visibility flag driven by UserCodeCheckVisibility and ViewMode, a
' tooltip, and, for dates, a culture-formatted string. Setters write into ItemModel, raise change
' notifications, and mark the item, its parent collection and this view model as modified before
' reporting the old value to PropertyModified. The _IsChecked properties turn a checkbox into the
' presence or absence of a nullable value, and seed a value when it is ticked.
Imports Zendevio.ViewModels
Imports Zendevio.Models
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels.TortenixCoreEnums

Partial Public Class DiaryViewModel
Inherits ListModifyItemBaseViewModel

#Region "Model"

''' <summary>
''' Reads fall through ItemModel, then the lookup row, then 0. Writes go only to ItemModel, so a
''' value can be assigned only when ItemModel is set.
''' </summary>
<VSEditor("tblDiary", "Duration")>
Public Property Duration As Integer
Get
' In design mode this returns a fixed value before touching any model, so the designer can render
' the form without data.
If Bootstrapper.isDesignMode Then Return 1

If ItemModel IsNot Nothing Then
	Return ItemModel.Duration

ElseIf LKDiaryViewModel IsNot Nothing Then
	' The lookup row is read by column name, so the string must match the tblDiary column named in
	' the VSEditor attribute.
	Return LKDiaryViewModel.GetValue(Of Integer)("Duration")
End If

Return 0
End Get
Set(value As Integer)
' The old value is captured before ChangePropertyValue overwrites the field, so PropertyModified
' receives the value as it was before the edit.
Dim oldValue = ItemModel.Duration

' Only the Duration notification depends on ChangePropertyValue reporting a change. The
' dirty-marking and PropertyModified lines below run every time, so assigning the same value still
' flags the item as modified.
If ChangePropertyValue(ItemModel.Duration, value, "Duration") Then
	RaisePropertyChanged("Duration")
End If

ItemModel.MarkAsModified()
' The parent collection is flagged only while this item is attached to it. A detached item marks
' only itself and its model.
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Integer)("Duration", oldValue, True)
End Set
End Property

Public ReadOnly Property Duration_Label As String
Get
Dim label As String = ""

' A label supplied by the user hook wins. Otherwise the localized text for the key is used, with
' the English caption as its default.
If Not UserGetLabelDsc("Duration", label) Then
	label = EnsembleViewModel.GetTextString("Duration", "Duration")
End If

Return label
End Get
End Property

Public ReadOnly Property Duration_Visible As Boolean
Get
' Any result not matched below falls through to the final Return False, so the field is hidden.
Select Case UserCodeCheckVisibility("Duration")
	Case CheckVisibilityEnum.alwaysHide
		Return False
	Case CheckVisibilityEnum.alwaysShow
		Return True
	Case CheckVisibilityEnum.hideIfNull
		' In any mode other than View, the field stays visible even when empty, so it can be
		' filled in.
		If ViewMode <> ViewModeEnum.View Then 'Always show if in create or update mode
			Return True
		Else
			' For an Integer, comparing with Nothing means comparing with 0. With hideIfNull in
			' View mode, a Duration of 0 is hidden and a Duration of 30 is shown.
			If Duration = Nothing Then
				Return False
			Else
				Return True
			End If
		End If
End Select

Return False
End Get
End Property

Public ReadOnly Property Duration_ToolTip As String
Get
Dim s_ToolTip As String = UserDefinedToolTip("Duration")

' An empty tooltip from the user hook is replaced by fixed English text.
If s_ToolTip = "" Then
	s_ToolTip = "Enter Duration"
End If

Return s_ToolTip
End Get
End Property

Public ReadOnly Property StartDateTime_Formatted As String
Get
Dim formattedValue As String = ""

If Not UserGetFormattedValue("StartDateTime", formattedValue) Then
	' The format gives a two-digit day, the abbreviated month name from the current UI culture and
	' a two-digit year. With no value and no user hook result, an empty string is returned.
	If StartDateTime.HasValue Then formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
End If

Return formattedValue
End Get
End Property
<VSEditor("tblDiary", "StartDateTime")>
Public Property StartDateTime As Date?
Get
' In design mode a fixed date literal is returned and converted to Date?, so the designer shows a
' sample without a model.
If Bootstrapper.isDesignMode Then Return "01-Jan-2000"

If ItemModel IsNot Nothing Then
	Return ItemModel.StartDateTime

ElseIf LKDiaryViewModel IsNot Nothing Then
	Return LKDiaryViewModel.GetValue(Of Date?)("StartDateTime")
End If

Return Nothing
End Get
Set(value As Date?)
Dim oldValue = ItemModel.StartDateTime

If ChangePropertyValue(ItemModel.StartDateTime, value, "StartDateTime") Then
	RaisePropertyChanged("StartDateTime")
	' StartDateTime_Formatted is derived from this value, so it is notified together with it
	' whenever the date actually changes.
	RaisePropertyChanged("StartDateTime_Formatted")
End If

ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Date?)("StartDateTime", oldValue, True)
End Set
End Property

Public ReadOnly Property StartDateTime_Label As String
Get
Dim label As String = ""

If Not UserGetLabelDsc("StartDateTime", label) Then
	label = EnsembleViewModel.GetTextString("StartDateTime", "Start Date Time")
End If

Return label
End Get
End Property

Public Property StartDateTime_IsChecked As Boolean
Get
Return StartDateTime.HasValue
End Get
Set(value As Boolean)
' The old checkbox state is taken from HasValue before the assignment below changes it.
Dim oldValue = StartDateTime.HasValue

If Not value Then
	' Unticking clears the value through the StartDateTime setter, so that setter's dirty-tracking
	' and notifications run as well.
	StartDateTime = Nothing
Else
	' Ticking stamps today's date with the time cut to midnight. It replaces any existing value,
	' even if the box was already ticked.
	StartDateTime = Date.Now.Date
End If

RaisePropertyChanged("StartDateTime_IsChecked")
' Under hideIfNull, visibility in View mode depends on HasValue, so the view must re-read it after
' the value appears or disappears.
RaisePropertyChanged("StartDateTime_Visible")
' The non-generic PropertyModified overload records the checkbox flip with its previous Boolean
' state.
PropertyModified("StartDateTime_IsChecked", oldValue, True)
End Set
End Property

Public ReadOnly Property StartDateTime_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("StartDateTime")
	Case CheckVisibilityEnum.alwaysHide
		Return False
	Case CheckVisibilityEnum.alwaysShow
		Return True
	Case CheckVisibilityEnum.hideIfNull
		If ViewMode <> ViewModeEnum.View Then 'Always show if in create or update mode
			Return True
		Else
			' For a nullable date, an empty value is tested with HasValue rather than by comparing
			' with Nothing.
			If Not StartDateTime.HasValue Then
				Return False
			Else
				Return True
			End If
		End If
End Select

Return False
End Get
End Property

Public ReadOnly Property StartDateTime_ToolTip As String
Get
Dim s_ToolTip As String = UserDefinedToolTip("StartDateTime")

If s_ToolTip = "" Then
	s_ToolTip = "Enter StartDateTime"
End If

Return s_ToolTip
End Get
End Property
''' <summary>
''' Reads and writes follow the same ItemModel-first pattern as Duration, with Nothing as the
''' fallback when neither source exists.
''' </summary>
<VSEditor("tblDiary", "VenueRoom")>
Public Property VenueRoom As Guid?
Get
If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

If ItemModel IsNot Nothing Then
	Return ItemModel.VenueRoom

ElseIf LKDiaryViewModel IsNot Nothing Then
	Return LKDiaryViewModel.GetValue(Of Guid?)("VenueRoom")
End If

Return Nothing
End Get
Set(value As Guid?)
' The old value is captured before the overwrite so PropertyModified reports the pre-edit key.
Dim oldValue = ItemModel.VenueRoom

If ChangePropertyValue(ItemModel.VenueRoom, value, "VenueRoom") Then
	RaisePropertyChanged("VenueRoom")
End If

ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Guid?)("VenueRoom", oldValue, True)
End Set
End Property

Public ReadOnly Property VenueRoom_Label As String
Get
Dim label As String = ""

If Not UserGetLabelDsc("VenueRoom", label) Then
	label = EnsembleViewModel.GetTextString("VenueRoom", "Venue Room")
End If

Return label
End Get
End Property

Public Property VenueRoom_IsChecked As Boolean
Get
Return VenueRoom.HasValue
End Get
Set(value As Boolean)
Dim oldValue = VenueRoom.HasValue

If Not value Then
	VenueRoom = Nothing
Else
	' With no venue rooms available, only a message is shown. VenueRoom stays Nothing, so the
	' IsChecked getter still reports False when the notifications below make the checkbox re-read
	' it.
	If AvailableVenueRoomLK.Count = 0 Then
		BaseViewModel.DisplayMessage("Select " & VenueRoom_Label, "No 'Venue Rooms' found. Please close this form and define at least one 'Venue Room' in order to select this option")
	Else
		' Ticking selects the first available lookup entry by default, through
		' VenueRoom_VenueRoomLK rather than by writing VenueRoom directly.
		VenueRoom_VenueRoomLK = AvailableVenueRoomLK(0)
		RaisePropertyChanged("VenueRoom_VenueRoomLK")
	End If
End If

' These notifications are raised on every path, including the empty-list path, so the bound
' checkbox and visibility always refresh.
RaisePropertyChanged("VenueRoom_IsChecked")
RaisePropertyChanged("VenueRoom_Visible")
PropertyModified("VenueRoom_IsChecked", oldValue, True)
End Set
End Property

Public ReadOnly Property VenueRoom_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("VenueRoom")
	Case CheckVisibilityEnum.alwaysHide
		Return False
	Case CheckVisibilityEnum.alwaysShow
		Return True
	Case CheckVisibilityEnum.hideIfNull
		If ViewMode <> ViewModeEnum.View Then 'Always show if in create or update mode
			Return True
		Else
			' A nullable key is hidden in View mode only when it has no value. Any Guid, whatever
			' its content, counts as present.
			If Not VenueRoom.HasValue Then
				Return False
			Else
				Return True
			End If
		End If
End Select

Return False
End Get
End Property

Public ReadOnly Property VenueRoom_ToolTip As String
Get
Dim s_ToolTip As String = UserDefinedToolTip("VenueRoom")

If s_ToolTip = "" Then
	s_ToolTip = "Enter VenueRoom"
End If

Return s_ToolTip
End Get
End Property
''' <summary>
''' Same read/write pattern as VenueRoom: the key comes from ItemModel, the lookup row or Nothing,
''' and writes mark everything dirty.
''' </summary>
<VSEditor("tblDiary", "TaskResult")>
Public Property TaskResult As Guid?
Get
If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

If ItemModel IsNot Nothing Then
	Return ItemModel.TaskResult

ElseIf LKDiaryViewModel IsNot Nothing Then
	Return LKDiaryViewModel.GetValue(Of Guid?)("TaskResult")
End If

Return Nothing
End Get
Set(value As Guid?)
Dim oldValue = ItemModel.TaskResult

If ChangePropertyValue(ItemModel.TaskResult, value, "TaskResult") Then
	RaisePropertyChanged("TaskResult")
End If

ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Guid?)("TaskResult", oldValue, True)
End Set
End Property

Public ReadOnly Property TaskResult_Label As String
Get
Dim label As String = ""

If Not UserGetLabelDsc("TaskResult", label) Then
	label = EnsembleViewModel.GetTextString("TaskResult", "Task Result")
End If

Return label
End Get
End Property

Public Property TaskResult_IsChecked As Boolean
Get
Return TaskResult.HasValue
End Get
Set(value As Boolean)
Dim oldValue = TaskResult.HasValue

If Not value Then
	TaskResult = Nothing
Else
	' This mirrors the venue-room checkbox: with an empty list a message is shown and TaskResult
	' stays Nothing. Otherwise the first entry is chosen through TaskResult_TaskResultLK.
	If AvailableTaskResultLK.Count = 0 Then
		BaseViewModel.DisplayMessage("Select " & TaskResult_Label, "No 'Task Results' found. Please close this form and define at least one 'Task Result' in order to select this option")
	Else
		TaskResult_TaskResultLK = AvailableTaskResultLK(0)
		RaisePropertyChanged("TaskResult_TaskResultLK")
	End If
End If

RaisePropertyChanged("TaskResult_IsChecked")
RaisePropertyChanged("TaskResult_Visible")
PropertyModified("TaskResult_IsChecked", oldValue, True)
End Set
End Property

Public ReadOnly Property TaskResult_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("TaskResult")
	Case CheckVisibilityEnum.alwaysHide
		Return False
	Case CheckVisibilityEnum.alwaysShow
		Return True
	Case CheckVisibilityEnum.hideIfNull
		If ViewMode <> ViewModeEnum.View Then 'Always show if in create or update mode
			Return True
		Else
			If Not TaskResult.HasValue Then
				Return False
			Else
				Return True
			End If
		End If
End Select

Return False
End Get
End Property

Public ReadOnly Property TaskResult_ToolTip As String
Get
Dim s_ToolTip As String = UserDefinedToolTip("TaskResult")

If s_ToolTip = "" Then
	s_ToolTip = "Enter TaskResult"
End If

Return s_ToolTip
End Get
End Property
''' <summary>
''' Falls back to False rather than Nothing when neither ItemModel nor the lookup row is present.
''' </summary>
<VSEditor("tblDiary", "AllDayEvent")>
Public Property AllDayEvent As Boolean
Get
If Bootstrapper.isDesignMode Then Return False

If ItemModel IsNot Nothing Then
	Return ItemModel.AllDayEvent

ElseIf LKDiaryViewModel IsNot Nothing Then
	Return LKDiaryViewModel.GetValue(Of Boolean)("AllDayEvent")
End If

Return False
End Get
Set(value As Boolean)
Dim oldValue = ItemModel.AllDayEvent

' As with the other setters, only the notification depends on an actual change; the modified flags
' are set on every assignment.
If ChangePropertyValue(ItemModel.AllDayEvent, value, "AllDayEvent") Then
	RaisePropertyChanged("AllDayEvent")
End If

ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("AllDayEvent", oldValue, True)
End Set
End Property

Public ReadOnly Property AllDayEvent_Label As String
Get
Dim label As String = ""

If Not UserGetLabelDsc("AllDayEvent", label) Then
	label = EnsembleViewModel.GetTextString("AllDayEvent", "All Day Event")
End If

Return label
End Get
End Property

Public ReadOnly Property AllDayEvent_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("AllDayEvent")
	Case CheckVisibilityEnum.alwaysHide
		Return False
	Case CheckVisibilityEnum.alwaysShow
		Return True
	Case CheckVisibilityEnum.hideIfNull
		' Under hideIfNull, both branches return True, so this field is hidden only by alwaysHide
		' or by a check result not listed here.
		If ViewMode = ViewModeEnum.Create OrElse ViewMode = ViewModeEnum.Update Then 'Always show if in create or update mode
			Return True
		Else
			Return True
		End If
End Select

Return False
End Get
End Property

Public ReadOnly Property AllDayEvent_ToolTip As String
Get
Dim s_ToolTip As String = UserDefinedToolTip("AllDayEvent")

If s_ToolTip = "" Then
	s_ToolTip = "Enter AllDayEvent"
End If

Return s_ToolTip
End Get
End Property
<VSEditor("tblDiary", "Reminder")>
Public Property Reminder As Boolean
Get
If Bootstrapper.isDesignMode Then Return False

If ItemModel IsNot Nothing Then
	Return ItemModel.Reminder

ElseIf LKDiaryViewModel IsNot Nothing Then
	Return LKDiaryViewModel.GetValue(Of Boolean)("Reminder")
End If

Return False
End Get
Set(value As Boolean)
Dim oldValue = ItemModel.Reminder

' The Boolean is stored directly on ItemModel. It has no IsChecked companion because it cannot be
' empty.
If ChangePropertyValue(ItemModel.Reminder, value, "Reminder") Then
	RaisePropertyChanged("Reminder")
End If

ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Boolean)("Reminder", oldValue, True)
End Set
End Property

Public ReadOnly Property Reminder_Label As String
Get
Dim label As String = ""

If Not UserGetLabelDsc("Reminder", label) Then
	label = EnsembleViewModel.GetTextString("Reminder", "Reminder")
End If

Return label
End Get
End Property

Public ReadOnly Property Reminder_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("Reminder")
	Case CheckVisibilityEnum.alwaysHide
		Return False
	Case CheckVisibilityEnum.alwaysShow
		Return True
	Case CheckVisibilityEnum.hideIfNull
		' Under hideIfNull this field is shown in every view mode, like AllDayEvent.
		If ViewMode = ViewModeEnum.Create OrElse ViewMode = ViewModeEnum.Update Then 'Always show if in create or update mode
			Return True
		Else
			Return True
		End If
End Select

Return False
End Get
End Property

Public ReadOnly Property Reminder_ToolTip As String
Get
Dim s_ToolTip As String = UserDefinedToolTip("Reminder")

If s_ToolTip = "" Then
	s_ToolTip = "Enter Reminder"
End If

Return s_ToolTip
End Get
End Property
<VSEditor("tblDiary", "ReminderMinutesBeforeStart")>
Public Property ReminderMinutesBeforeStart As Integer
Get
If Bootstrapper.isDesignMode Then Return 1

If ItemModel IsNot Nothing Then
	' Reads follow the same ItemModel-first fallback, ending at 0 when there is no source.
	Return ItemModel.ReminderMinutesBeforeStart

ElseIf LKDiaryViewModel IsNot Nothing Then
	Return LKDiaryViewModel.GetValue(Of Integer)("ReminderMinutesBeforeStart")
End If

Return 0
End Get
Set(value As Integer)
Dim oldValue = ItemModel.ReminderMinutesBeforeStart

If ChangePropertyValue(ItemModel.ReminderMinutesBeforeStart, value, "ReminderMinutesBeforeStart") Then
	RaisePropertyChanged("ReminderMinutesBeforeStart")
End If

ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Integer)("ReminderMinutesBeforeStart", oldValue, True)
End Set
End Property

Public ReadOnly Property ReminderMinutesBeforeStart_Label As String
Get
Dim label As String = ""

If Not UserGetLabelDsc("ReminderMinutesBeforeStart", label) Then
	label = EnsembleViewModel.GetTextString("ReminderMinutesBeforeStart", "Reminder Minutes Before Start")
End If

Return label
End Get
End Property

Public ReadOnly Property ReminderMinutesBeforeStart_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("ReminderMinutesBeforeStart")
	Case CheckVisibilityEnum.alwaysHide
		Return False
	Case CheckVisibilityEnum.alwaysShow
		Return True
	Case CheckVisibilityEnum.hideIfNull
		If ViewMode <> ViewModeEnum.View Then 'Always show if in create or update mode
			Return True
		Else
			' The 0 comparison applies here too: with hideIfNull in View mode, a lead time of 0
			' minutes hides the field, while 15 shows it.
			If ReminderMinutesBeforeStart = Nothing Then
				Return False
			Else
				Return True
			End If
		End If
End Select

Return False
End Get
End Property

Public ReadOnly Property ReminderMinutesBeforeStart_ToolTip As String
Get
Dim s_ToolTip As String = UserDefinedToolTip("ReminderMinutesBeforeStart")

If s_ToolTip = "" Then
	s_ToolTip = "Enter ReminderMinutesBeforeStart"
End If

Return s_ToolTip
End Get
End Property

Public ReadOnly Property PayClaimProcessed_Formatted As String
Get
Dim formattedValue As String = ""

If Not UserGetFormattedValue("PayClaimProcessed", formattedValue) Then
	' This uses the same culture-dependent dd-MMM-yy format as StartDateTime_Formatted, with an
	' empty string when no date is set.
	If PayClaimProcessed.HasValue Then formattedValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PayClaimProcessed)
End If

Return formattedValue
End Get
End Property
<VSEditor("tblDiary", "PayClaimProcessed")>
Public Property PayClaimProcessed As Date?
Get
If Bootstrapper.isDesignMode Then Return "01-Jan-2000"

If ItemModel IsNot Nothing Then
	Return ItemModel.PayClaimProcessed

ElseIf LKDiaryViewModel IsNot Nothing Then
	Return LKDiaryViewModel.GetValue(Of Date?)("PayClaimProcessed")
End If

Return Nothing
End Get
Set(value As Date?)
Dim oldValue = ItemModel.PayClaimProcessed

If ChangePropertyValue(ItemModel.PayClaimProcessed, value, "PayClaimProcessed") Then
	RaisePropertyChanged("PayClaimProcessed")
	' The formatted string is notified together with the date so bound text refreshes whenever the
	' date actually changes.
	RaisePropertyChanged("PayClaimProcessed_Formatted")
End If

ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Date?)("PayClaimProcessed", oldValue, True)
End Set
End Property

Public ReadOnly Property PayClaimProcessed_Label As String
Get
Dim label As String = ""

If Not UserGetLabelDsc("PayClaimProcessed", label) Then
	label = EnsembleViewModel.GetTextString("PayClaimProcessed", "Pay Claim Processed")
End If

Return label
End Get
End Property

Public Property PayClaimProcessed_IsChecked As Boolean
Get
Return PayClaimProcessed.HasValue
End Get
Set(value As Boolean)
Dim oldValue = PayClaimProcessed.HasValue

If Not value Then
	PayClaimProcessed = Nothing
Else
	' Ticking stamps today's date at midnight and overwrites any earlier processed date. Unticking
	' clears it through the PayClaimProcessed setter.
	PayClaimProcessed = Date.Now.Date
End If

RaisePropertyChanged("PayClaimProcessed_IsChecked")
RaisePropertyChanged("PayClaimProcessed_Visible")
PropertyModified("PayClaimProcessed_IsChecked", oldValue, True)
End Set
End Property

Public ReadOnly Property PayClaimProcessed_Visible As Boolean
Get
Select Case UserCodeCheckVisibility("PayClaimProcessed")
	Case CheckVisibilityEnum.alwaysHide
		Return False
	Case CheckVisibilityEnum.alwaysShow
		Return True
	Case CheckVisibilityEnum.hideIfNull
		If ViewMode <> ViewModeEnum.View Then 'Always show if in create or update mode
			Return True
		Else
			' In View mode with hideIfNull, an unprocessed claim (no date) is hidden.
			If Not PayClaimProcessed.HasValue Then
				Return False
			Else
				Return True
			End If
		End If
End Select

Return False
End Get
End Property

Public ReadOnly Property PayClaimProcessed_ToolTip As String
Get
Dim s_ToolTip As String = UserDefinedToolTip("PayClaimProcessed")

If s_ToolTip = "" Then
	s_ToolTip = "Enter PayClaimProcessed"
End If

Return s_ToolTip
End Get
End Property
<VSEditor("tblDiary", "RegisterKey")>
Public Property RegisterKey As Guid?
Get
If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

If ItemModel IsNot Nothing Then
	Return ItemModel.RegisterKey

ElseIf LKDiaryViewModel IsNot Nothing Then
	Return LKDiaryViewModel.GetValue(Of Guid?)("RegisterKey")
End If

Return Nothing
End Get
Set(value As Guid?)
' The previous key is captured before ChangePropertyValue writes the new one, so PropertyModified
' can report the change.
Dim oldValue = ItemModel.RegisterKey

If ChangePropertyValue(ItemModel.RegisterKey, value, "RegisterKey") Then
	RaisePropertyChanged("RegisterKey")
End If

ItemModel.MarkAsModified()
If Attached Then ParentCollection.Modified = True
Modified = True
PropertyModified(Of Guid?)("RegisterKey", oldValue, True)
End Set
End Property

Public ReadOnly Property RegisterKey_Label As String
Get
Dim label As String = ""

If Not UserGetLabelDsc("RegisterKey", label) Then
	label = EnsembleViewModel.GetTextString("RegisterKey", "Register Key")
End If

Return label
End Get
End Property

Public Property RegisterKey_IsChecked As Boolean
Get
Return RegisterKey.HasValue
End Get
Set(value As Boolean)
Dim oldValue = RegisterKey.HasValue

If Not value Then
	RegisterKey = Nothing
Else
	' With no register keys available, only a message is shown and RegisterKey remains Nothing.
	' Otherwise the first lookup entry is assigned through RegisterKey_RegisterKeyLK.
	If AvailableRegisterKeyLK.Count = 0 Then
		BaseViewModel.DisplayMessage("Select " & RegisterKey_Label, "No 'Register Keys' found. Please close this form and define at least one 'Register Key' in order to select this option")
	Else
		RegisterKey_RegisterKeyLK = AvailableRegisterKeyLK(0)
		RaisePropertyChanged("RegisterKey_RegisterKeyLK")
	End If
End If

RaisePropertyChanged("RegisterKey_IsChecked")
' RegisterKey_Visible is notified here, so the view re-evaluates the field's visibility after the
' checkbox changes.
RaisePropertyChanged("RegisterKey_Visible")
PropertyModified("RegisterKey_IsChecked", oldValue, True)
End Set
End Property
#End Region
End Class
