' Exposes one discount-code record to a UI, one column at a time: each column gets a value
' property plus Label, Visible and ToolTip properties, and some columns also get a Formatted or
' IsChecked property. Every value getter tries sources in a fixed order: a fixed sample value in
' design mode, then the loaded ItemModel, then the LKDiscountCodeViewModel lookup row read by
' column name, and finally Nothing or 0. Setters write into ItemModel through ChangePropertyValue.
' They raise change notices only when that call returns True, and then always report the edit
' through PropertyModified with the earlier value. The User* hooks run first for labels,
' visibility, tooltips and formatting, and the built-in defaults apply only when a hook declines.
Imports System.Collections.ObjectModel
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Linq
Imports System.Collections.Generic

Partial Public Class DiscountCodeViewModel
	Inherits RecordCardBaseViewModel(Of DiscountCodeModel)

#Region " LKDiscountCodeViewModel "

#End Region

#Region " ILK Lookup properties and collections "

#End Region

#Region " Individual ILK Lookups "

	Dim m_ServiceType_ServiceTypeLK As LKServiceTypeViewModel
	Dim m_ActivitySection_ActivitySectionLK As LKActivitySectionViewModel
	Dim m_ActivityLevel_ActivityLevelLK As LKActivityLevelViewModel
	Dim m_Audition_AuditionLK As LKAuditionViewModel
	Dim m_ExamSession_ExamSessionLK As LKExamSessionViewModel
	Dim m_EventID_EventLK As LKEventViewModel

#End Region

#Region " DiscountCodeID "

	''' <summary>
	''' The lookup fallback reads the row's "ID" column, not "DiscountCodeID", so a lookup row must
	''' expose its key under that name.
	''' </summary>
	<VSEditor("tblDiscountCode", "DiscountCodeID")>
	Public Property DiscountCodeID As Guid
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.DiscountCodeID
			ElseIf LKDiscountCodeViewModel IsNot Nothing Then
				Return LKDiscountCodeViewModel.GetValue(Of Guid)("ID")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid)
			' OldValue is read before ChangePropertyValue so PropertyModified receives the value
			' from before the edit. PropertyModified runs even when ChangePropertyValue reports no
			' change. The setter reads ItemModel directly, so it needs a loaded item, unlike the
			' getter, which has fallbacks.
			Dim OldValue As Guid = ItemModel.DiscountCodeID
			If ChangePropertyValue(Of Guid)(ItemModel.DiscountCodeID, value, "DiscountCodeID") Then RaisePropertyChanged("DiscountCodeID")
			PropertyModified(Of Guid)("DiscountCodeID", OldValue, True)
		End Set
	End Property

	''' <summary>
	''' UserGetLabelDsc fills LabelDsc and returns True when a user label exists. Otherwise
	''' EnsembleViewModel.GetTextString is asked for the "DiscountCodeID" text, with "Discount Code
	''' ID" passed as the default.
	''' </summary>
	Public ReadOnly Property DiscountCodeID_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("DiscountCodeID", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DiscountCodeID", "Discount Code ID")
			Return LabelDsc
		End Get
	End Property

	''' <summary>
	''' Hide and Show from the user hook win outright, and any unlisted enum value hides the field.
	''' Under UseDefault both branches return True, so the ID is shown in View mode and in every
	''' other mode alike.
	''' </summary>
	Public ReadOnly Property DiscountCodeID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiscountCodeID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then Return True
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' A user tooltip of Nothing also compares equal to "" in Visual Basic, so both fall back to
	''' the generated "Enter DiscountCodeID" text.
	''' </summary>
	Public ReadOnly Property DiscountCodeID_ToolTip As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("DiscountCodeID")
			If ToolTipText = "" Then ToolTipText = "Enter DiscountCodeID"
			Return ToolTipText
		End Get
	End Property

#End Region

