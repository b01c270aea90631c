' Lines of another version moved out of TuitionApplicantViewModel.4.3.vb (out of the build, see the vbproj)
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel

	<VSEditor("tblTuitionApplicant", "HireInformationForm")>
	Public Property HireInformationForm As Guid?
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")

			ElseIf (ItemModel IsNot Nothing) Then
				If (ItemModel.HireInformationForm.HasValue) Then
					Return ItemModel.HireInformationForm
				Else
					Return Nothing
				End If


			ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
				Return LKTuitionApplicantViewModel.GetValue(Of Guid?)("HireInformationForm")

			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As Guid?)
			If (ItemModel IsNot Nothing) Then
				Dim original_value As Guid? = ItemModel.HireInformationForm


				If (ChangePropertyValue(Of Guid?)(ItemModel.HireInformationForm, value, "HireInformationForm")) Then
					RaisePropertyChanged("HireInformationForm")
					RaisePropertyChanged("HireInformationForm_Visible")
					RaisePropertyChanged("HireInformationForm_HireInformationFormLK")

				End If
				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True

				PropertyModified("HireInformationForm", original_value, True)
			End If
		End Set
	End Property
	Public ReadOnly Property HireInformationForm_Label As String
		Get
			Dim label As String = ""
			If (UserGetLabelDsc("HireInformationForm", label) = False) Then
				Return XperiosLanguage.GetLanguageString("HireInformationForm", "Hire Information Form")
			Else
				Return label
			End If
		End Get
	End Property
	Public Property HireInformationForm_IsChecked As Boolean
		Get
			Return HireInformationForm.HasValue
		End Get
		Set(ByVal value As Boolean)
			Dim is_checked = HireInformationForm.HasValue

			If (value = False) Then
				HireInformationForm = Nothing

			ElseIf (AvailableTortenixFormLK.Count = 0) Then
				DisplayMessage("Select " & HireInformationForm_Label, "No 'Tortenix Forms' found. Please close this form and define at least one 'Tortenix Form' in order to select this option")
			Else
				' The first available form becomes the default selection when the box is
				' checked.
				HireInformationForm_TortenixFormLK = AvailableTortenixFormLK(0)
				RaisePropertyChanged("HireInformationForm_TortenixFormLK")
			End If
			RaisePropertyChanged("HireInformationForm_IsChecked")
			RaisePropertyChanged("HireInformationForm_Visible")

			PropertyModified("HireInformationForm_IsChecked", is_checked, True)
		End Set
	End Property
	Public ReadOnly Property HireInformationForm_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireInformationForm")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEnabled : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultBehaviour
					If (ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then
						' In Edit mode the field is hidden when no form is selected.
						If (HireInformationForm Is Nothing) Then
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
	Public ReadOnly Property HireInformationForm_ToolTip As String
		Get
			Dim tool_tip As String = UserDefinedToolTip("HireInformationForm")
			If (tool_tip = "") Then
				tool_tip = ""
			End If

			Return tool_tip
		End Get
	End Property
	Public ReadOnly Property HireInformationXML_Formatted As String
		Get
			Dim format_value As String = ""
			If (UserGetFormattedValue("HireInformationXML", format_value) = False) Then
				' When no user-defined format is supplied, the raw XML is passed through
				' CoreFunctions.FormatXMLContent for display.
				Return CoreFunctions.FormatXMLContent(HireInformationXML)
			Else
				Return format_value
			End If
		End Get
	End Property
	<VSEditor("tblTuitionApplicant", "HireInformationXML", MaxLength:=10000)>
	Public Property HireInformationXML As String
		Get
			If (Bootstrapper.IsDesignMode) Then
				Return "(HireInformationXML Value)"

			ElseIf (ItemModel IsNot Nothing) Then
				Return ItemModel.HireInformationXML


			ElseIf (LKTuitionApplicantViewModel IsNot Nothing) Then
				Return LKTuitionApplicantViewModel.GetValue(Of String)("HireInformationXML")

			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As String)
			' Nothing is ignored here, so this setter cannot set the XML back to Nothing. An
			' empty string is still accepted and stored.
			If (value Is Nothing) Then
				Exit Property
			End If

			If (ItemModel IsNot Nothing) Then
				Dim original_value As String = ItemModel.HireInformationXML

				If (ChangePropertyValue(Of String)(ItemModel.HireInformationXML, value, "HireInformationXML")) Then
					RaisePropertyChanged("HireInformationXML")
					RaisePropertyChanged("HireInformationXML_Formatted")

				End If
				ItemModel.MarkAsModified()
				If (Attached) Then
					ParentCollection.Modified = True
				End If
				Modified = True

				PropertyModified("HireInformationXML", original_value, True)
			End If
		End Set
	End Property
	Public ReadOnly Property HireInformationXML_Label As String
		Get
			Dim label As String = ""
			If (UserGetLabelDsc("HireInformationXML", label) = False) Then
				Return XperiosLanguage.GetLanguageString("HireInformationXML", "Hire Information XML")
			Else
				Return label
			End If
		End Get
	End Property
	Public ReadOnly Property HireInformationXML_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("HireInformationXML")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hidden : Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.VisibleEnabled : Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.DefaultBehaviour
					If (ViewMode = TortenixCoreEnums.ViewModeEnum.Edit) Then
						' Because of Visual Basic string comparison, both Nothing and "" hide
						' the field in Edit mode.
						If (HireInformationXML = "") Then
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
	Public ReadOnly Property HireInformationXML_ToolTip As String
		Get
			Dim tool_tip As String = UserDefinedToolTip("HireInformationXML")
			If (tool_tip = "") Then
				tool_tip = ""
			End If

			Return tool_tip
		End Get
	End Property

End Class
