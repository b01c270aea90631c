' Exposes each field of a tuition applicant record (Fee, FinishDate, Gender, GoodsValue, HireID,
' HireRequired) to the view as a bindable property, with a matching label, tooltip, visibility
' flag and, for some fields, a formatted text and a checkbox. Getters read from ItemModel when it
' is loaded, fall back to LKTuitionApplicantViewModel by field name, and return fixed sample
' values in design mode. Setters write only into ItemModel, raise change notifications for the
' property and its derived properties, and flag the item and its parent collection as modified.
' Labels, tooltips, formats and visibility first ask the User* hooks and use built-in defaults
' only when those hooks give nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel
	'*****************************************************************************************************
	'* 19022023 Designer-Specific Code
	'*
	'* Code in this region may be overwritten by the Template Designer
	'*
	'* It is more likely that you will have greater control over your code by placing it in a higher
	'* level class, i.e the class you derive from this class
	'*****************************************************************************************************

#Region "DesignerSpecificCode"
#Region "Property XXX"
	''' <summary>
	''' Returns whatever UserDefinedToolTip supplies for the "DiscountDsc" key, so any tooltip text
	''' comes from that hook alone.
	''' </summary>
	Public Overrides ReadOnly Property DiscountDsc_ToolTip As String
		Get
			Dim tool_tip As String = UserDefinedToolTip("DiscountDsc")
			If (tool_tip = "") Then
				tool_tip = ""
			End If

			Return tool_tip
		End Get
	End Property
#End Region

