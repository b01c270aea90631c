' Exposes the leave-request, application and delegate-count fields of an event delegate record to
' bound views. Each value property has companion _Label, _Visible and _ToolTip properties; the two
' nullable leave fields also have _IsChecked, and the application date also has _Formatted. Reads
' use ItemModel when it exists and otherwise LKEventDelegateViewModel, looked up by column name.
' Writes, except a Nothing string, which is ignored, go to ItemModel, then set the modified flags
' and report the old value through PropertyModified. Label, visibility, tooltip and formatted text
' each ask a user hook first and use built-in defaults only when the hook declines.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports Tortenix.Core
Imports System.Threading
Imports Tortenix.DataProxy.Common

Partial Public Class EventDelegateViewModel
	Inherits PupilActivityViewModel

#Region " Implementation of Properties "

#Region " LeaveRequestDate "

	''' <summary>
	''' Nullable date: a missing value stays Nothing rather than becoming a default date, and both
	''' LeaveRequestDate_IsChecked and the View-mode visibility test rely on that.
	''' </summary>
	<VSEditor("tblEventDelegate", "LeaveRequestDate")> _
	Public Property LeaveRequestDate() As Nullable(Of DateTime)
		Get
			' Designer previews get a fixed date, so layouts render without a loaded record.
			If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

			If Not (Me.ItemModel Is Nothing) Then
				' Once ItemModel exists, its value is final even when empty; the lookup view model
				' is read only when ItemModel is Nothing.
				If Me.ItemModel.LeaveRequestDate.HasValue Then
					Return Me.ItemModel.LeaveRequestDate
				Else
					Return Nothing
				End If
			End If

			' The fallback reads by column name, so this string must match the field name exactly.
			' With neither source present the property yields Nothing.
			If Not (Me.LKEventDelegateViewModel Is Nothing) Then Return Me.LKEventDelegateViewModel.GetValue(Of Nullable(Of DateTime))("LeaveRequestDate")
			Return Nothing
		End Get
		Set(ByVal value As Nullable(Of DateTime))
			' The old value is taken before ChangePropertyValue writes through ItemModel, so
			' PropertyModified below receives the value from before the change.
			Dim oldValue As Nullable(Of DateTime) = ItemModel.LeaveRequestDate
			' Notifications fire only when ChangePropertyValue reports a real change. The
			' _Formatted name is raised as well so that bound display text refreshes with the
			' date.
			If ChangePropertyValue(ItemModel.LeaveRequestDate, value, "LeaveRequestDate") Then
				RaisePropertyChanged("LeaveRequestDate")
				RaisePropertyChanged("LeaveRequestDate_Formatted")
			End If
			' The steps from here run even when the value did not change. Assigning the same date
			' again still calls MarkAsModified, sets Modified and calls PropertyModified.
			ItemModel.MarkAsModified()

			' Only an attached item passes the modified flag up to ParentCollection; a detached
			' item flags only itself.
			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("LeaveRequestDate", oldValue, True)
		End Set
	End Property

	''' <summary>
	''' UserGetLabelDsc fills result and returns True when a custom label exists. Otherwise
	''' GetTextString looks up the field key and falls back to the readable default text.
	''' </summary>
	Public ReadOnly Property LeaveRequestDate_Label() As String
		Get
			Dim result = ""
			If Not UserGetLabelDsc("LeaveRequestDate", result) Then
				result = EnsembleViewModel.GetTextString("LeaveRequestDate", "Leave Request Date")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Checkbox view of the optional date: the box is checked whenever a date is present.
	''' </summary>
	Public Property LeaveRequestDate_IsChecked() As Boolean
		Get
			Return LeaveRequestDate IsNot Nothing
		End Get
		Set(ByVal value As Boolean)
			' Records, as a Boolean, whether a date existed before the toggle, for the
			' PropertyModified call at the end.
			Dim oldValue = LeaveRequestDate.HasValue
			If Not value Then
				' Unchecking clears the date through the LeaveRequestDate setter. That setter
				' still marks the record modified even if the date was already empty.
				LeaveRequestDate = Nothing
			Else
				' Checking stamps today's date with the time part removed and replaces any date
				' already set. The LeaveRequestDate setter's own notifications and
				' PropertyModified call run before this property's.
				LeaveRequestDate = Date.Now.Date
			End If
			RaisePropertyChanged("LeaveRequestDate_IsChecked")
			' Visibility is raised again because, in View mode, it depends on whether a date is
			' present.
			RaisePropertyChanged("LeaveRequestDate_Visible")
			PropertyModified("LeaveRequestDate_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LeaveRequestDate_Visible() As Boolean
		Get
			' UserCodeCheckVisibility decides first. Only UseDefaultLogic reaches the built-in
			' rule, and any other unlisted result hides the field.
			Select Case UserCodeCheckVisibility("LeaveRequestDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
					' Default rule: in View mode an empty date is hidden; in every other view mode
					' the field shows whatever its value.
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If LeaveRequestDate Is Nothing Then
							Return False
						End If
						Return True
					End If
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property LeaveRequestDate_ToolTip() As String
		Get
			' UserDefinedToolTip wins unless it returns an empty string. VB's = also treats
			' Nothing as equal to "", so Nothing falls through too, and the generic prompt is
			' used.
			Dim result = Me.UserDefinedToolTip("LeaveRequestDate")
			If result = "" Then
				result = "Enter LeaveRequestDate"
			End If
			Return result
		End Get
	End Property

#End Region

#Region " LeaveRequestInfo "

	''' <summary>
	''' Free-text field; the attribute records a 1000-character limit against its tblEventDelegate
	''' column.
	''' </summary>
	<VSEditor("tblEventDelegate", "LeaveRequestInfo", MaxLength:=1000)> _
	Public Property LeaveRequestInfo() As String
		Get
			If Bootstrapper.isDesignMode Then Return "(LeaveRequestInfo Value)"

			' The model's string is returned as it is, so the result may be Nothing or empty.
			If Not (Me.ItemModel Is Nothing) Then Return Me.ItemModel.LeaveRequestInfo
			If Not (Me.LKEventDelegateViewModel Is Nothing) Then Return Me.LKEventDelegateViewModel.GetValue(Of String)("LeaveRequestInfo")
			Return Nothing
		End Get
		Set(ByVal value As String)

			' A Nothing assignment is ignored entirely: nothing is written, no notification is
			' raised and no modified flag is set. An empty string is accepted and stored.
			If value Is Nothing Then Exit Property
			Dim oldValue = ItemModel.LeaveRequestInfo
			' Only the value property is raised here, because no formatted companion exists for
			' this field.
			If ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo") Then _
			  RaisePropertyChanged("LeaveRequestInfo")
			ItemModel.MarkAsModified()

			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("LeaveRequestInfo", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LeaveRequestInfo_Label() As String
		Get
			Dim result = ""
			If Not UserGetLabelDsc("LeaveRequestInfo", result) Then
				result = EnsembleViewModel.GetTextString("LeaveRequestInfo", "Leave Request Info")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property LeaveRequestInfo_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveRequestInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' VB's string = treats Nothing and "" alike, so in View mode both a
						' missing text and an empty text hide the field.
						If LeaveRequestInfo = "" Then
							Return False
						End If
						Return True
					End If
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property LeaveRequestInfo_ToolTip() As String
		Get
			Dim result = Me.UserDefinedToolTip("LeaveRequestInfo")
			If result = "" Then
				result = "Enter LeaveRequestInfo"
			End If
			Return result
		End Get
	End Property

#End Region

#Region " LeaveReasonInfo "

	''' <summary>
	''' Reads and writes follow the same rules as LeaveRequestInfo, including the recorded
	''' 1000-character limit.
	''' </summary>
	<VSEditor("tblEventDelegate", "LeaveReasonInfo", MaxLength:=1000)> _
	Public Property LeaveReasonInfo() As String
		Get
			If Bootstrapper.isDesignMode Then Return "(LeaveReasonInfo Value)"

			If Not (Me.ItemModel Is Nothing) Then Return Me.ItemModel.LeaveReasonInfo
			If Not (Me.LKEventDelegateViewModel Is Nothing) Then Return Me.LKEventDelegateViewModel.GetValue(Of String)("LeaveReasonInfo")
			Return Nothing
		End Get
		Set(ByVal value As String)

			' Because the method returns before oldValue is read, a Nothing assignment also leaves
			' PropertyModified uncalled.
			If value Is Nothing Then Exit Property
			Dim oldValue = ItemModel.LeaveReasonInfo
			If ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo") Then _
			  RaisePropertyChanged("LeaveReasonInfo")
			ItemModel.MarkAsModified()

			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("LeaveReasonInfo", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LeaveReasonInfo_Label() As String
		Get
			Dim result = ""
			If Not UserGetLabelDsc("LeaveReasonInfo", result) Then
				result = EnsembleViewModel.GetTextString("LeaveReasonInfo", "Leave Reason Info")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property LeaveReasonInfo_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveReasonInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Same test as LeaveRequestInfo: Nothing and empty text both count as
						' blank in View mode.
						If LeaveReasonInfo = "" Then
							Return False
						End If
						Return True
					End If
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property LeaveReasonInfo_ToolTip() As String
		Get
			Dim result = Me.UserDefinedToolTip("LeaveReasonInfo")
			If result = "" Then
				result = "Enter LeaveReasonInfo"
			End If
			Return result
		End Get
	End Property

#End Region

#Region " LeaveReason "

	''' <summary>
	''' Nullable Guid reference; no value means no reason is selected.
	''' </summary>
	<VSEditor("tblEventDelegate", "LeaveReason")> _
	Public Property LeaveReason() As Nullable(Of Guid)
		Get
			' Designer previews get a fixed placeholder Guid.
			If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			If Not (Me.ItemModel Is Nothing) Then
				If Me.ItemModel.LeaveReason.HasValue Then
					Return Me.ItemModel.LeaveReason
				Else
					Return Nothing
				End If
			End If

			If Not (Me.LKEventDelegateViewModel Is Nothing) Then Return Me.LKEventDelegateViewModel.GetValue(Of Nullable(Of Guid))("LeaveReason")
			Return Nothing
		End Get
		Set(ByVal value As Nullable(Of Guid))
			' Unlike the string setters, Nothing is a valid assignment here and clears the
			' reference. It still marks the record modified.
			Dim oldValue As Nullable(Of Guid) = ItemModel.LeaveReason
			If ChangePropertyValue(ItemModel.LeaveReason, value, "LeaveReason") Then _
			  RaisePropertyChanged("LeaveReason")
			ItemModel.MarkAsModified()

			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("LeaveReason", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LeaveReason_Label() As String
		Get
			Dim result = ""
			If Not UserGetLabelDsc("LeaveReason", result) Then
				result = EnsembleViewModel.GetTextString("LeaveReason", "Leave Reason")
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Checkbox for the optional reason; the box is checked whenever LeaveReason has a value.
	''' </summary>
	Public Property LeaveReason_IsChecked() As Boolean
		Get
			Return LeaveReason IsNot Nothing
		End Get
		Set(ByVal value As Boolean)
			Dim oldValue = LeaveReason.HasValue
			If Not value Then
				LeaveReason = Nothing
			Else
				' With no entries in AvailableLeaveReasonLK, checking only shows a message and
				' LeaveReason stays as it was. If it was empty, the getter still returns False
				' even though the user ticked the box.
				If AvailableLeaveReasonLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
				Else
					' Otherwise the first entry is assigned through LeaveReason_LeaveReasonLK,
					' replacing any reason already chosen. For example, with three entries, index
					' 0 is chosen whatever the current value is.
					LeaveReason_LeaveReasonLK = AvailableLeaveReasonLK(0)
					RaisePropertyChanged("LeaveReason_LeaveReasonLK")
				End If
			End If
			' These notifications and PropertyModified run on every path, including the no-entries
			' path, so bindings re-read the real checked state and drop a tick that did not take.
			RaisePropertyChanged("LeaveReason_IsChecked")
			RaisePropertyChanged("LeaveReason_Visible")
			PropertyModified("LeaveReason_IsChecked", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LeaveReason_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveReason")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Comparing a nullable with Nothing using Is tests HasValue, so only an
						' unselected reason is hidden in View mode.
						If LeaveReason Is Nothing Then
							Return False
						End If
						Return True
					End If
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property LeaveReason_ToolTip() As String
		Get
			Dim result = Me.UserDefinedToolTip("LeaveReason")
			If result = "" Then
				result = "Enter LeaveReason"
			End If
			Return result
		End Get
	End Property

#End Region

#Region " ApplicationDateTime "

	''' <summary>
	''' UserGetFormattedValue may supply the text. Otherwise the date is written as a two-digit day,
	''' an abbreviated month name and a two-digit year in the current UI culture, so month names
	''' follow the user's language and the time part is dropped.
	''' </summary>
	Public ReadOnly Property ApplicationDateTime_Formatted() As String
		Get
			Dim result = ""
			If Not UserGetFormattedValue("ApplicationDateTime", result) Then
				result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ApplicationDateTime)
			End If
			Return result
		End Get
	End Property

	''' <summary>
	''' Non-nullable Date: an unset value is Date's default value, not an absent one, so this field
	''' has no _IsChecked companion.
	''' </summary>
	<VSEditor("tblEventDelegate", "ApplicationDateTime")> _
	Public Property ApplicationDateTime() As Date
		Get
			If Bootstrapper.isDesignMode Then Return CDate("01-Jan-2000")

			If Not (Me.ItemModel Is Nothing) Then Return Me.ItemModel.ApplicationDateTime
			If Not (Me.LKEventDelegateViewModel Is Nothing) Then Return Me.LKEventDelegateViewModel.GetValue(Of Date)("ApplicationDateTime")
			' Nothing converts to the default Date value here, so with no source the getter
			' returns that default rather than failing.
			Return Nothing
		End Get
		Set(ByVal value As Date)

			Dim oldValue = ItemModel.ApplicationDateTime
			' The formatted text is raised together with the date so the displayed string stays in
			' step with the stored value.
			If ChangePropertyValue(ItemModel.ApplicationDateTime, value, "ApplicationDateTime") Then
				RaisePropertyChanged("ApplicationDateTime")
				RaisePropertyChanged("ApplicationDateTime_Formatted")
			End If
			ItemModel.MarkAsModified()

			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("ApplicationDateTime", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property ApplicationDateTime_Label() As String
		Get
			Dim result = ""
			If Not UserGetLabelDsc("ApplicationDateTime", result) Then
				result = EnsembleViewModel.GetTextString("ApplicationDateTime", "Application Date Time")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property ApplicationDateTime_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicationDateTime")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Comparing a Date with Nothing tests for the default Date value. In View
						' mode only an unset date is hidden; any real date shows, including one at
						' midnight.
						If ApplicationDateTime = Nothing Then
							Return False
						End If
						Return True
					End If
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property ApplicationDateTime_ToolTip() As String
		Get
			Dim result = Me.UserDefinedToolTip("ApplicationDateTime")
			If result = "" Then
				result = "Enter ApplicationDateTime"
			End If
			Return result
		End Get
	End Property

#End Region

#Region " ApplicationRef "

	''' <summary>
	''' Short reference text; the attribute records a 20-character limit against the column.
	''' </summary>
	<VSEditor("tblEventDelegate", "ApplicationRef", MaxLength:=20)> _
	Public Property ApplicationRef() As String
		Get
			If Bootstrapper.isDesignMode Then Return "(ApplicationRef Value)"

			If Not (Me.ItemModel Is Nothing) Then Return Me.ItemModel.ApplicationRef
			If Not (Me.LKEventDelegateViewModel Is Nothing) Then Return Me.LKEventDelegateViewModel.GetValue(Of String)("ApplicationRef")
			Return Nothing
		End Get
		Set(ByVal value As String)

			' As with the other strings, a Nothing assignment is dropped before any flag is
			' touched.
			If value Is Nothing Then Exit Property
			Dim oldValue = ItemModel.ApplicationRef
			If ChangePropertyValue(ItemModel.ApplicationRef, value, "ApplicationRef") Then _
			  RaisePropertyChanged("ApplicationRef")
			ItemModel.MarkAsModified()

			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("ApplicationRef", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property ApplicationRef_Label() As String
		Get
			Dim result = ""
			If Not UserGetLabelDsc("ApplicationRef", result) Then
				result = EnsembleViewModel.GetTextString("ApplicationRef", "Application Ref")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property ApplicationRef_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("ApplicationRef")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Both Nothing and "" count as blank here, so an unset reference is hidden
						' in View mode.
						If ApplicationRef = "" Then
							Return False
						End If
						Return True
					End If
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property ApplicationRef_ToolTip() As String
		Get
			Dim result = Me.UserDefinedToolTip("ApplicationRef")
			If result = "" Then
				result = "Enter ApplicationRef"
			End If
			Return result
		End Get
	End Property

#End Region

#Region " LeadDelegateQty "

	''' <summary>
	''' Integer count; designer previews show 1.
	''' </summary>
	<VSEditor("tblEventDelegate", "LeadDelegateQty")> _
	Public Property LeadDelegateQty() As Integer
		Get
			If Bootstrapper.isDesignMode Then Return 1

			If Not (Me.ItemModel Is Nothing) Then Return Me.ItemModel.LeadDelegateQty
			If Not (Me.LKEventDelegateViewModel Is Nothing) Then Return Me.LKEventDelegateViewModel.GetValue(Of Integer)("LeadDelegateQty")
			' Nothing converts to 0 for Integer, so with no source the count reads as 0.
			Return Nothing
		End Get
		Set(ByVal value As Integer)

			Dim oldValue = ItemModel.LeadDelegateQty
			' Integers cannot be Nothing, so every assignment reaches ChangePropertyValue,
			' including 0 and negative values.
			If ChangePropertyValue(ItemModel.LeadDelegateQty, value, "LeadDelegateQty") Then _
			  RaisePropertyChanged("LeadDelegateQty")
			ItemModel.MarkAsModified()

			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("LeadDelegateQty", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property LeadDelegateQty_Label() As String
		Get
			Dim result = ""
			If Not UserGetLabelDsc("LeadDelegateQty", result) Then
				result = EnsembleViewModel.GetTextString("LeadDelegateQty", "Lead Delegate Qty")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property LeadDelegateQty_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeadDelegateQty")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode a count of exactly 0 is hidden. A negative count still
						' shows, because only equality with 0 is tested.
						If LeadDelegateQty = 0 Then
							Return False
						End If
						Return True
					End If
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property LeadDelegateQty_ToolTip() As String
		Get
			Dim result = Me.UserDefinedToolTip("LeadDelegateQty")
			If result = "" Then
				result = "Enter LeadDelegateQty"
			End If
			Return result
		End Get
	End Property

#End Region

#Region " DelegateQty "

	''' <summary>
	''' Follows the LeadDelegateQty pattern: ItemModel first, then the lookup by column name, then
	''' 0.
	''' </summary>
	<VSEditor("tblEventDelegate", "DelegateQty")> _
	Public Property DelegateQty() As Integer
		Get
			If Bootstrapper.isDesignMode Then Return 1

			If Not (Me.ItemModel Is Nothing) Then Return Me.ItemModel.DelegateQty
			If Not (Me.LKEventDelegateViewModel Is Nothing) Then Return Me.LKEventDelegateViewModel.GetValue(Of Integer)("DelegateQty")
			Return Nothing
		End Get
		Set(ByVal value As Integer)

			Dim oldValue = ItemModel.DelegateQty
			' Even when this returns False because the count is unchanged, the modified flags
			' below are still set.
			If ChangePropertyValue(ItemModel.DelegateQty, value, "DelegateQty") Then _
			  RaisePropertyChanged("DelegateQty")
			ItemModel.MarkAsModified()

			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("DelegateQty", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property DelegateQty_Label() As String
		Get
			Dim result = ""
			If Not UserGetLabelDsc("DelegateQty", result) Then
				result = EnsembleViewModel.GetTextString("DelegateQty", "Delegate Qty")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property DelegateQty_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("DelegateQty")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode a zero count hides the field, just as for LeadDelegateQty.
						If DelegateQty = 0 Then
							Return False
						End If
						Return True
					End If
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property DelegateQty_ToolTip() As String
		Get
			Dim result = Me.UserDefinedToolTip("DelegateQty")
			If result = "" Then
				result = "Enter DelegateQty"
			End If
			Return result
		End Get
	End Property

#End Region

#Region " DelegateType1Qty "

	''' <summary>
	''' Same read order and 0 fallback as the other counts.
	''' </summary>
	<VSEditor("tblEventDelegate", "DelegateType1Qty")> _
	Public Property DelegateType1Qty() As Integer
		Get
			If Bootstrapper.isDesignMode Then Return 1

			If Not (Me.ItemModel Is Nothing) Then Return Me.ItemModel.DelegateType1Qty
			If Not (Me.LKEventDelegateViewModel Is Nothing) Then Return Me.LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType1Qty")
			Return Nothing
		End Get
		Set(ByVal value As Integer)

			Dim oldValue = ItemModel.DelegateType1Qty
			If ChangePropertyValue(ItemModel.DelegateType1Qty, value, "DelegateType1Qty") Then _
			  RaisePropertyChanged("DelegateType1Qty")
			ItemModel.MarkAsModified()

			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("DelegateType1Qty", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property DelegateType1Qty_Label() As String
		Get
			Dim result = ""
			If Not UserGetLabelDsc("DelegateType1Qty", result) Then
				' The default text is used only when the text store has no entry for the
				' DelegateType1Qty key.
				result = EnsembleViewModel.GetTextString("DelegateType1Qty", "Delegate Type 1Qty")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property DelegateType1Qty_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("DelegateType1Qty")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode a zero count hides the field; any other value, including a
						' negative one, shows it.
						If DelegateType1Qty = 0 Then
							Return False
						End If
						Return True
					End If
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property DelegateType1Qty_ToolTip() As String
		Get
			Dim result = Me.UserDefinedToolTip("DelegateType1Qty")
			If result = "" Then
				result = "Enter DelegateType1Qty"
			End If
			Return result
		End Get
	End Property

#End Region

#Region " DelegateType2Qty "

	''' <summary>
	''' Same read order and 0 fallback as the other counts.
	''' </summary>
	<VSEditor("tblEventDelegate", "DelegateType2Qty")> _
	Public Property DelegateType2Qty() As Integer
		Get
			If Bootstrapper.isDesignMode Then Return 1

			If Not (Me.ItemModel Is Nothing) Then Return Me.ItemModel.DelegateType2Qty
			If Not (Me.LKEventDelegateViewModel Is Nothing) Then Return Me.LKEventDelegateViewModel.GetValue(Of Integer)("DelegateType2Qty")
			Return Nothing
		End Get
		Set(ByVal value As Integer)

			Dim oldValue = ItemModel.DelegateType2Qty
			If ChangePropertyValue(ItemModel.DelegateType2Qty, value, "DelegateType2Qty") Then _
			  RaisePropertyChanged("DelegateType2Qty")
			ItemModel.MarkAsModified()

			If Me.Attached Then ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("DelegateType2Qty", oldValue, True)
		End Set
	End Property

	Public ReadOnly Property DelegateType2Qty_Label() As String
		Get
			Dim result = ""
			If Not UserGetLabelDsc("DelegateType2Qty", result) Then
				' The default text is used only when the text store has no entry for the
				' DelegateType2Qty key.
				result = EnsembleViewModel.GetTextString("DelegateType2Qty", "Delegate Type 2Qty")
			End If
			Return result
		End Get
	End Property

	Public ReadOnly Property DelegateType2Qty_Visible() As Boolean
		Get
			Select Case UserCodeCheckVisibility("DelegateType2Qty")
				Case TortenixCoreEnums.CheckVisibilityEnum.NotVisible
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Visible
					Return True

				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefaultLogic
					If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode a zero count hides the field; in other modes this count is
						' always shown when the default rule applies.
						If DelegateType2Qty = 0 Then
							Return False
						End If
						Return True
					End If
					Return True

				Case Else
					Return False

			End Select
		End Get
	End Property

	Public ReadOnly Property DelegateType2Qty_ToolTip() As String
		Get
			Dim result = Me.UserDefinedToolTip("DelegateType2Qty")
			If result = "" Then
				result = "Enter DelegateType2Qty"
			End If
			Return result
		End Get
	End Property

#End Region

#End Region


End Class
