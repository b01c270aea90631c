' Wraps one follower/following model row for display and editing in a list, exposing each model
' field through a bound property plus companion Label, Visible and ToolTip properties. The typed
' ItemModel is the only storage: every getter reads from it and every setter writes back into it,
' and with no model, getters return Nothing and setters do nothing. A setter that reaches the
' model always marks the model, this item and, when attached, the parent collection as modified,
' then reports the old value through PropertyModified, even if ChangePropertyValue found no
' change. Labels, tooltips, formatting and visibility first ask user-code hooks and fall back to
' built-in defaults.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models

Partial Public Class ZendevioFollow_SelectFollowersAndFollowingByZendevioIDViewModel
Inherits Tortenix.Core.ViewModels.ListItemBaseViewModel

''' <summary>
''' Typed view over the base class's ItemModelBase; reading it casts, so ItemModelBase must hold
''' this model type or Nothing, or the cast throws.
''' </summary>
Public Overloads Property ItemModel As Zendevio.Models.ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel
	Get		
		Return CType(ItemModelBase, Zendevio.Models.ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel)
	End Get
	Set(value As Zendevio.Models.ZendevioFollow_SelectFollowersAndFollowingByZendevioIDModel)
		ItemModelBase = value
	End Set
End Property

<VSEditor("", "FollowerName", MaxLength:=100)>
Public Property FollowerName() As String
	Get
		' Designer placeholder, so layouts show sample text without a loaded model.
		If (Bootstrapper.IsDesignMode) Then Return "(FollowerName Value)"
		If (ItemModel Is Nothing) Then Return Nothing		
		Return ItemModel.FollowerName
	End Get
	Set(value As String)
		' A Nothing value is ignored, so this field cannot be cleared to Nothing through here,
		' while an empty string is still written.
		If (value Is Nothing OrElse ItemModel Is Nothing) Then Exit Property
		Dim oldValue As String = ItemModel.FollowerName
		' Change notifications fire only when ChangePropertyValue reports a change; the Visible
		' companion is refreshed too because its result depends on this value being empty.
		If Me.ChangePropertyValue(ItemModel.FollowerName, value, "FollowerName") Then
			RaisePropertyChanged("FollowerName")
			RaisePropertyChanged("FollowerName_Visible")
		End If
		' The modified-state steps run on every set that gets past the guard, including a set to
		' the same value.
		ItemModel.MarkAsModified()
		' ParentCollection is touched only while the item is attached, so a detached item never
		' reaches the collection.
		If Attached = True Then ParentCollection.Modified = True
		Modified = True
		PropertyModified("FollowerName", oldValue, True)
	End Set
End Property

Public ReadOnly Property FollowerName_Label() As String
	Get
		Dim DbDsc As String = ""
		' UserGetLabelDsc fills DbDsc by reference and returns True when user code supplies a
		' label; otherwise the language table is asked, with the English text as its default.
		If (Not UserGetLabelDsc("FollowerName", DbDsc)) Then Return ZendevioLanguage.GetLanguageString("FollowerName", "Follower Name")
		Return DbDsc
	End Get
End Property

Public ReadOnly Property FollowerName_Visible As Boolean
	Get
		' Hidden and Visible overrides win outright; under Automatic the field is hidden only in
		' View mode when empty, e.g. FollowerName "" in View gives False but True in any other
		' mode. A Nothing string also compares equal to "" in Visual Basic. Any other enum value
		' falls through to False.
		Select Case UserCodeCheckVisibility("FollowerName")
		Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
			Return False
		Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
			Return True
		Case TortenixCoreEnums.CheckVisibilityEnum.UserAutomatic
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
				If (FollowerName = "") Then Return False
			End If
			Return True
		End Select
		Return False
	End Get
End Property

Public ReadOnly Property FollowerName_ToolTip As String
	Get
		Dim ToolTip As String = UserDefinedToolTip("FollowerName")
		' An empty user tooltip falls back to a fixed prompt naming the field.
		If (ToolTip = "") Then ToolTip = "Enter FollowerName"
		Return ToolTip
	End Get
End Property

<VSEditor("", "FollowingZendevioGroup")>
Public Property FollowingZendevioGroup() As Guid?
	Get
		' Fixed designer placeholder value.
		If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		If (ItemModel Is Nothing) Then Return Nothing
		If (ItemModel.FollowingZendevioGroup.HasValue = False) Then Return Nothing
		Return ItemModel.FollowingZendevioGroup
	End Get
	Set(value As Guid?)
		' Unlike FollowerName, Nothing is accepted here and clears the stored group.
		If (ItemModel Is Nothing) Then Exit Property
		Dim oldValue As Guid? = ItemModel.FollowingZendevioGroup
		If Me.ChangePropertyValue(ItemModel.FollowingZendevioGroup, value, "FollowingZendevioGroup") Then
			RaisePropertyChanged("FollowingZendevioGroup")
			RaisePropertyChanged("FollowingZendevioGroup_Visible")
		End If
		ItemModel.MarkAsModified()
		If Attached = True Then ParentCollection.Modified = True
		Modified = True
		PropertyModified("FollowingZendevioGroup", oldValue, True)
	End Set
