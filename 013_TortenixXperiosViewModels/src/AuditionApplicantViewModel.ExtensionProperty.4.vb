' Provides display logic for the sibling-discount, status and subsidy fields of
' AuditionApplicantViewModel. Each _Visible property first asks UserCodeCheckVisibility for a
' verdict on the field name, then returns it directly or, when told to decide from context, hides
' an empty field only in Normal view mode. Each _Formatted property lets UserGetFormattedValue
' supply the text first and falls back to a built-in format. Subsidy_IsChecked adds or clears a
' Subsidy, picking the first available lookup entry, and raises change notifications so bound
' views refresh the dependent visibility.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel

	Public Overrides ReadOnly Property SiblingDiscount_Visible() As Boolean
		Get
			' Any verdict other than the three handled values falls to Case Else and hides the
			' field.
			Select Case Me.UserCodeCheckVisibility("SiblingDiscount")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					' Outside Normal view mode the field is shown even when empty; in Normal mode
					' a SiblingDiscount of 0 hides it, while 5 shows it.
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
						If (Me.SiblingDiscount = 0) Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property SiblingDiscountType_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SiblingDiscountType")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
						' VB string equality treats Nothing like "", so a Nothing
						' SiblingDiscountType is hidden here too.
						If (Me.SiblingDiscountType = "") Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property SiblingDiscountValue_Formatted() As String
		Get
			Dim lRetVal As String = ""
			' A False return means user code gave no custom text, so the raw value is formatted
			' with "{0}"; otherwise lRetVal holds the text it filled in.
			If (Me.UserGetFormattedValue("SiblingDiscountValue", lRetVal) = False) Then
				Return String.Format("{0}", Me.SiblingDiscountValue)
			Else
				Return lRetVal
			End If
		End Get
	End Property
	Public Overrides ReadOnly Property SiblingDiscountValue_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SiblingDiscountValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
						If (Me.SiblingDiscountValue = 0) Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Status_Formatted() As String
		Get
			Dim lRetVal As String = ""
			If (Me.UserGetFormattedValue("Status", lRetVal) = False) Then
				' Status Nothing yields empty text before the code table is consulted.
				If (Me.Status Is Nothing) Then Return ""
				' Single-letter status codes map to display text; any code not listed, including
				' "", yields empty text.
				Select Case Me.Status
					Case "A"
						Return "Active"
					Case "C"
						Return "Cancelled"
					Case "E"
						Return "Transferred to Event"
					Case "G"
						Return "Transferred to Group"
					Case "I"
						Return "Invited"
					Case "M"
						Return "Modification Requested"
					Case "R"
						Return "RequestedCancellation"
					Case "S"
						Return "Transferred to Study"
					Case Else
						Return ""
				End Select
			Else
				Return lRetVal
			End If
		End Get
	End Property
	Public Overrides ReadOnly Property Status_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Status")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
						' Because VB compares Nothing equal to "", a missing Status is hidden in
						' Normal mode as well.
						If (Me.Status = "") Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property


	Public Overrides Property Subsidy_IsChecked() As Boolean
		Get
			Return Not (Me.Subsidy Is Nothing)
		End Get
		Set(ByVal value As Boolean)
			' The previous checked state is captured before any change so it can be reported to
			' PropertyModified.
			Dim lOldValue As Boolean = (Me.Subsidy IsNot Nothing)
			If (value = False) Then
				Me.Subsidy = Nothing
			Else
				' With no lookup entries the user gets a message and no Subsidy is assigned,
				' though the notifications below still fire.
				If (Me.AvailableSubsidyLK.Count = 0) Then
					BaseViewModel.DisplayMessage("Select " & Me.Subsidy_Label(), "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
				Else
					' The first available entry becomes the default; with three entries, index 0
					' is chosen.
					Me.Subsidy_SubsidyLK = Me.AvailableSubsidyLK(0)
					Me.RaisePropertyChanged("Subsidy_SubsidyLK")
				End If
			End If
			' Subsidy_Visible depends on whether Subsidy is set, so it is re-announced along with
			' the checkbox itself.
			Me.RaisePropertyChanged("Subsidy_IsChecked")
			Me.RaisePropertyChanged("Subsidy_Visible")
			Me.PropertyModified("Subsidy_IsChecked", lOldValue, True)
		End Set
	End Property
	Public Overrides ReadOnly Property Subsidy_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Subsidy")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
						If (Me.Subsidy Is Nothing) Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property SubsidyAmt_Formatted() As String
		Get
			Dim lRetVal As String = ""
			If (Me.UserGetFormattedValue("SubsidyAmt", lRetVal) = False) Then
				' "{0:c}" renders SubsidyAmt as currency in the current culture, e.g. 12.5 as a
				' currency string.
				Return String.Format("{0:c}", Me.SubsidyAmt)
			Else
				Return lRetVal
			End If
		End Get
	End Property
	Public Overrides ReadOnly Property SubsidyAmt_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("SubsidyAmt")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					If (Me.ViewMode = TortenixCoreEnums.ViewModeEnum.Normal) Then
						' A SubsidyAmt of 0 is treated as empty and hidden in Normal mode.
						If (Me.SubsidyAmt = 0) Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property


End Class