#Region "Property XXX"
	''' <summary>
	''' A user-supplied format wins; otherwise the value is shown as currency in the current
	''' culture, so 1234.5 under en-US becomes "$1,234.50".
	''' </summary>
	Public ReadOnly Property Fee_Formatted As String
		Get
			Dim format_value As String = ""
			If (UserGetFormattedValue("Fee", format_value) = False) Then
				Return String.Format("{0:c}", Fee)
			Else
				Return format_value
			End If
		End Get
	End Property

	''' <summary>
	''' Reads in a fixed order: a sample value in the designer, then the loaded ItemModel, then the
	''' lookup view model by the field name "Fee", else the default.
	''' </summary>
	Public Overrides Property Fee As Decimal
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return 1

			ElseIf (ItemModel IsNot Nothing) Then
				Return ItemModel.Fee


			ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
				Return LKTuitionApplicantViewModel.GetValue(Of Decimal)("Fee")

			Else
				' Nothing converts to the Decimal default, so callers see 0 rather than a null.
				Return Nothing
			End If
		End Get
		Set(ByVal value As Decimal)
			' Only a loaded ItemModel can be written to; without one the assignment is dropped and
			' no notification or modified flag is raised.
			If (ItemModel IsNot Nothing) Then
				' Captured before ChangePropertyValue runs so that PropertyModified below receives
				' the value as it was before this assignment.
				Dim original_value As Decimal = ItemModel.Fee


				' Notifications are raised only when ChangePropertyValue reports a change;
				' Fee_Formatted is included because its text derives from Fee.
				If (ChangePropertyValue(Of Decimal)(ItemModel.Fee, value, "Fee")) Then
					RaisePropertyChanged("Fee")
					RaisePropertyChanged("Fee_Formatted")

				End If
				' These flags are set on every assignment, even when the new value equals the old
				' one and no notification was raised above.
				ItemModel.MarkAsModified()
				' ParentCollection is touched only while the item is Attached, so a detached item
				' can be edited without a collection.
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True

				PropertyModified("Fee", original_value, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property Fee_Label As String
		Get
			Dim label As String = ""
			' When no user label is defined, the language table is looked up by the field key,
			' with "Fee" as the fallback text.
			If (UserGetLabelDsc("Fee", label) = False) Then
				Return XperiosLanguage.GetLanguageString("Fee", "Fee")
			Else
				Return label
			End If
		End Get
	End Property

	Public Overrides ReadOnly Property Fee_Visible As Boolean
		Get
			' Hidden and VisibleEnabled from the user hook are final; under DefaultBehaviour, Edit
			' mode hides a zero fee. For example, Fee = 0 in Edit mode returns False, while the
			' same value in any other mode returns True. Unrecognised hook results hide the field.
			Select Case UserCodeCheckVisibility("Fee")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEnabled : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultBehaviour
					If (ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then
						If (Fee = 0) Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property Fee_ToolTip As String
		Get
			Dim tool_tip As String = UserDefinedToolTip("Fee")
			If (tool_tip = "") Then
				tool_tip = ""
			End If

			Return tool_tip
		End Get
	End Property
#End Region

#Region "Property XXX"
	''' <summary>
	''' Stays empty when there is no user format and no date; otherwise the date is printed as
	''' two-digit day, abbreviated month name and two-digit year in the UI culture.
	''' </summary>
	Public ReadOnly Property FinishDate_Formatted As String
		Get
			Dim format_value As String = ""
			If (UserGetFormattedValue("FinishDate", format_value) = False) Then
				If (FinishDate.HasValue) Then
					format_value = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FinishDate)
				End If
			End If
			Return format_value
		End Get
	End Property

	''' <summary>
	''' Same read order as Fee, but a missing date stays Nothing instead of becoming a default
	''' value.
	''' </summary>
	Public Overrides Property FinishDate As DateTime?
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return CDate("01-Jan-2000")

			ElseIf (ItemModel IsNot Nothing) Then
				If (ItemModel.FinishDate.HasValue) Then
					Return ItemModel.FinishDate
				Else
					Return Nothing
				End If


			ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
				Return LKTuitionApplicantViewModel.GetValue(Of DateTime?)("FinishDate")

			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As DateTime?)
			If (ItemModel IsNot Nothing) Then
				Dim original_value As DateTime? = ItemModel.FinishDate


				If (ChangePropertyValue(Of DateTime?)(ItemModel.FinishDate, value, "FinishDate")) Then
					RaisePropertyChanged("FinishDate")
					RaisePropertyChanged("FinishDate_Formatted")
					' FinishDate_Visible is refreshed here because, in Edit mode, it depends on
					' whether the date is set.
					RaisePropertyChanged("FinishDate_Visible")

				End If
				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True

				PropertyModified("FinishDate", original_value, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property FinishDate_Label As String
		Get
			Dim label As String = ""
			If (UserGetLabelDsc("FinishDate", label) = False) Then
				Return XperiosLanguage.GetLanguageString("FinishDate", "Finish Date")
			Else
				Return label
			End If
		End Get
	End Property
	''' <summary>
	''' The checkbox holds no state of its own: it is checked exactly when FinishDate has a value.
	''' </summary>
	Public Overrides Property FinishDate_IsChecked As Boolean
		Get
			Return FinishDate.HasValue
		End Get
		Set(ByVal value As Boolean)
			Dim is_checked = FinishDate.HasValue

			' Checking stores today's date with the time cleared, and unchecking clears it. Both
			' go through the FinishDate setter, so with no ItemModel nothing is stored and the box
			' reads back unchecked.
			FinishDate = If(value, DateTime.Now.Date, CType(Nothing, DateTime?))
			RaisePropertyChanged("FinishDate_IsChecked")
			RaisePropertyChanged("FinishDate_Visible")

			' Reports the checked state from before this assignment, read ahead of the change.
			PropertyModified("FinishDate_IsChecked", is_checked, True)
		End Set
	End Property

	Public Overrides ReadOnly Property FinishDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FinishDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEnabled : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultBehaviour
					If (ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then
						If (FinishDate Is Nothing) Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property FinishDate_ToolTip As String
		Get
			Dim tool_tip As String = UserDefinedToolTip("FinishDate")
			If (tool_tip = "") Then
				tool_tip = ""
			End If

			Return tool_tip
		End Get
	End Property
#End Region

#Region "Property XXX"
	''' <summary>
	''' VSEditor ties this property to the Gender column of tblTuitionApplicant; the value is a
	''' nullable Guid key rather than text.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "Gender")>
	Public Property Gender As Guid?
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			ElseIf (ItemModel IsNot Nothing) Then
				If (ItemModel.Gender.HasValue) Then
					Return ItemModel.Gender
				Else
					Return Nothing
				End If


			ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
				Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("Gender")

			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As Guid?)
			If (ItemModel IsNot Nothing) Then
				Dim original_value As Guid? = ItemModel.Gender


				If (ChangePropertyValue(Of Guid?)(ItemModel.Gender, value, "Gender")) Then
					RaisePropertyChanged("Gender")
					RaisePropertyChanged("Gender_Visible")
					' Gender_GenderLK is refreshed because it presents the same key as a lookup
					' item.
					RaisePropertyChanged("Gender_GenderLK")

				End If
				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True

				PropertyModified("Gender", original_value, True)
			End If
		End Set
	End Property

	Public ReadOnly Property Gender_Label As String
		Get
			Dim label As String = ""
			If (UserGetLabelDsc("Gender", label) = False) Then
				Return XperiosLanguage.GetLanguageString("Gender", "Gender")
			Else
				Return label
			End If
		End Get
	End Property
	Public Property Gender_IsChecked As Boolean
		Get
			Return Gender.HasValue
		End Get
		Set(ByVal value As Boolean)
			Dim is_checked = Gender.HasValue

			' Unchecking clears Gender. Checking with an empty AvailableGenderLK only shows a
			' message and leaves Gender unset. Otherwise the first available entry is picked
			' through Gender_GenderLK.
			If (value = False) Then
				Gender = Nothing

			ElseIf (AvailableGenderLK.Count = 0) Then
				' The message title reuses Gender_Label, so a user-defined label also appears in
				' this prompt.
				DisplayMessage("Select " & Gender_Label, "No 'Genders' found. Please close this form and define at least one 'Gender' in order to select this option")
			Else
				Gender_GenderLK = AvailableGenderLK(0)
				' Raised explicitly after the assignment, so a binding to Gender_GenderLK is
				' refreshed on this path as well.
				RaisePropertyChanged("Gender_GenderLK")
			End If
			RaisePropertyChanged("Gender_IsChecked")
			RaisePropertyChanged("Gender_Visible")

			PropertyModified("Gender_IsChecked", is_checked, True)
		End Set
	End Property

	Public ReadOnly Property Gender_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Gender")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEnabled : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultBehaviour
					If (ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then
						' Same rule as FinishDate_Visible: in Edit mode an unset Gender hides the
						' field.
						If (Gender Is Nothing) Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property Gender_ToolTip As String
		Get
			Dim tool_tip As String = UserDefinedToolTip("Gender")
			If (tool_tip = "") Then
				tool_tip = ""
			End If

			Return tool_tip
		End Get
	End Property
#End Region

#Region "Property XXX"
	''' <summary>
	''' Uses the same currency fallback as Fee_Formatted when no user format is supplied.
	''' </summary>
	Public ReadOnly Property GoodsValue_Formatted As String
		Get
			Dim format_value As String = ""
			If (UserGetFormattedValue("GoodsValue", format_value) = False) Then
				Return String.Format("{0:c}", GoodsValue)
			Else
				Return format_value
			End If
		End Get
	End Property

	''' <summary>
	''' Same read order as Fee, with GoodsValue as the lookup key and 1 as the designer sample.
	''' </summary>
	Public Overrides Property GoodsValue As Decimal
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return 1

			ElseIf (ItemModel IsNot Nothing) Then
				Return ItemModel.GoodsValue


			ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
				Return LKTuitionApplicantViewModel.GetValue(Of Decimal)("GoodsValue")

			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As Decimal)
			' Same write sequence as Fee: notify only on a real change, then always mark the item,
			' the attached collection and this view model as modified.
			If (ItemModel IsNot Nothing) Then
				Dim original_value As Decimal = ItemModel.GoodsValue


				If (ChangePropertyValue(Of Decimal)(ItemModel.GoodsValue, value, "GoodsValue")) Then
					RaisePropertyChanged("GoodsValue")
					RaisePropertyChanged("GoodsValue_Formatted")

				End If
				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True

				PropertyModified("GoodsValue", original_value, True)
			End If
		End Set
	End Property

	Public Overrides ReadOnly Property GoodsValue_Label As String
		Get
			Dim label As String = ""
			If (UserGetLabelDsc("GoodsValue", label) = False) Then
				Return XperiosLanguage.GetLanguageString("GoodsValue", "Goods Value")
			Else
				Return label
			End If
		End Get
	End Property

	''' <summary>
	''' Under DefaultBehaviour a GoodsValue of 0 is hidden in Edit mode, as with Fee.
	''' </summary>
	Public Overrides ReadOnly Property GoodsValue_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("GoodsValue")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEnabled : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultBehaviour
					If (ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then
						If (GoodsValue = 0) Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property GoodsValue_ToolTip As String
		Get
			Dim tool_tip As String = UserDefinedToolTip("GoodsValue")
			If (tool_tip = "") Then
				tool_tip = ""
			End If

			Return tool_tip
		End Get
	End Property
#End Region

#Region "Property XXX"
	''' <summary>
	''' HireID is a nullable Guid mapped to the HireID column; its getter and setter follow the same
	''' pattern as Gender.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "HireID")>
	Public Property HireID As Guid?
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			ElseIf (ItemModel IsNot Nothing) Then
				If (ItemModel.HireID.HasValue) Then
					Return ItemModel.HireID
				Else
					Return Nothing
				End If


			ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
				Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("HireID")

			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As Guid?)
			If (ItemModel IsNot Nothing) Then
				Dim original_value As Guid? = ItemModel.HireID


				If (ChangePropertyValue(Of Guid?)(ItemModel.HireID, value, "HireID")) Then
					RaisePropertyChanged("HireID")
					RaisePropertyChanged("HireID_Visible")
					' HireID_HireIDLK is refreshed because it reflects the same key.
					RaisePropertyChanged("HireID_HireIDLK")

				End If
				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True

				PropertyModified("HireID", original_value, True)
			End If
		End Set
	End Property

	Public ReadOnly Property HireID_Label As String
		Get
			Dim label As String = ""
			If (UserGetLabelDsc("HireID", label) = False) Then
				Return XperiosLanguage.GetLanguageString("HireID", "Hire ID")
			Else
				Return label
			End If
		End Get
	End Property
	''' <summary>
	''' Like the other checkbox properties, its state is derived from HireID.HasValue.
	''' </summary>
	Public Property HireID_IsChecked As Boolean
		Get
			Return HireID.HasValue
		End Get
		Set(ByVal value As Boolean)
			Dim is_checked = HireID.HasValue

			' Only the False branch changes data, by clearing HireID; a True assignment only
			' raises the notifications below.
			If (value = False) Then
				HireID = Nothing

			End If
			RaisePropertyChanged("HireID_IsChecked")
			RaisePropertyChanged("HireID_Visible")

			' Reports the checked state from before this assignment.
			PropertyModified("HireID_IsChecked", is_checked, True)
		End Set
	End Property

	Public ReadOnly Property HireID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEnabled : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultBehaviour
					If (ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then
						If (HireID Is Nothing) Then
							Return False
						Else
							Return True
						End If
					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	Public ReadOnly Property HireID_ToolTip As String
		Get
			Dim tool_tip As String = UserDefinedToolTip("HireID")
			If (tool_tip = "") Then
				tool_tip = ""
			End If

			Return tool_tip
		End Get
	End Property
#End Region

#Region "Property XXX"



#End Region

#Region "Property XXX"





#End Region

#Region "Property XXX"
	''' <summary>
	''' A plain Boolean, so there is no checkbox wrapper; in design mode it reads as False.
	''' </summary>
	<VSEditor("tblTuitionApplicant", "HireRequired")>
	Public Property HireRequired As Boolean
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return False

			ElseIf (ItemModel IsNot Nothing) Then
				Return ItemModel.HireRequired


			ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
				Return LKTuitionApplicantViewModel.GetValue(Of Boolean)("HireRequired")

			Else
				' Nothing converts to False for a Boolean, so without a model or lookup the flag
				' reads as not required.
				Return Nothing
			End If
		End Get
		Set(ByVal value As Boolean)
			If (ItemModel IsNot Nothing) Then
				Dim original_value As Boolean = ItemModel.HireRequired


				' Only HireRequired itself is notified, as no formatted or visibility property
				' depends on its value here.
				If (ChangePropertyValue(Of Boolean)(ItemModel.HireRequired, value, "HireRequired")) Then
					RaisePropertyChanged("HireRequired")

				End If
				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True

				PropertyModified("HireRequired", original_value, True)
			End If
		End Set
	End Property

	Public ReadOnly Property HireRequired_Label As String
		Get
			Dim label As String = ""
			If (UserGetLabelDsc("HireRequired", label) = False) Then
				Return XperiosLanguage.GetLanguageString("HireRequired", "Hire Required")
			Else
				Return label
			End If
		End Get
	End Property

	''' <summary>
	''' Under DefaultBehaviour this field is visible in every view mode, whatever its value; only
	''' the user hook can hide it.
	''' </summary>
	Public ReadOnly Property HireRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireRequired")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEnabled : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultBehaviour
					If (ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then
						Return True

					Else
						Return True
					End If
				Case Else : Return False
			End Select
		End Get
	End Property

	''' <summary>
	''' Tooltip text comes only from UserDefinedToolTip for the "HireRequired" key.
	''' </summary>
	Public ReadOnly Property HireRequired_ToolTip As String
		Get
			Dim tool_tip As String = UserDefinedToolTip("HireRequired")
			If (tool_tip = "") Then
				tool_tip = ""
			End If

			Return tool_tip
		End Get
	End Property
#End Region
#End Region

End Class