End Property

Public ReadOnly Property FollowingZendevioGroup_Label() As String
	Get
		Dim DbDsc As String = ""
		If (Not UserGetLabelDsc("FollowingZendevioGroup", DbDsc)) Then Return ZendevioLanguage.GetLanguageString("FollowingZendevioGroup", "Following Zendevio Group")
		Return DbDsc
	End Get
End Property

''' <summary>
''' Lets a check box bind to whether the group is set.
''' </summary>
Public Property FollowingZendevioGroup_IsChecked() As Boolean
	Get
		' This has no storage of its own. It reports whether FollowingZendevioGroup currently
		' holds a value.
		Return FollowingZendevioGroup.HasValue
	End Get
	Set(value As Boolean)
		' Only False changes data: it clears FollowingZendevioGroup through its own setter, which
		' raises that field's notifications and marks everything modified. True leaves the group
		' as it is.
		Dim oldValue As Boolean = FollowingZendevioGroup.HasValue
		if (value = False) Then
			FollowingZendevioGroup = Nothing
		Else
		End If
		RaisePropertyChanged("FollowingZendevioGroup_IsChecked")
		RaisePropertyChanged("FollowingZendevioGroup_Visible")
		' The recorded old value is the earlier HasValue, not the Guid itself.
		PropertyModified("FollowingZendevioGroup_IsChecked", oldValue, True)
	End Set
End Property

Public ReadOnly Property FollowingZendevioGroup_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("FollowingZendevioGroup")
		Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
			Return False
		Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
			Return True
		Case TortenixCoreEnums.CheckVisibilityEnum.UserAutomatic
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
				' An unset group is hidden only in View mode under Automatic.
				If (FollowingZendevioGroup.HasValue = False) Then Return False
			End If
			Return True
		End Select
		Return False
	End Get
End Property

Public ReadOnly Property FollowingZendevioGroup_ToolTip As String
	Get
		Dim ToolTip As String = UserDefinedToolTip("FollowingZendevioGroup")
		If (ToolTip = "") Then ToolTip = "Enter FollowingZendevioGroup"
		Return ToolTip
	End Get
End Property

<VSEditor("", "FollowingZendevioID")>
Public Property FollowingZendevioID() As Guid?
	Get
		If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		If (ItemModel Is Nothing) Then Return Nothing
		If (ItemModel.FollowingZendevioID.HasValue = False) Then Return Nothing
		Return ItemModel.FollowingZendevioID
	End Get
	Set(value As Guid?)
		' Nothing is accepted and clears the stored ID.
		If (ItemModel Is Nothing) Then Exit Property
		Dim oldValue As Guid? = ItemModel.FollowingZendevioID
		If Me.ChangePropertyValue(ItemModel.FollowingZendevioID, value, "FollowingZendevioID") Then
			RaisePropertyChanged("FollowingZendevioID")
			RaisePropertyChanged("FollowingZendevioID_Visible")
		End If
		ItemModel.MarkAsModified()
		If Attached = True Then ParentCollection.Modified = True
		Modified = True
		PropertyModified("FollowingZendevioID", oldValue, True)
	End Set
End Property

Public ReadOnly Property FollowingZendevioID_Label() As String
	Get
		Dim DbDsc As String = ""
		If (Not UserGetLabelDsc("FollowingZendevioID", DbDsc)) Then Return ZendevioLanguage.GetLanguageString("FollowingZendevioID", "Following Zendevio ID")
		Return DbDsc
	End Get
End Property

Public Property FollowingZendevioID_IsChecked() As Boolean
	Get
		' This has no storage of its own. It reports whether FollowingZendevioID currently holds a
		' value.
		Return FollowingZendevioID.HasValue
	End Get
	Set(value As Boolean)
		' Same behaviour as the group check box: False clears FollowingZendevioID, while True
		' leaves it as it is.
		Dim oldValue As Boolean = FollowingZendevioID.HasValue
		if (value = False) Then
			FollowingZendevioID = Nothing
		Else
		End If
		RaisePropertyChanged("FollowingZendevioID_IsChecked")
		RaisePropertyChanged("FollowingZendevioID_Visible")
		' Reports the earlier HasValue as the old value.
		PropertyModified("FollowingZendevioID_IsChecked", oldValue, True)
	End Set
End Property

Public ReadOnly Property FollowingZendevioID_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("FollowingZendevioID")
		Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
			Return False
		Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
			Return True
		Case TortenixCoreEnums.CheckVisibilityEnum.UserAutomatic
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
				' An unset ID is hidden only in View mode under Automatic.
				If (FollowingZendevioID.HasValue = False) Then Return False
			End If
			Return True
		End Select
		Return False
	End Get
End Property

Public ReadOnly Property FollowingZendevioID_ToolTip As String
	Get
		Dim ToolTip As String = UserDefinedToolTip("FollowingZendevioID")
		If (ToolTip = "") Then ToolTip = "Enter FollowingZendevioID"
		Return ToolTip
	End Get
End Property

<VSEditor("", "IsFollowing")>
Public Property IsFollowing() As Integer
	Get
		' Designer placeholder.
		If (Bootstrapper.IsDesignMode) Then Return 1
		' For an Integer, Nothing converts to 0.
		If (ItemModel Is Nothing) Then Return Nothing		
		Return ItemModel.IsFollowing
	End Get
	Set(value As Integer)
		If (ItemModel Is Nothing) Then Exit Property
		Dim oldValue As Integer = ItemModel.IsFollowing
		' Only IsFollowing itself is announced on change; IsFollowing_Visible gets no notification
		' from this setter.
		If Me.ChangePropertyValue(ItemModel.IsFollowing, value, "IsFollowing") Then
			RaisePropertyChanged("IsFollowing")
		End If
		ItemModel.MarkAsModified()
		If Attached = True Then ParentCollection.Modified = True
		Modified = True
		PropertyModified("IsFollowing", oldValue, True)
	End Set
End Property

Public ReadOnly Property IsFollowing_Label() As String
	Get
		Dim DbDsc As String = ""
		If (Not UserGetLabelDsc("IsFollowing", DbDsc)) Then Return ZendevioLanguage.GetLanguageString("IsFollowing", "Is Following")
		Return DbDsc
	End Get
End Property

Public ReadOnly Property IsFollowing_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("IsFollowing")
		Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
			Return False
		Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
			Return True
		Case TortenixCoreEnums.CheckVisibilityEnum.UserAutomatic
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
				' For an Integer, Nothing compares as 0, so in View mode a value of 0 hides the
				' field while 1 keeps it shown.
				If (IsFollowing = Nothing) Then Return False
			End If
			Return True
		End Select
		Return False
	End Get
End Property

Public ReadOnly Property IsFollowing_ToolTip As String
	Get
		Dim ToolTip As String = UserDefinedToolTip("IsFollowing")
		If (ToolTip = "") Then ToolTip = "Enter IsFollowing"
		Return ToolTip
	End Get
End Property

<VSEditor("", "ZendevioFollow")>
Public Property ZendevioFollow() As Guid
	Get
		If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		' For a Guid, Nothing yields the default Guid value.
		If (ItemModel Is Nothing) Then Return Nothing		
		Return ItemModel.ZendevioFollow
	End Get
	Set(value As Guid)
		If (ItemModel Is Nothing) Then Exit Property
		Dim oldValue As Guid = ItemModel.ZendevioFollow
		' Only ZendevioFollow is announced; its visibility under Automatic does not depend on the
		' value.
		If Me.ChangePropertyValue(ItemModel.ZendevioFollow, value, "ZendevioFollow") Then
			RaisePropertyChanged("ZendevioFollow")
		End If
		ItemModel.MarkAsModified()
		If Attached = True Then ParentCollection.Modified = True
		Modified = True
		PropertyModified("ZendevioFollow", oldValue, True)
	End Set
End Property

Public ReadOnly Property ZendevioFollow_Label() As String
	Get
		Dim DbDsc As String = ""
		If (Not UserGetLabelDsc("ZendevioFollow", DbDsc)) Then Return ZendevioLanguage.GetLanguageString("ZendevioFollow", "Zendevio Follow")
		Return DbDsc
	End Get
End Property

Public ReadOnly Property ZendevioFollow_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("ZendevioFollow")
		Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
			Return False
		Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
			Return True
		Case TortenixCoreEnums.CheckVisibilityEnum.UserAutomatic
			' Under Automatic this key field stays visible in every view mode, whatever its value.
			Dim currentViewMode = Me.ViewMode
			Return True
		End Select
		Return False
	End Get
End Property

Public ReadOnly Property ZendevioFollow_ToolTip As String
	Get
		Dim ToolTip As String = UserDefinedToolTip("ZendevioFollow")
		' Default prompt when user code gives no tooltip.
		If (ToolTip = "") Then ToolTip = "Enter ZendevioFollow"
		Return ToolTip
	End Get
End Property

<VSEditor("", "ZendevioID")>
Public Property ZendevioID() As Guid
	Get
		If (Bootstrapper.IsDesignMode) Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		' For a Guid, Nothing yields the default Guid value.
		If (ItemModel Is Nothing) Then Return Nothing		
		Return ItemModel.ZendevioID
	End Get
	Set(value As Guid)
		If (ItemModel Is Nothing) Then Exit Property
		Dim oldValue As Guid = ItemModel.ZendevioID
		' Same write-through and modified-state sequence as the other setters.
		If Me.ChangePropertyValue(ItemModel.ZendevioID, value, "ZendevioID") Then
			RaisePropertyChanged("ZendevioID")
		End If
		ItemModel.MarkAsModified()
		If Attached = True Then ParentCollection.Modified = True
		Modified = True
		PropertyModified("ZendevioID", oldValue, True)
	End Set
End Property

Public ReadOnly Property ZendevioID_Label() As String
	Get
		Dim DbDsc As String = ""
		If (Not UserGetLabelDsc("ZendevioID", DbDsc)) Then Return ZendevioLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
		Return DbDsc
	End Get
End Property

Public ReadOnly Property ZendevioID_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("ZendevioID")
		Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
			Return False
		Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
			Return True
		Case TortenixCoreEnums.CheckVisibilityEnum.UserAutomatic
			' Under Automatic this field stays visible in every view mode.
			Dim currentViewMode = Me.ViewMode
			Return True
		End Select
		Return False
	End Get
End Property

Public ReadOnly Property ZendevioID_ToolTip As String
	Get
		Dim ToolTip As String = UserDefinedToolTip("ZendevioID")
		' Default prompt when user code gives no tooltip.
		If (ToolTip = "") Then ToolTip = "Enter ZendevioID"
		Return ToolTip
	End Get
End Property

Public ReadOnly Property Since_Formatted As String
	Get
		Dim Value = ""
		' User code can supply the text through Value by reference; otherwise Since is formatted
		' as two-digit day, abbreviated month name and two-digit year, using the current UI
		' culture's month names.
		If UserGetFormattedValue("Since", Value) = False Then Value = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Since)
		Return Value
	End Get
End Property

<VSEditor("", "Since")>
Public Property Since() As DateTime
	Get
		' Designer placeholder date; CDate parses the text using the current culture.
		If (Bootstrapper.IsDesignMode) Then Return CDate("01-Jan-2000")
		' For a DateTime, Nothing yields the default DateTime value.
		If (ItemModel Is Nothing) Then Return Nothing		
		Return ItemModel.Since
	End Get
	Set(value As DateTime)
		If (ItemModel Is Nothing) Then Exit Property
		Dim oldValue As DateTime = ItemModel.Since
		If Me.ChangePropertyValue(ItemModel.Since, value, "Since") Then
			RaisePropertyChanged("Since")
			' Since_Formatted derives from Since, so bindings to it are refreshed as well.
			RaisePropertyChanged("Since_Formatted")
		End If
		ItemModel.MarkAsModified()
		If Attached = True Then ParentCollection.Modified = True
		Modified = True
		PropertyModified("Since", oldValue, True)
	End Set
End Property

Public ReadOnly Property Since_Label() As String
	Get
		Dim DbDsc As String = ""
		If (Not UserGetLabelDsc("Since", DbDsc)) Then Return ZendevioLanguage.GetLanguageString("Since", "Since")
		Return DbDsc
	End Get
End Property

Public ReadOnly Property Since_Visible As Boolean
	Get
		Select Case UserCodeCheckVisibility("Since")
		Case TortenixCoreEnums.CheckVisibilityEnum.UserHidden
			Return False
		Case TortenixCoreEnums.CheckVisibilityEnum.UserVisible
			Return True
		Case TortenixCoreEnums.CheckVisibilityEnum.UserAutomatic
			If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
				' Nothing compares as the default DateTime here, so an unset date is hidden in
				' View mode under Automatic.
				If (Since = Nothing) Then Return False
			End If
			Return True
		End Select
		Return False
	End Get
End Property

Public ReadOnly Property Since_ToolTip As String
	Get
		Dim ToolTip As String = UserDefinedToolTip("Since")
		If (ToolTip = "") Then ToolTip = "Enter Since"
		' Default prompt when user code gives no tooltip.
		Return ToolTip
	End Get
End Property

Public ReadOnly Property ParentUpdateableViewModel() As Tortenix.Core.ViewModels.IUpdateableViewModel
	Get
		' A standalone item with no collection has no parent; otherwise the collection's parent is
		' passed through.
		If ParentCollection Is Nothing Then Return Nothing
		Return ParentCollection.ParentUpdateableViewModel
	End Get
End Property

Public ReadOnly Property ParentContainerViewModel() As Tortenix.Core.ViewModels.IContainerViewModel
	Get
		' As with the updateable parent, the container comes from the owning collection, or
		' Nothing when there is none.
		If ParentCollection Is Nothing Then Return Nothing
		Return ParentCollection.ParentContainerViewModel
	End Get
End Property

End Class