#Region " DiscountCode "

	<VSEditor("tblDiscountCode", "DiscountCode", MaxLength:=50)>
	Public Property DiscountCode As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(DiscountCode Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.DiscountCode
			ElseIf LKDiscountCodeViewModel IsNot Nothing Then
				Return LKDiscountCodeViewModel.GetValue(Of String)("DiscountCode")
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A Nothing value is dropped entirely, with no change, no notice and no
			' PropertyModified call, so this setter cannot clear the column to Nothing.
			If value IsNot Nothing Then
				Dim OldValue As String = ItemModel.DiscountCode
				If ChangePropertyValue(Of String)(ItemModel.DiscountCode, value, "DiscountCode") Then RaisePropertyChanged("DiscountCode")
				PropertyModified(Of String)("DiscountCode", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property DiscountCode_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("DiscountCode", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DiscountCode", "Discount Code")
			Return LabelDsc
		End Get
	End Property

	''' <summary>
	''' Unlike the ID, this field can be hidden by default: under UseDefault in View mode an empty
	''' code returns False, and all other modes return True.
	''' </summary>
	Public ReadOnly Property DiscountCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiscountCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Visual Basic string "=" treats Nothing as "", so a null code also hides
						' the field in View mode.
						If DiscountCode = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property DiscountCode_ToolTip As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("DiscountCode")
			If ToolTipText = "" Then ToolTipText = "Enter DiscountCode"
			Return ToolTipText
		End Get
	End Property

#End Region

#Region " DiscountCodeDsc "

	<VSEditor("tblDiscountCode", "DiscountCodeDsc", MaxLength:=255)>
	Public Property DiscountCodeDsc As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(DiscountCodeDsc Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.DiscountCodeDsc
			ElseIf LKDiscountCodeViewModel IsNot Nothing Then
				Return LKDiscountCodeViewModel.GetValue(Of String)("DiscountCodeDsc")
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				Dim OldValue As String = ItemModel.DiscountCodeDsc
				If ChangePropertyValue(Of String)(ItemModel.DiscountCodeDsc, value, "DiscountCodeDsc") Then RaisePropertyChanged("DiscountCodeDsc")
				PropertyModified(Of String)("DiscountCodeDsc", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property DiscountCodeDsc_Label As String
		Get
			Dim LabelDsc As String = ""
			' The fallback text is the same "Discount Code" used by DiscountCode_Label; only the
			' lookup key "DiscountCodeDsc" lets a stored text tell the two apart.
			If Not UserGetLabelDsc("DiscountCodeDsc", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DiscountCodeDsc", "Discount Code")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property DiscountCodeDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiscountCodeDsc")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' As with DiscountCode, a Nothing or empty description hides the field
						' only in View mode.
						If DiscountCodeDsc = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property DiscountCodeDsc_ToolTip As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("DiscountCodeDsc")
			If ToolTipText = "" Then ToolTipText = "Enter DiscountCodeDsc"
			Return ToolTipText
		End Get
	End Property

#End Region

#Region " DiscountCodeType "

	''' <summary>
	''' Maps the one-letter stored code to display text when the user hook does not supply one. "P"
	''' gives "Percentage" and "V" gives "Value". Nothing, a lowercase "p" or any other letter gives
	''' "", because Select Case on strings compares exactly here.
	''' </summary>
	Public ReadOnly Property DiscountCodeType_Formatted As String
		Get
			Dim FormattedValue As String = ""
			If Not UserGetFormattedValue("DiscountCodeType", FormattedValue) Then
				If DiscountCodeType Is Nothing Then
					FormattedValue = ""
				Else
					Select Case DiscountCodeType
						Case "P"
							FormattedValue = "Percentage"
						Case "V"
							FormattedValue = "Value"
						Case Else
							FormattedValue = ""
					End Select
				End If
			End If
			Return FormattedValue
		End Get
	End Property

	<VSEditor("tblDiscountCode", "DiscountCodeType", MaxLength:=1)>
	Public Property DiscountCodeType As String
		Get
			If Bootstrapper.isDesignMode Then
				' The design-mode sample "P" makes DiscountCodeType_Formatted show "Percentage" in
				' the designer.
				Return "P"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.DiscountCodeType
			ElseIf LKDiscountCodeViewModel IsNot Nothing Then
				Return LKDiscountCodeViewModel.GetValue(Of String)("DiscountCodeType")
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			If value IsNot Nothing Then
				Dim OldValue As String = ItemModel.DiscountCodeType
				' The Formatted text is derived from this value, so both names are raised
				' together. Otherwise a bound display of the formatted text would keep showing the
				' old wording.
				If ChangePropertyValue(Of String)(ItemModel.DiscountCodeType, value, "DiscountCodeType") Then
					RaisePropertyChanged("DiscountCodeType")
					RaisePropertyChanged("DiscountCodeType_Formatted")
				End If
				PropertyModified(Of String)("DiscountCodeType", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property DiscountCodeType_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("DiscountCodeType", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DiscountCodeType", "Discount Code Type")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property DiscountCodeType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiscountCodeType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A type of Nothing or "" hides the field in View mode.
						' DiscountCodeType_Formatted also returns "" for unknown letters, but
						' visibility checks only the raw value.
						If DiscountCodeType = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property DiscountCodeType_ToolTip As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("DiscountCodeType")
			If ToolTipText = "" Then ToolTipText = "Enter DiscountCodeType"
			Return ToolTipText
		End Get
	End Property

#End Region

#Region " DiscountCodeValue "

	Public ReadOnly Property DiscountCodeValue_Formatted As String
		Get
			Dim FormattedValue As String = ""
			' The "c" format uses the current culture's currency pattern; for example 12.5 under
			' en-US gives "$12.50". Percentage codes are formatted as currency too, because the
			' format does not consult DiscountCodeType.
			If Not UserGetFormattedValue("DiscountCodeValue", FormattedValue) Then FormattedValue = String.Format("{0:c}", DiscountCodeValue)
			Return FormattedValue
		End Get
	End Property

	<VSEditor("tblDiscountCode", "DiscountCodeValue")>
	Public Property DiscountCodeValue As Decimal
		Get
			If Bootstrapper.isDesignMode Then
				Return 1D
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.DiscountCodeValue
			ElseIf LKDiscountCodeViewModel IsNot Nothing Then
				Return LKDiscountCodeViewModel.GetValue(Of Decimal)("DiscountCodeValue")
			Else
				' Returning Nothing from a Decimal property yields 0D, which
				' DiscountCodeValue_Visible then treats as empty.
				Return Nothing
			End If
		End Get
		Set(value As Decimal)
			Dim OldValue As Decimal = ItemModel.DiscountCodeValue
			' Raises DiscountCodeValue_Formatted as well, since that string is computed from this
			' value on each read.
			If ChangePropertyValue(Of Decimal)(ItemModel.DiscountCodeValue, value, "DiscountCodeValue") Then
				RaisePropertyChanged("DiscountCodeValue")
				RaisePropertyChanged("DiscountCodeValue_Formatted")
			End If
			PropertyModified(Of Decimal)("DiscountCodeValue", OldValue, True)
		End Set
	End Property

	Public ReadOnly Property DiscountCodeValue_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("DiscountCodeValue", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("DiscountCodeValue", "Discount Code Value")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property DiscountCodeValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DiscountCodeValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A zero value hides the field in View mode, so a record with value 0
						' shows no value row when viewed, yet still shows it while editing.
						If DiscountCodeValue = 0D Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property DiscountCodeValue_ToolTip As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("DiscountCodeValue")
			If ToolTipText = "" Then ToolTipText = "Enter DiscountCodeValue"
			Return ToolTipText
		End Get
	End Property

#End Region

#Region " NoOfUses "

	<VSEditor("tblDiscountCode", "NoOfUses")>
	Public Property NoOfUses As Integer
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.NoOfUses
			ElseIf LKDiscountCodeViewModel IsNot Nothing Then
				Return LKDiscountCodeViewModel.GetValue(Of Integer)("NoOfUses")
			Else
				' Unlike the Guid and String columns, the integer columns return an explicit 0
				' when neither ItemModel nor a lookup row is present.
				Return 0
			End If
		End Get
		Set(value As Integer)
			Dim OldValue As Integer = ItemModel.NoOfUses
			If ChangePropertyValue(Of Integer)(ItemModel.NoOfUses, value, "NoOfUses") Then RaisePropertyChanged("NoOfUses")
			PropertyModified(Of Integer)("NoOfUses", OldValue, True)
		End Set
	End Property

	Public ReadOnly Property NoOfUses_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("NoOfUses", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("NoOfUses", "No Of Uses")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property NoOfUses_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("NoOfUses")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Zero counts as empty here. With NoOfUses = 0 the field is hidden in View
						' mode, and with 3 it is shown.
						If NoOfUses = 0 Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property NoOfUses_ToolTip As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("NoOfUses")
			If ToolTipText = "" Then ToolTipText = "Enter NoOfUses"
			Return ToolTipText
		End Get
	End Property

#End Region

#Region " NoUsed "

	<VSEditor("tblDiscountCode", "NoUsed")>
	Public Property NoUsed As Integer
		Get
			If Bootstrapper.isDesignMode Then
				Return 1
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.NoUsed
			ElseIf LKDiscountCodeViewModel IsNot Nothing Then
				Return LKDiscountCodeViewModel.GetValue(Of Integer)("NoUsed")
			Else
				Return 0
			End If
		End Get
		Set(value As Integer)
			' Same pattern as NoOfUses: OldValue is taken first and PropertyModified runs whether
			' or not the value changed.
			Dim OldValue As Integer = ItemModel.NoUsed
			If ChangePropertyValue(Of Integer)(ItemModel.NoUsed, value, "NoUsed") Then RaisePropertyChanged("NoUsed")
			PropertyModified(Of Integer)("NoUsed", OldValue, True)
		End Set
	End Property

	Public ReadOnly Property NoUsed_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("NoUsed", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("NoUsed", "No Used")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property NoUsed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("NoUsed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A code that has never been used (NoUsed = 0) hides this counter in View
						' mode.
						If NoUsed = 0 Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property NoUsed_ToolTip As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("NoUsed")
			If ToolTipText = "" Then ToolTipText = "Enter NoUsed"
			Return ToolTipText
		End Get
	End Property

#End Region

#Region " Email "

	<VSEditor("tblDiscountCode", "Email", MaxLength:=100)>
	Public Property Email As String
		Get
			If Bootstrapper.isDesignMode Then
				Return "(Email Value)"
			ElseIf ItemModel IsNot Nothing Then
				Return ItemModel.Email
			ElseIf LKDiscountCodeViewModel IsNot Nothing Then
				Return LKDiscountCodeViewModel.GetValue(Of String)("Email")
			Else
				Return Nothing
			End If
		End Get
		Set(value As String)
			' A null Email is ignored, as with the other String setters, but an empty string is
			' accepted and stored.
			If value IsNot Nothing Then
				Dim OldValue As String = ItemModel.Email
				If ChangePropertyValue(Of String)(ItemModel.Email, value, "Email") Then RaisePropertyChanged("Email")
				PropertyModified(Of String)("Email", OldValue, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Email_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("Email", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("Email", "Email")
			Return LabelDsc
		End Get
	End Property

	Public ReadOnly Property Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' Visual Basic string "=" also makes a Nothing Email hide the field in
						' View mode.
						If Email = "" Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Email_ToolTip As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("Email")
			If ToolTipText = "" Then ToolTipText = "Enter Email"
			Return ToolTipText
		End Get
	End Property

#End Region

#Region " ServiceType "

	<VSEditor("tblDiscountCode", "ServiceType")>
	Public Property ServiceType As Guid?
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				' An empty nullable is returned as Nothing, so callers get a Guid? without a value
				' rather than a default Guid.
				If ItemModel.ServiceType.HasValue Then
					Return ItemModel.ServiceType
				Else
					Return Nothing
				End If
			ElseIf LKDiscountCodeViewModel IsNot Nothing Then
				' The lookup row is read as Guid? so a missing reference stays without a value
				' instead of becoming a default Guid.
				Return LKDiscountCodeViewModel.GetValue(Of Guid?)("ServiceType")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' Unlike the String setters, Nothing is passed through here, which is how
			' ServiceType_IsChecked clears the reference.
			Dim OldValue As Guid? = ItemModel.ServiceType
			If ChangePropertyValue(Of Guid?)(ItemModel.ServiceType, value, "ServiceType") Then RaisePropertyChanged("ServiceType")
			PropertyModified(Of Guid?)("ServiceType", OldValue, True)
		End Set
	End Property

	Public ReadOnly Property ServiceType_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("ServiceType", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ServiceType", "Service Type")
			Return LabelDsc
		End Get
	End Property

	''' <summary>
	''' Drives a checkbox that switches the optional ServiceType reference on or off; it reads True
	''' exactly when ServiceType has a value.
	''' </summary>
	Public Property ServiceType_IsChecked As Boolean
		Get
			Return ServiceType.HasValue
		End Get
		Set(value As Boolean)
			Dim OldValue As Boolean = ServiceType.HasValue
			' Unchecking clears ServiceType. Checking does not set ServiceType itself; it assigns
			' the first entry of AvailableServiceTypeLK to ServiceType_ServiceTypeLK. When that
			' list is empty, only a message is shown and nothing is assigned.
			If Not value Then
				ServiceType = Nothing
			Else
				If AvailableServiceTypeLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & ServiceType_Label, "No 'Service Types' found. Please close this form and define at least one 'Service Type' in order to select this option")
				Else
					ServiceType_ServiceTypeLK = AvailableServiceTypeLK(0)
					RaisePropertyChanged("ServiceType_ServiceTypeLK")
				End If
			End If
			' These notices are raised on every path so the UI re-reads the checkbox. After the
			' empty-list message, the getter still returns False, so the box shows as unchecked
			' again.
			RaisePropertyChanged("ServiceType_IsChecked")
			RaisePropertyChanged("ServiceType_Visible")
			' OldValue was read before any change, so PropertyModified receives the checkbox state
			' from before this set.
			PropertyModified(Of Boolean)("ServiceType_IsChecked", OldValue, True)
		End Set
	End Property

	Public ReadOnly Property ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ServiceType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' A reference with no value hides the field in View mode. In other modes
						' it stays visible so the user can tick ServiceType_IsChecked.
						If Not ServiceType.HasValue Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ServiceType_ToolTip As String
		Get
			Dim ToolTipText As String = UserDefinedToolTip("ServiceType")
			If ToolTipText = "" Then ToolTipText = "Enter ServiceType"
			Return ToolTipText
		End Get
	End Property

#End Region

#Region " ActivitySection "

	<VSEditor("tblDiscountCode", "ActivitySection")>
	Public Property ActivitySection As Guid?
		Get
			If Bootstrapper.isDesignMode Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			ElseIf ItemModel IsNot Nothing Then
				If ItemModel.ActivitySection.HasValue Then
					Return ItemModel.ActivitySection
				Else
					Return Nothing
				End If
			ElseIf LKDiscountCodeViewModel IsNot Nothing Then
				' The lookup row is read as Guid? so an unset ActivitySection stays without a
				' value.
				Return LKDiscountCodeViewModel.GetValue(Of Guid?)("ActivitySection")
			Else
				Return Nothing
			End If
		End Get
		Set(value As Guid?)
			' Nothing is accepted here and clears the reference; ActivitySection_IsChecked relies
			' on this when it is unchecked.
			Dim OldValue As Guid? = ItemModel.ActivitySection
			If ChangePropertyValue(Of Guid?)(ItemModel.ActivitySection, value, "ActivitySection") Then RaisePropertyChanged("ActivitySection")
			PropertyModified(Of Guid?)("ActivitySection", OldValue, True)
		End Set
	End Property

	Public ReadOnly Property ActivitySection_Label As String
		Get
			Dim LabelDsc As String = ""
			If Not UserGetLabelDsc("ActivitySection", LabelDsc) Then LabelDsc = EnsembleViewModel.GetTextString("ActivitySection", "Activity Section")
			Return LabelDsc
		End Get
	End Property

	''' <summary>
	''' Mirrors ServiceType_IsChecked for ActivitySection: True exactly when ActivitySection has a
	''' value.
	''' </summary>
	Public Property ActivitySection_IsChecked As Boolean
		Get
			Return ActivitySection.HasValue
		End Get
		Set(value As Boolean)
			Dim OldValue As Boolean = ActivitySection.HasValue
			If Not value Then
				ActivitySection = Nothing
			Else
				' Checking with no entries in AvailableActivitySectionLK only shows a message.
				' Otherwise the first entry goes to ActivitySection_ActivitySectionLK.
				If AvailableActivitySectionLK.Count = 0 Then
					BaseViewModel.DisplayMessage("Select " & ActivitySection_Label, "No 'Activity Sections' found. Please close this form and define at least one 'Activity Section' in order to select this option")
				Else
					ActivitySection_ActivitySectionLK = AvailableActivitySectionLK(0)
					RaisePropertyChanged("ActivitySection_ActivitySectionLK")
				End If
			End If
			' Raised on every path, including the empty-list message, so a bound checkbox returns
			' to the getter's state.
			RaisePropertyChanged("ActivitySection_IsChecked")
			RaisePropertyChanged("ActivitySection_Visible")
			PropertyModified(Of Boolean)("ActivitySection_IsChecked", OldValue, True)
		End Set
	End Property

	Public ReadOnly Property ActivitySection_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ActivitySection")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
					If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
						' An ActivitySection with no value hides the field in View mode. In other
						' modes it is still shown so it can be switched on.
						If Not ActivitySection.HasValue Then Return False
						Return True
					End If
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property ActivitySection_ToolTip As String
		Get
			' As with the other tooltips, an empty or Nothing user text is replaced by "Enter
			' ActivitySection".
			Dim ToolTipText As String = UserDefinedToolTip("ActivitySection")
			If ToolTipText = "" Then ToolTipText = "Enter ActivitySection"
			Return ToolTipText
		End Get
	End Property

#End Region

End Class
