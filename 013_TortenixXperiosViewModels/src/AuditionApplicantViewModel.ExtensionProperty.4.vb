Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class AuditionApplicantViewModel : Inherits PupilActivityViewModel

	Public Overrides ReadOnly Property SiblingDiscount_Label() As String
		Get
			Dim lRetVal As String = ""
			' UserGetLabelDsc returns False when no user override exists. The language string is
			' then used, with the English text as its default.
			If (Me.UserGetLabelDsc("SiblingDiscount", lRetVal) = False) Then
				Return XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
			Else
				Return lRetVal
			End If
		End Get
	End Property
	Public Overrides ReadOnly Property SiblingDiscount_Visible() As Boolean
		Get
			' The user-code check decides first. With ReturnBasedOnContextProperty, Normal mode
			' hides a zero discount, and every other view mode always shows the field. Any
			' unrecognised result hides it.
			Select Case Me.UserCodeCheckVisibility("SiblingDiscount")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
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
	Public Overrides ReadOnly Property SiblingDiscount_ToolTip() As String
		Get
			' A user-defined tooltip takes precedence, and the language lookup is used only when
			' it is empty.
			Dim lRetVal As String = Me.UserDefinedToolTip("SiblingDiscount")
			If (lRetVal = "") Then
				lRetVal = XperiosLanguage.GetLanguageString("SiblingDiscount_ToolTip", "")
			End If
			Return lRetVal
		End Get
	End Property

	Public Overrides Property SiblingDiscountType() As String
		Get
			' In design mode, sample values are returned so the designer can render without a
			' loaded record.
			If (Bootstrapper.IsDesignMode) Then
				Return "(SiblingDiscountType Value)"
			Else
				' Reads come from the item model first, then from the lookup view model, and
				' finally fall back to Nothing.
				If (Me.ItemModel IsNot Nothing) Then
					Return Me.ItemModel.SiblingDiscountType
				Else
					If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then Return Me.LKAuditionApplicantViewModel.GetValue(Of String)("SiblingDiscountType")
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			' A Nothing value is ignored, so this field cannot be cleared to Nothing through the
			' setter. An empty string is still accepted.
			If (value Is Nothing) Then Return
			If (Me.ItemModel Is Nothing) Then Return
			Dim lOldValue As String = Me.ItemModel.SiblingDiscountType
			' The old value is captured first because ChangePropertyValue writes into the model
			' field. Change notification is raised only when the value really differs.
			If (Me.ChangePropertyValue(Me.ItemModel.SiblingDiscountType, value, "SiblingDiscountType")) Then Me.RaisePropertyChanged("SiblingDiscountType")
			' The record, its parent collection and this view model are marked modified on every
			' assignment, even when the new value equals the old one.
			Me.ItemModel.MarkAsModified()
			' When attached, the containing collection is also flagged so that it registers the
			' change.
			If (Me.Attached) Then Me.ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("SiblingDiscountType", lOldValue, True)
		End Set
	End Property
	Public Overrides ReadOnly Property SiblingDiscountType_Label() As String
		Get
			Dim lRetVal As String = ""
			If (Me.UserGetLabelDsc("SiblingDiscountType", lRetVal) = False) Then
				Return XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
			Else
				Return lRetVal
			End If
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
						' In VB, comparing Nothing to "" with = gives True. A missing type is
						' therefore hidden the same way as an empty one.
						If (Me.SiblingDiscountType = "") Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public Overrides ReadOnly Property SiblingDiscountType_ToolTip() As String
		Get
			Dim lRetVal As String = Me.UserDefinedToolTip("SiblingDiscountType")
			If (lRetVal = "") Then
				lRetVal = XperiosLanguage.GetLanguageString("SiblingDiscountType_ToolTip", "")
			End If
			Return lRetVal
		End Get
	End Property

	Public ReadOnly Property SiblingDiscountValue_Formatted() As String
		Get
			Dim lRetVal As String = ""
			If (Me.UserGetFormattedValue("SiblingDiscountValue", lRetVal) = False) Then
				' "{0}" uses the general format of the current culture, so 12.5 is shown as "12.5"
				' under an English culture.
				Return String.Format("{0}", Me.SiblingDiscountValue)
			Else
				Return lRetVal
			End If
		End Get
	End Property
	Public Overrides Property SiblingDiscountValue() As Single
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return 1
			Else
				If (Me.ItemModel IsNot Nothing) Then
					Return Me.ItemModel.SiblingDiscountValue
				Else
					If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then Return Me.LKAuditionApplicantViewModel.GetValue(Of Single)("SiblingDiscountValue")
					' With no model and no lookup view model, the value reads as 0, which the
					' visibility rule below treats as "not set".
					Return 0
				End If
			End If
		End Get
		Set(ByVal value As Single)
			If (Me.ItemModel Is Nothing) Then Return
			Dim lOldValue As Single = Me.ItemModel.SiblingDiscountValue
			' When the value changes, the formatted text is refreshed too, because it is derived
			' from this value.
			If (Me.ChangePropertyValue(Me.ItemModel.SiblingDiscountValue, value, "SiblingDiscountValue")) Then
				Me.RaisePropertyChanged("SiblingDiscountValue")
				Me.RaisePropertyChanged("SiblingDiscountValue_Formatted")
			End If
			Me.ItemModel.MarkAsModified()
			If (Me.Attached) Then Me.ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("SiblingDiscountValue", lOldValue, True)
		End Set
	End Property
	Public Overrides ReadOnly Property SiblingDiscountValue_Label() As String
		Get
			Dim lRetVal As String = ""
			If (Me.UserGetLabelDsc("SiblingDiscountValue", lRetVal) = False) Then
				Return XperiosLanguage.GetLanguageString("SiblingDiscountValue", "Sibling Discount Value")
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
	Public Overrides ReadOnly Property SiblingDiscountValue_ToolTip() As String
		Get
			Dim lRetVal As String = Me.UserDefinedToolTip("SiblingDiscountValue")
			If (lRetVal = "") Then
				lRetVal = ""
			End If
			Return lRetVal
		End Get
	End Property

	Public ReadOnly Property Status_Formatted() As String
		Get
			Dim lRetVal As String = ""
			If (Me.UserGetFormattedValue("Status", lRetVal) = False) Then
				' A Nothing status returns "" before the Select, and any code not listed below
				' also gives "".
				If (Me.Status Is Nothing) Then Return ""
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
	Public Overrides Property Status() As String
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return "A"
			Else
				If (Me.ItemModel IsNot Nothing) Then
					Return Me.ItemModel.Status
				Else
					If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then Return Me.LKAuditionApplicantViewModel.GetValue(Of String)("Status")
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If (value Is Nothing) Then Return
			If (Me.ItemModel Is Nothing) Then Return
			Dim lOldValue As String = Me.ItemModel.Status
			If (Me.ChangePropertyValue(Me.ItemModel.Status, value, "Status")) Then
				' Status_Formatted is derived from Status, so it is raised together with Status.
				Me.RaisePropertyChanged("Status")
				Me.RaisePropertyChanged("Status_Formatted")
			End If
			Me.ItemModel.MarkAsModified()
			If (Me.Attached) Then Me.ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("Status", lOldValue, True)
		End Set
	End Property
	Public Overrides ReadOnly Property Status_Label() As String
		Get
			Dim lRetVal As String = ""
			If (Me.UserGetLabelDsc("Status", lRetVal) = False) Then
				Return XperiosLanguage.GetLanguageString("Status", "Status")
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
						' A Nothing status equals "" under VB string comparison, so it is hidden
						' in Normal mode just like an empty status.
						If (Me.Status = "") Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_Active_Visible() As Boolean
		Get
			' Each status option follows the same rule, except that the context case always shows
			' the option whatever the current status is.
			Select Case Me.UserCodeCheckVisibility("Status_Active")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_Cancelled_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Status_Cancelled")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_TransferEvent_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Status_TransferEvent")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_TransferGroup_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Status_TransferGroup")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_Invited_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Status_Invited")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_ModificationRequested_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Status_ModificationRequested")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_RequestedCancellation_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Status_RequestedCancellation")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property Status_TransferStudy_Visible() As Boolean
		Get
			Select Case Me.UserCodeCheckVisibility("Status_TransferStudy")
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnFalse
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnTrue
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.ReturnBasedOnContextProperty
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property Status_ToolTip() As String
		Get
			Dim lRetVal As String = Me.UserDefinedToolTip("Status")
			If (lRetVal = "") Then
				lRetVal = XperiosLanguage.GetLanguageString("Status_ToolTip", "A-Active, C-Cancelled")
			End If
			Return lRetVal
		End Get
	End Property

	Public Overrides Property Subsidy() As Guid?
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If (Me.ItemModel IsNot Nothing) Then
					' Nothing is returned unchanged when no subsidy is set, which keeps
					' Subsidy_IsChecked False.
					If (Me.ItemModel.Subsidy IsNot Nothing) Then
						Return Me.ItemModel.Subsidy
					Else
						Return Nothing
					End If
				Else
					If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then Return Me.LKAuditionApplicantViewModel.GetValue(Of Guid?)("Subsidy")
				End If
				Return Nothing
			End If
		End Get
		Set(ByVal value As Guid?)
			' Unlike the string setters, Nothing is accepted here, and unchecking
			' Subsidy_IsChecked relies on that to clear the subsidy.
			If (Me.ItemModel Is Nothing) Then Return
			Dim lOldValue As Guid? = Me.ItemModel.Subsidy
			If (Me.ChangePropertyValue(Of Guid?)(Me.ItemModel.Subsidy, value, "Subsidy")) Then
				Me.RaisePropertyChanged("Subsidy")
				' Subsidy_Visible depends on whether Subsidy is Nothing in Normal mode, so it has
				' to be re-evaluated after every change.
				Me.RaisePropertyChanged("Subsidy_Visible")
				' The lookup selection is rebound so that it matches the new subsidy.
				Me.RaisePropertyChanged("Subsidy_SubsidyLK")
			End If
			Me.ItemModel.MarkAsModified()
			If (Me.Attached) Then Me.ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("Subsidy", lOldValue, True)
		End Set
	End Property
	Public Overrides ReadOnly Property Subsidy_Label() As String
		Get
			Dim lRetVal As String = ""
			If (Me.UserGetLabelDsc("Subsidy", lRetVal) = False) Then
				Return XperiosLanguage.GetLanguageString("Subsidy", "Subsidy")
			Else
				Return lRetVal
			End If
		End Get
	End Property
	Public Overrides Property Subsidy_IsChecked() As Boolean
		Get
			' The checkbox reflects whether any subsidy is set. No separate flag is stored.
			Return Not (Me.Subsidy Is Nothing)
		End Get
		Set(ByVal value As Boolean)
			' The old state is taken from Subsidy before any change, so PropertyModified receives
			' the checkbox state as it was.
			Dim lOldValue As Boolean = (Me.Subsidy IsNot Nothing)
			If (value = False) Then
				Me.Subsidy = Nothing
			Else
				' Checking the box with no subsidies available shows a message and leaves Subsidy
				' as Nothing. Subsidy_IsChecked is still raised below, so a bound checkbox reads
				' False again.
				If (Me.AvailableSubsidyLK.Count = 0) Then
					BaseViewModel.DisplayMessage("Select " & Me.Subsidy_Label(), "No 'Subsidys' found. Please close this form and define at least one 'Subsidy' in order to select this option")
				Else
					' The first available subsidy becomes the default selection.
					Me.Subsidy_SubsidyLK = Me.AvailableSubsidyLK(0)
					Me.RaisePropertyChanged("Subsidy_SubsidyLK")
				End If
			End If
			' Both notifications are raised on every assignment, whether the subsidy changed or
			' not.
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
						' Normal mode hides the field when no subsidy is set, and other view modes
						' always show it.
						If (Me.Subsidy Is Nothing) Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public Overrides ReadOnly Property Subsidy_ToolTip() As String
		Get
			Dim lRetVal As String = Me.UserDefinedToolTip("Subsidy")
			If (lRetVal = "") Then
				lRetVal = ""
			End If
			Return lRetVal
		End Get
	End Property

	Public ReadOnly Property SubsidyAmt_Formatted() As String
		Get
			Dim lRetVal As String = ""
			If (Me.UserGetFormattedValue("SubsidyAmt", lRetVal) = False) Then
				' "{0:c}" formats as currency in the current culture, so 12.5 is shown as "$12.50"
				' under en-US.
				Return String.Format("{0:c}", Me.SubsidyAmt)
			Else
				Return lRetVal
			End If
		End Get
	End Property
	Public Overrides Property SubsidyAmt() As Decimal
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return 1
			Else
				If (Me.ItemModel IsNot Nothing) Then
					Return Me.ItemModel.SubsidyAmt
				Else
					If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then Return Me.LKAuditionApplicantViewModel.GetValue(Of Decimal)("SubsidyAmt")
					' Nothing converts to 0 for a Decimal, so a record with no source reads as
					' zero rather than failing.
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As Decimal)
			If (Me.ItemModel Is Nothing) Then Return
			Dim lOldValue As Decimal = Me.ItemModel.SubsidyAmt
			If (Me.ChangePropertyValue(Me.ItemModel.SubsidyAmt, value, "SubsidyAmt")) Then
				Me.RaisePropertyChanged("SubsidyAmt")
				Me.RaisePropertyChanged("SubsidyAmt_Formatted")
			End If
			Me.ItemModel.MarkAsModified()
			If (Me.Attached) Then Me.ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("SubsidyAmt", lOldValue, True)
		End Set
	End Property
	Public Overrides ReadOnly Property SubsidyAmt_Label() As String
		Get
			Dim lRetVal As String = ""
			If (Me.UserGetLabelDsc("SubsidyAmt", lRetVal) = False) Then
				Return XperiosLanguage.GetLanguageString("SubsidyAmt", "Subsidy Amt")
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
						' Normal mode hides a zero subsidy amount, and other view modes show it.
						If (Me.SubsidyAmt = 0) Then Return False Else Return True
					Else
						Return True
					End If
				Case Else
					Return False
			End Select
		End Get
	End Property
	Public Overrides ReadOnly Property SubsidyAmt_ToolTip() As String
		Get
			Dim lRetVal As String = Me.UserDefinedToolTip("SubsidyAmt")
			If (lRetVal = "") Then
				lRetVal = ""
			End If
			Return lRetVal
		End Get
	End Property

	Public Overrides Property Tags() As String
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return "(Tags Value)"
			Else
				If (Me.ItemModel IsNot Nothing) Then
					Return Me.ItemModel.Tags
				Else
					If (Me.LKAuditionApplicantViewModel IsNot Nothing) Then Return Me.LKAuditionApplicantViewModel.GetValue(Of String)("Tags")
					Return Nothing
				End If
			End If
		End Get
		Set(ByVal value As String)
			If (value Is Nothing) Then Return
			If (Me.ItemModel Is Nothing) Then Return
			Dim lOldValue As String = Me.ItemModel.Tags
			If (Me.ChangePropertyValue(Me.ItemModel.Tags, value, "Tags")) Then Me.RaisePropertyChanged("Tags")
			Me.ItemModel.MarkAsModified()
			If (Me.Attached) Then Me.ParentCollection.Modified = True
			Me.Modified = True
			Me.PropertyModified("Tags", lOldValue, True)
		End Set
	End Property
	Public Overrides ReadOnly Property Tags_Label() As String
		Get
			Dim lRetVal As String = ""
			If (Me.UserGetLabelDsc("Tags", lRetVal) = False) Then
				Return XperiosLanguage.GetLanguageString("Tags", "Tags")
			Else
				Return lRetVal
			End If
		End Get
	End Property

End Class
