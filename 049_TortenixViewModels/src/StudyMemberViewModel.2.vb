' Exposes the stored fields of a study member record to a data-bound view, each as a value
' property plus companions for label, visibility, tooltip and, where present, formatted text or a
' checkbox flag. Value getters read from ItemModel and fall back to LKStudyMemberViewModel by
' field name. Setters read and write ItemModel directly, so ItemModel must be set before any
' assignment. A write updates the field through ChangePropertyValue, flags the model, the parent
' collection when attached, and this view model as modified, then passes the old value to
' PropertyModified. Each companion asks a user-code hook first and uses a built-in default when
' the hook gives nothing.
Imports Tortenix.Models
Imports Zendevio.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Core.Extensions
Imports Tortenix.Core.ViewModels
Imports System.Threading
Imports Tortenix.Core.Queries

Partial Public Class StudyMemberViewModel
  Inherits PupilActivityViewModel
  Implements ITaskPanelViewModel

#Region " Model:StudyMemberModel"

	'********************************************************************************************************
	' property: LeaveRequestDate_IsChecked
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public Property LeaveRequestDate_IsChecked As Boolean
		Get
			' The checkbox state has no stored field of its own; it is true exactly when
			' LeaveRequestDate holds a value.
			Return LeaveRequestDate.HasValue
		End Get
		Set(value As Boolean)
			' The old checked state is captured before the date is changed, so PropertyModified
			' receives the state from before this assignment.
			Dim cachedValue = Me.LeaveRequestDate.HasValue
			If value = False Then
				' Unchecking clears the date by assigning through the LeaveRequestDate property
				' rather than writing the model field.
				Me.LeaveRequestDate = New Date?()
			Else
				' Checking stores today's date with the time part dropped, so at 15:40 the stored
				' value is midnight of the same day. Checking when already checked replaces any
				' earlier date with today's.
				Me.LeaveRequestDate = Date.Now.Date
			End If
			' Visibility is raised along with the checked state because, in View mode,
			' LeaveRequestDate_Visible depends on whether the date has a value.
			RaisePropertyChanged("LeaveRequestDate_IsChecked")
			RaisePropertyChanged("LeaveRequestDate_Visible")
			' and mark as modified
			PropertyModified("LeaveRequestDate_IsChecked", cachedValue, True)
		End Set
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property LeaveRequestDate_Visible As Boolean
		Get
			' Visibility is resolved in order: the user-code hook wins with Hide or Show, and only
			' Default falls through to the mode rule. For example, a hook returning Show displays
			' the field even when it is empty in View mode.
			Select Case UserCodeCheckVisibility("LeaveRequestDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default
					' In View mode an empty date is hidden, since there is nothing to read. In any
					' other mode the field is always shown so that a value can be entered.
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If LeaveRequestDate.HasValue = False Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			' we should never get here
			Return False
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property LeaveRequestDate_ToolTip As String
		Get
			' The tooltip is the user-defined text when it is non-empty, and otherwise the fixed
			' "Enter ..." prompt. VB's string = also treats Nothing as equal to "", so a null
			' result falls back too.
			Dim label = UserDefinedToolTip("LeaveRequestDate")
			If label = "" Then label = "Enter LeaveRequestDate"
			Return label
		End Get
	End Property


	'********************************************************************************************************
	' property: LeaveRequestInfo
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	<VSEditor("tblStudyMember", "LeaveRequestInfo", MaxLength:=255)>
	Public Property LeaveRequestInfo As String
		Get
			' In design mode a placeholder string is returned before the model is read, so a
			' designer surface shows text without any data loaded.
			If Bootstrapper.isDesignMode Then Return "(LeaveRequestInfo Value)"
			' Sources are tried in order: the loaded ItemModel, then LKStudyMemberViewModel by the
			' field-name key through GetValue, and Nothing when neither is present.
			If ItemModel IsNot Nothing Then
				Return ItemModel.LeaveRequestInfo
			ElseIf LKStudyMemberViewModel IsNot Nothing Then
				Return LKStudyMemberViewModel.GetValue(Of String)("LeaveRequestInfo")
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' Assigning Nothing is ignored entirely, with no change, flag or notification, so this
			' setter cannot null the field. An empty string still passes through and is stored.
			If value Is Nothing Then Exit Property
			' The old value is read before ChangePropertyValue runs, so PropertyModified gets the
			' value from before the change.
			Dim cachedValue = ItemModel.LeaveRequestInfo
			' The Boolean result of ChangePropertyValue only decides whether a change notification
			' is raised; the modification flags below are set either way.
			If (ChangePropertyValue(ItemModel.LeaveRequestInfo, value, "LeaveRequestInfo")) Then
				RaisePropertyChanged("LeaveRequestInfo")
			End If
			' These flags are set even when ChangePropertyValue reports no change, so assigning
			' the current value again still marks the record, its collection and this view model
			' as modified.
			ItemModel.MarkAsModified()
			' The parent collection is flagged only while this item is attached. A detached item
			' marks just itself and its model.
			If Attached Then ParentCollection.Modified = True
			Modified = True
			' and mark as modified
			PropertyModified("LeaveRequestInfo", cachedValue, True)
		End Set
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property LeaveRequestInfo_Label As String
		Get
			' UserGetLabelDsc receives label and returns whether a custom label was supplied. Only
			' when it returns False is the localized text looked up by key, with "Leave Request
			' Info" as the default.
			Dim label As String = ""
			Dim customLabel = UserGetLabelDsc("LeaveRequestInfo", label)
			If customLabel = False Then label = GetTextString("LeaveRequestInfo", "Leave Request Info")
			Return label
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property LeaveRequestInfo_Visible As Boolean
		Get
			' Same resolution order as the other _Visible properties: the hook's Hide or Show
			' wins, and Default applies the mode rule below.
			Select Case UserCodeCheckVisibility("LeaveRequestInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode empty text hides the field. Because of VB string
						' comparison, both Nothing and "" count as empty here.
						If LeaveRequestInfo = "" Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			' we should never get here
			Return False
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property LeaveRequestInfo_ToolTip As String
		Get
			' Falls back to the fixed prompt when no user-defined tooltip text is returned.
			Dim label = UserDefinedToolTip("LeaveRequestInfo")
			If label = "" Then label = "Enter LeaveRequestInfo"
			Return label
		End Get
	End Property

	'********************************************************************************************************
	' property: LeaveReason
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	<VSEditor("tblStudyMember", "LeaveReason")>
	Public Property LeaveReason As Guid?
		Get
			If Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' A model value is returned as stored, and an empty one becomes Nothing.
			' LKStudyMemberViewModel is consulted only when no ItemModel is loaded, not when the
			' model field is empty.
			If ItemModel IsNot Nothing Then
				If ItemModel.LeaveReason.HasValue Then
					Return ItemModel.LeaveReason
				Else
					Return Nothing
				End If
			ElseIf LKStudyMemberViewModel IsNot Nothing Then
				Return LKStudyMemberViewModel.GetValue(Of Guid?)("LeaveReason")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' Unlike the string setters, this one has no Nothing guard, so assigning Nothing
			' clears the reason. LeaveReason_IsChecked relies on this when unchecked.
			Dim cachedValue = ItemModel.LeaveReason
			If (ChangePropertyValue(ItemModel.LeaveReason, value, "LeaveReason")) Then
				RaisePropertyChanged("LeaveReason")
			End If
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			' and mark as modified
			PropertyModified("LeaveReason", cachedValue, True)
		End Set
	End Property

	''' <summary>
	''' This label is also used in the title of the message shown when checking finds no lookup
	''' entries.
	''' </summary>
	Public ReadOnly Property LeaveReason_Label As String
		Get
			Dim label As String = ""
			Dim customLabel = UserGetLabelDsc("LeaveReason", label)
			' Custom label from the hook when supplied, otherwise the localized text for the
			' "LeaveReason" key, with "Leave Reason" as the default.
			If customLabel = False Then label = GetTextString("LeaveReason", "Leave Reason")
			Return label
		End Get
	End Property

	Public Property LeaveReason_IsChecked As Boolean
		Get
			' Checked exactly when a reason is set; there is no separate stored flag.
			Return LeaveReason.HasValue
		End Get
		Set(value As Boolean)
			Dim cachedValue = Me.LeaveReason.HasValue
			If value = False Then
				' Unchecking assigns an empty Guid? through LeaveReason, which clears the model
				' field and marks it modified.
				Me.LeaveReason = New Guid?()
			Else
				' set the related object to the first item
				If AvailableLeaveReasonLK.Count = 0 Then
					' When no lookup entries exist, only a message is shown and no value is set.
					' The notifications and PropertyModified below still run, while the getter
					' keeps returning False.
					BaseViewModel.DisplayMessage("Select " & LeaveReason_Label, "No 'Leave Reasons' found. Please close this form and define at least one 'Leave Reason' in order to select this option")
				Else
					' Checking selects the first available lookup entry. For example, with entries
					' A and B the selection becomes A, even if B was chosen before.
					LeaveReason_LeaveReasonLK = AvailableLeaveReasonLK(0)
					RaisePropertyChanged("LeaveReason_LeaveReasonLK")
				End If
			End If
			' Both the checked state and visibility are raised, because in View mode visibility
			' follows HasValue.
			RaisePropertyChanged("LeaveReason_IsChecked")
			RaisePropertyChanged("LeaveReason_Visible")
			' and mark as modified
			PropertyModified("LeaveReason_IsChecked", cachedValue, True)
		End Set
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property LeaveReason_Visible As Boolean
		Get
			' The hook's Hide or Show wins. Under Default an unset reason is hidden only in View
			' mode.
			Select Case UserCodeCheckVisibility("LeaveReason")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If LeaveReason.HasValue = False Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			' we should never get here
			Return False
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property LeaveReason_ToolTip As String
		Get
			' Falls back to the fixed prompt when no user-defined tooltip text is returned.
			Dim label = UserDefinedToolTip("LeaveReason")
			If label = "" Then label = "Enter LeaveReason"
			Return label
		End Get
	End Property


	'********************************************************************************************************
	' property: LeaveReasonInfo
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	<VSEditor("tblStudyMember", "LeaveReasonInfo", MaxLength:=255)>
	Public Property LeaveReasonInfo As String
		Get
			' A design-mode placeholder is returned before any model access.
			If Bootstrapper.isDesignMode Then Return "(LeaveReasonInfo Value)"
			' Read order: ItemModel first, then LKStudyMemberViewModel by key, otherwise Nothing.
			If ItemModel IsNot Nothing Then
				Return ItemModel.LeaveReasonInfo
			ElseIf LKStudyMemberViewModel IsNot Nothing Then
				Return LKStudyMemberViewModel.GetValue(Of String)("LeaveReasonInfo")
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' Nothing is ignored without flagging anything, so this text cannot be nulled through
			' the setter, but "" is accepted.
			If value Is Nothing Then Exit Property
			Dim cachedValue = ItemModel.LeaveReasonInfo
			If (ChangePropertyValue(ItemModel.LeaveReasonInfo, value, "LeaveReasonInfo")) Then
				RaisePropertyChanged("LeaveReasonInfo")
			End If
			' Flags are set whether or not ChangePropertyValue reported a change.
			ItemModel.MarkAsModified()
			' The parent collection is flagged only while this item is attached.
			If Attached Then ParentCollection.Modified = True
			Modified = True
			' and mark as modified
			PropertyModified("LeaveReasonInfo", cachedValue, True)
		End Set
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property LeaveReasonInfo_Label As String
		Get
			Dim label As String = ""
			Dim customLabel = UserGetLabelDsc("LeaveReasonInfo", label)
			' Localized text is used only when UserGetLabelDsc reports that no custom label was
			' supplied.
			If customLabel = False Then label = GetTextString("LeaveReasonInfo", "Leave Reason Info")
			Return label
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property LeaveReasonInfo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LeaveReasonInfo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' In View mode both Nothing and "" count as empty and hide the field.
						If LeaveReasonInfo = "" Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			' we should never get here
			Return False
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property LeaveReasonInfo_ToolTip As String
		Get
			' Falls back to the fixed prompt when no user-defined tooltip text is returned.
			Dim label = UserDefinedToolTip("LeaveReasonInfo")
			If label = "" Then label = "Enter LeaveReasonInfo"
			Return label
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property FinishDate_Formatted As String
		Get
			' The hook may supply the whole formatted text. Otherwise the date is rendered with
			' the current UI culture as two-digit day, abbreviated month name in that culture's
			' language, and two-digit year. With no hook value and no date, the result is "".
			Dim customFormatted As String = ""
			If UserGetFormattedValue("FinishDate", customFormatted) = False Then
				If FinishDate.HasValue Then customFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
			End If
			Return customFormatted
		End Get
	End Property

	'********************************************************************************************************
	' property: FinishDate
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	<VSEditor("tblStudyMember", "FinishDate")>
	Public Property FinishDate As Date?
		Get
			' In design mode a fixed placeholder date is returned so the designer has something to
			' display.
			If Bootstrapper.isDesignMode Then Return "01-Jan-2000"
			If ItemModel IsNot Nothing Then
				' A stored date is returned as is, and an empty one becomes Nothing. The lookup
				' source is used only when no ItemModel is loaded.
				If ItemModel.FinishDate.HasValue Then
					Return ItemModel.FinishDate
				Else
					Return Nothing
				End If
			ElseIf LKStudyMemberViewModel IsNot Nothing Then
				Return LKStudyMemberViewModel.GetValue(Of Date?)("FinishDate")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Date?)
			' Nothing is accepted here, which is how FinishDate_IsChecked clears the date.
			Dim cachedValue = ItemModel.FinishDate
			If (ChangePropertyValue(ItemModel.FinishDate, value, "FinishDate")) Then
				' FinishDate_Formatted is derived from this value, so it is raised together with
				' FinishDate whenever the value actually changes.
				RaisePropertyChanged("FinishDate")
				RaisePropertyChanged("FinishDate_Formatted")
			End If
			' Flags are set even when the assigned date equals the stored one.
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			' and mark as modified
			PropertyModified("FinishDate", cachedValue, True)
		End Set
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property FinishDate_Label As String
		Get
			Dim label As String = ""
			Dim customLabel = UserGetLabelDsc("FinishDate", label)
			' Localized text is used only when no custom label was supplied by the hook.
			If customLabel = False Then label = GetTextString("FinishDate", "Finish Date")
			Return label
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public Property FinishDate_IsChecked As Boolean
		Get
			' Checked exactly when a finish date is set.
			Return FinishDate.HasValue
		End Get
		Set(value As Boolean)
			Dim cachedValue = Me.FinishDate.HasValue
			If value = False Then
				' Unchecking clears the date through the FinishDate setter, which also raises
				' FinishDate_Formatted.
				Me.FinishDate = New Date?()
			Else
				' Checking stamps today's date at midnight and replaces any existing finish date.
				Me.FinishDate = Date.Now.Date
			End If
			' Visibility is raised because, in View mode, it depends on whether a finish date
			' exists.
			RaisePropertyChanged("FinishDate_IsChecked")
			RaisePropertyChanged("FinishDate_Visible")
			' and mark as modified
			PropertyModified("FinishDate_IsChecked", cachedValue, True)
		End Set
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property FinishDate_Visible As Boolean
		Get
			' The hook's Hide or Show wins. Under Default an empty date is hidden only in View
			' mode.
			Select Case UserCodeCheckVisibility("FinishDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If FinishDate.HasValue = False Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			' we should never get here
			Return False
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property FinishDate_ToolTip As String
		Get
			' Falls back to the fixed prompt when no user-defined tooltip text is returned.
			Dim label = UserDefinedToolTip("FinishDate")
			If label = "" Then label = "Enter FinishDate"
			Return label
		End Get
	End Property


	'********************************************************************************************************
	' property: InvoiceTransID
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	<VSEditor("tblStudyMember", "InvoiceTransID")>
	Public Property InvoiceTransID As Guid?
		Get
			' A design-mode placeholder GUID is returned before any model access.
			If Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Read order: ItemModel first, then LKStudyMemberViewModel by key, otherwise Nothing.
			If ItemModel IsNot Nothing Then
				If ItemModel.InvoiceTransID.HasValue Then
					Return ItemModel.InvoiceTransID
				Else
					Return Nothing
				End If
			ElseIf LKStudyMemberViewModel IsNot Nothing Then
				Return LKStudyMemberViewModel.GetValue(Of Guid?)("InvoiceTransID")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' Nothing is accepted, so unchecking InvoiceTransID_IsChecked can clear the field.
			Dim cachedValue = ItemModel.InvoiceTransID
			If (ChangePropertyValue(ItemModel.InvoiceTransID, value, "InvoiceTransID")) Then
				RaisePropertyChanged("InvoiceTransID")
			End If
			' Flags are set even when the value did not change.
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			' and mark as modified
			PropertyModified("InvoiceTransID", cachedValue, True)
		End Set
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property InvoiceTransID_Label As String
		Get
			Dim label As String = ""
			Dim customLabel = UserGetLabelDsc("InvoiceTransID", label)
			' Localized text for the "InvoiceTransID" key is used only when the hook supplied no
			' label.
			If customLabel = False Then label = GetTextString("InvoiceTransID", "Invoice Trans ID")
			Return label
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public Property InvoiceTransID_IsChecked As Boolean
		Get
			' Checked exactly when InvoiceTransID holds a value.
			Return InvoiceTransID.HasValue
		End Get
		Set(value As Boolean)
			' Only unchecking alters the value. Checking leaves InvoiceTransID as it is, so the
			' getter stays False until a value is assigned elsewhere, though notifications and
			' PropertyModified still run.
			Dim cachedValue = Me.InvoiceTransID.HasValue
			If value = False Then
				Me.InvoiceTransID = New Guid?()
			Else
			End If
			RaisePropertyChanged("InvoiceTransID_IsChecked")
			RaisePropertyChanged("InvoiceTransID_Visible")
			' and mark as modified
			PropertyModified("InvoiceTransID_IsChecked", cachedValue, True)
		End Set
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property InvoiceTransID_Visible As Boolean
		Get
			' The hook's Hide or Show wins. Under Default an unset ID is hidden only in View mode.
			Select Case UserCodeCheckVisibility("InvoiceTransID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If InvoiceTransID.HasValue = False Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			' we should never get here
			Return False
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property InvoiceTransID_ToolTip As String
		Get
			' Falls back to the fixed prompt when no user-defined tooltip text is returned.
			Dim label = UserDefinedToolTip("InvoiceTransID")
			If label = "" Then label = "Enter InvoiceTransID"
			Return label
		End Get
	End Property

	'********************************************************************************************************
	' property: Bursary1
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	<VSEditor("tblStudyMember", "Bursary1")>
	Public Property Bursary1 As Guid?
		Get
			' A design-mode placeholder GUID is returned before any model access.
			If Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Read order: ItemModel first, then LKStudyMemberViewModel by key, otherwise Nothing.
			If ItemModel IsNot Nothing Then
				If ItemModel.Bursary1.HasValue Then
					Return ItemModel.Bursary1
				Else
					Return Nothing
				End If
			ElseIf LKStudyMemberViewModel IsNot Nothing Then
				Return LKStudyMemberViewModel.GetValue(Of Guid?)("Bursary1")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' Nothing is accepted, which lets Bursary1_IsChecked clear the field.
			Dim cachedValue = ItemModel.Bursary1
			If (ChangePropertyValue(ItemModel.Bursary1, value, "Bursary1")) Then
				RaisePropertyChanged("Bursary1")
			End If
			' Flags are set even when the value did not change.
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			' and mark as modified
			PropertyModified("Bursary1", cachedValue, True)
		End Set
	End Property

	''' <summary>
	''' This label is also used in the message title shown when no bursary entries exist.
	''' </summary>
	Public ReadOnly Property Bursary1_Label As String
		Get
			Dim label As String = ""
			Dim customLabel = UserGetLabelDsc("Bursary1", label)
			If customLabel = False Then label = GetTextString("Bursary1", "Bursary 1")
			Return label
		End Get
	End Property

	Public Property Bursary1_IsChecked As Boolean
		Get
			' Checked exactly when Bursary1 is set.
			Return Bursary1.HasValue
		End Get
		Set(value As Boolean)
			Dim cachedValue = Me.Bursary1.HasValue
			If value = False Then
				' Unchecking clears Bursary1 through its setter.
				Me.Bursary1 = New Guid?()
			Else
				' set the related object to the first item
				If AvailableBursaryLK.Count = 0 Then
					' With an empty AvailableBursaryLK only a message is shown and nothing is
					' selected. The state stays unchecked, but the notifications and
					' PropertyModified still run.
					BaseViewModel.DisplayMessage("Select " & Bursary1_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
				Else
					' Checking selects the first bursary entry and replaces any earlier choice.
					Bursary1_BursaryLK = AvailableBursaryLK(0)
					RaisePropertyChanged("Bursary1_BursaryLK")
				End If
			End If
			' Visibility is raised along with the checked state because, in View mode, it follows
			' HasValue.
			RaisePropertyChanged("Bursary1_IsChecked")
			RaisePropertyChanged("Bursary1_Visible")
			' and mark as modified
			PropertyModified("Bursary1_IsChecked", cachedValue, True)
		End Set
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property Bursary1_Visible As Boolean
		Get
			' The hook's Hide or Show wins. Under Default an unset bursary is hidden only in View
			' mode.
			Select Case UserCodeCheckVisibility("Bursary1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Bursary1.HasValue = False Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			' we should never get here
			Return False
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property Bursary1_ToolTip As String
		Get
			' Falls back to the fixed prompt when no user-defined tooltip text is returned.
			Dim label = UserDefinedToolTip("Bursary1")
			If label = "" Then label = "Enter Bursary1"
			Return label
		End Get
	End Property

	'********************************************************************************************************
	' property: Bursary2
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	<VSEditor("tblStudyMember", "Bursary2")>
	Public Property Bursary2 As Guid?
		Get
			' A design-mode placeholder GUID is returned before any model access.
			If Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			' Read order: ItemModel first, then LKStudyMemberViewModel by key, otherwise Nothing.
			If ItemModel IsNot Nothing Then
				If ItemModel.Bursary2.HasValue Then
					Return ItemModel.Bursary2
				Else
					Return Nothing
				End If
			ElseIf LKStudyMemberViewModel IsNot Nothing Then
				Return LKStudyMemberViewModel.GetValue(Of Guid?)("Bursary2")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' Nothing is accepted, which lets Bursary2_IsChecked clear the field.
			Dim cachedValue = ItemModel.Bursary2
			If (ChangePropertyValue(ItemModel.Bursary2, value, "Bursary2")) Then
				RaisePropertyChanged("Bursary2")
			End If
			' Flags are set even when the value did not change.
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			' and mark as modified
			PropertyModified("Bursary2", cachedValue, True)
		End Set
	End Property

	Public ReadOnly Property Bursary2_Label As String
		Get
			Dim label As String = ""
			Dim customLabel = UserGetLabelDsc("Bursary2", label)
			' Localized text is used only when the hook supplied no label.
			If customLabel = False Then label = GetTextString("Bursary2", "Bursary 2")
			Return label
		End Get
	End Property

	Public Property Bursary2_IsChecked As Boolean
		Get
			' Checked exactly when Bursary2 is set.
			Return Bursary2.HasValue
		End Get
		Set(value As Boolean)
			Dim cachedValue = Me.Bursary2.HasValue
			If value = False Then
				' Unchecking clears Bursary2 through its setter.
				Me.Bursary2 = New Guid?()
			Else
				' set the related object to the first item
				If AvailableBursaryLK.Count = 0 Then
					' With no bursary entries, only a message is shown and the state stays
					' unchecked.
					BaseViewModel.DisplayMessage("Select " & Bursary2_Label, "No 'Bursarys' found. Please close this form and define at least one 'Bursary' in order to select this option")
				Else
					' Bursary2 draws from the same AvailableBursaryLK as Bursary1 and also takes
					' entry 0. Checking both boxes therefore selects the same first bursary in
					' each until one is changed.
					Bursary2_BursaryLK = AvailableBursaryLK(0)
					RaisePropertyChanged("Bursary2_BursaryLK")
				End If
			End If
			RaisePropertyChanged("Bursary2_IsChecked")
			RaisePropertyChanged("Bursary2_Visible")
			' and mark as modified
			PropertyModified("Bursary2_IsChecked", cachedValue, True)
		End Set
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property Bursary2_Visible As Boolean
		Get
			' The hook's Hide or Show wins. Under Default an unset bursary is hidden only in View
			' mode.
			Select Case UserCodeCheckVisibility("Bursary2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						If Bursary2.HasValue = False Then Return False
						Return True
					Else
						Return True
					End If
			End Select
			' we should never get here
			Return False
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property Bursary2_ToolTip As String
		Get
			' Falls back to the fixed prompt when no user-defined tooltip text is returned.
			Dim label = UserDefinedToolTip("Bursary2")
			If label = "" Then label = "Enter Bursary2"
			Return label
		End Get
	End Property

	'********************************************************************************************************
	' property: VATCode
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	<VSEditor("tblStudyMember", "VATCode")>
	Public Property VATCode As Guid
		Get
			' VATCode is a non-nullable Guid, so there is no _IsChecked companion, and the final
			' Nothing branch yields the type's default value rather than a null.
			If Bootstrapper.isDesignMode = True Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			If ItemModel IsNot Nothing Then
				' The model value is returned directly without a HasValue test, because the type
				' cannot be empty.
				Return ItemModel.VATCode
			ElseIf LKStudyMemberViewModel IsNot Nothing Then
				Return LKStudyMemberViewModel.GetValue(Of Guid)("VATCode")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			' There is no Nothing guard. In VB, assigning Nothing to a Guid gives its default
			' value, which is then written like any other value.
			Dim cachedValue = ItemModel.VATCode
			If (ChangePropertyValue(ItemModel.VATCode, value, "VATCode")) Then
				RaisePropertyChanged("VATCode")
			End If
			' Flags are set even when the value did not change.
			ItemModel.MarkAsModified()
			If Attached Then ParentCollection.Modified = True
			Modified = True
			' and mark as modified
			PropertyModified("VATCode", cachedValue, True)
		End Set
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property VATCode_Label As String
		Get
			Dim label As String = ""
			Dim customLabel = UserGetLabelDsc("VATCode", label)
			' The default text here is "VATCode" itself, used when the hook supplies no label.
			If customLabel = False Then label = GetTextString("VATCode", "VATCode")
			Return label
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property VATCode_Visible As Boolean
		Get
			' Only a Hide from the hook hides this field. Under Default both branches show it,
			' because a non-nullable value has no empty state to test.
			Select Case UserCodeCheckVisibility("VATCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Default
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						Return True
					Else
						Return True
					End If
			End Select
			' we should never get here
			Return False
		End Get
	End Property

	'********************************************************************************************************
	' auto-generated on 26-Oct-2018 09:36:20
	'********************************************************************************************************
	Public ReadOnly Property VATCode_ToolTip As String
		Get
			' Falls back to the fixed prompt when no user-defined tooltip text is returned.
			Dim label = UserDefinedToolTip("VATCode")
			If label = "" Then label = "Enter VATCode"
			Return label
		End Get
	End Property

#End Region

End Class
