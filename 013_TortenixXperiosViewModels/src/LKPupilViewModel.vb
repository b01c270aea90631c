' Wraps one pupil record for data binding. Each stored field is exposed as a read-only value
' property, with a matching label property and visibility flag, and a display string for the
' dates, the XML text and the care code. The record is kept in the base class's LKBaseModel slot
' and read back through LKPupilModel, which every value property checks first. When the designer
' is running or no record is loaded, values fall back to fixed placeholders so bound views still
' render something. Labels, visibility and display strings each ask a per-field hook, keyed by a
' literal field-name string, before a language lookup, a data-based rule or a built-in formatter
' applies. EnsureItemLoadedAsync fills the record through PupilProxy on first use, and the
' display-name and abbreviation overrides build text from the loaded names.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Every hook key in this class is a string literal equal to the property's name, such as "DOB" or
''' "Contact1ID". Renaming a property leaves its key unchanged unless the literal is edited too, and
''' the key is what the label, visibility and formatting hooks look up.
''' </summary>
Public Class LKPupilViewModel
	Inherits LKBaseViewModel
	Implements ILKPupilViewModel

	''' <summary>
	''' Creates an empty view model. LKPupilModel stays Nothing until it is assigned or
	''' EnsureItemLoadedAsync loads it, so until then every value property returns its placeholder
	''' and GetDisplayName returns Nothing.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Typed view of the shared base slot. The getter converts with CType, so reading it while the
	''' base slot holds a model of another reference type raises InvalidCastException, while an
	''' empty slot simply reads as Nothing.
	''' </summary>
	Public Property LKPupilModel As Models.LKPupilModel Implements ILKPupilViewModel.LKPupilModel
		Get
			Return CType(MyBase.LKBaseModel, Models.LKPupilModel)
		End Get
		Set(ByVal value As Models.LKPupilModel)
			' The model is stored in the base slot before the notification is raised, so handlers
			' of that notification already see the new model. Only the LKPupilModel name is raised
			' here; no notification is raised for the names of the derived value, label or
			' visibility properties.
			MyBase.LKBaseModel = value
			RaisePropertyChanged(NameOf(LKPupilModel))
		End Set
	End Property

	''' <summary>
	''' Overrides the base identifier. The designer case and the no-model case return the same
	''' parsed constant, so those two cases look the same through this property; only a loaded model
	''' contributes its own ID.
	''' </summary>
	Public Overrides ReadOnly Property ID As Guid
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKPupilModel.ID
			End If
		End Get
	End Property


	''' <summary>
	''' Label pattern shared by every _Label property. UserGetLabelDsc is asked first with the field
	''' key; when it returns False, the language lookup receives the same key together with a spaced
	''' English caption. When it returns True, t is returned as the call left it, starting from an
	''' empty string. PupilID has a label and a visibility flag here but no value property.
	''' </summary>
	Public ReadOnly Property PupilID_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("PupilID", t) = False Then
				Return XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Visibility pattern shared by every _Visible property. Hide and Show from the hook decide
	''' outright. Notspecified either shows the field unconditionally, as here, or applies a data
	''' test on the value. Any enum value outside these three cases falls through to the final
	''' False, so the field is hidden.
	''' </summary>
	Public ReadOnly Property PupilID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Falls back to 1, not 0, in the designer and when no model is loaded. Because PupilNo_Visible
	''' treats 0 as absent, this fallback keeps the number visible under Notspecified before a
	''' record arrives.
	''' </summary>
	Public ReadOnly Property PupilNo As Integer Implements ILKPupilViewModel.PupilNo
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return 1
			Else
				Return LKPupilModel.PupilNo
			End If
		End Get
	End Property

	Public ReadOnly Property PupilNo_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("PupilNo", t) = False Then
				Return XperiosLanguage.GetLanguageString("PupilNo", "Pupil No")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property PupilNo_Visible As Boolean
		Get
			' Unlike PupilID_Visible, this flag depends on the data when the hook gives no
			' verdict.
			Select Case UserCodeCheckVisibility("PupilNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Zero counts as no number. A loaded pupil with PupilNo 0 is hidden unless the
					' hook returns Show, while PupilNo 5 stays visible; negative numbers are
					' non-zero and are shown.
					If PupilNo = 0 Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' String pattern: in the designer or without a model, a bracketed placeholder naming the field
	''' is returned. The placeholder is never empty, so the data test in the matching _Visible
	''' property shows the field in both of those cases.
	''' </summary>
	Public ReadOnly Property LastName As String Implements ILKPupilViewModel.LastName
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(LastName Value)"
			Else
				Return LKPupilModel.LastName
			End If
		End Get
	End Property

	Public ReadOnly Property LastName_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("LastName", t) = False Then
				Return XperiosLanguage.GetLanguageString("LastName", "Last Name")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property LastName_Visible As Boolean
		Get
			' LastName visibility is judged on this view model's property, so the placeholder
			' counts as present.
			Select Case UserCodeCheckVisibility("LastName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' VB string equality treats Nothing as equal to "", so a LastName that is
					' Nothing or empty hides the field under Notspecified. A single space is not
					' empty, so it keeps the field visible.
					If LastName = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Passed through from the model unchanged. No trimming happens, so text made only of spaces
	''' counts as present for DietaryNeeds_Visible.
	''' </summary>
	Public ReadOnly Property DietaryNeeds As String Implements ILKPupilViewModel.DietaryNeeds
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(DietaryNeeds Value)"
			Else
				Return LKPupilModel.DietaryNeeds
			End If
		End Get
	End Property

	Public ReadOnly Property DietaryNeeds_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("DietaryNeeds", t) = False Then
				Return XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property DietaryNeeds_Visible As Boolean
		Get
			' Only Hide from the hook can remove dietary needs that have text; under Notspecified
			' an empty value is hidden.
			Select Case UserCodeCheckVisibility("DietaryNeeds")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If DietaryNeeds = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Same pass-through as DietaryNeeds, reading the model's MedicalNotes.
	''' </summary>
	Public ReadOnly Property MedicalNotes As String Implements ILKPupilViewModel.MedicalNotes
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(MedicalNotes Value)"
			Else
				Return LKPupilModel.MedicalNotes
			End If
		End Get
	End Property

	Public ReadOnly Property MedicalNotes_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("MedicalNotes", t) = False Then
				Return XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property MedicalNotes_Visible As Boolean
		Get
			' MedicalNotes and DietaryNeeds are judged separately, so either can appear without
			' the other.
			Select Case UserCodeCheckVisibility("MedicalNotes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If MedicalNotes = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Raw XML text as stored on the model. MedicalInformationXML_Formatted below turns it into
	''' display text.
	''' </summary>
	Public ReadOnly Property MedicalInformationXML As String Implements ILKPupilViewModel.MedicalInformationXML
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(MedicalInformationXML Value)"
			Else
				Return LKPupilModel.MedicalInformationXML
			End If
		End Get
	End Property

	''' <summary>
	''' Display-string pattern: UserGetFormattedValue may supply the text through t. When it returns
	''' False, the raw value goes to CoreFunctions.FormatXMLContent. In the designer or without a
	''' model, the placeholder "(MedicalInformationXML Value)" is what reaches that formatter.
	''' </summary>
	Public ReadOnly Property MedicalInformationXML_Formatted As String
		Get
			Dim t As String = ""
			If UserGetFormattedValue("MedicalInformationXML", t) = False Then
				Return CoreFunctions.FormatXMLContent(MedicalInformationXML)
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property MedicalInformationXML_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("MedicalInformationXML", t) = False Then
				Return XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property MedicalInformationXML_Visible As Boolean
		Get
			' The visibility test reads the raw XML string, not the formatted text, so the
			' formatter's result never affects whether the field is shown.
			Select Case UserCodeCheckVisibility("MedicalInformationXML")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If MedicalInformationXML = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Returned exactly as the model holds it. Only emptiness matters to UPID_Visible; the content
	''' is not checked.
	''' </summary>
	Public ReadOnly Property UPID As String Implements ILKPupilViewModel.UPID
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(UPID Value)"
			Else
				Return LKPupilModel.UPID
			End If
		End Get
	End Property

	Public ReadOnly Property UPID_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("UPID", t) = False Then
				Return XperiosLanguage.GetLanguageString("UPID", "UPID")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property UPID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("UPID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An empty or Nothing UPID on a loaded pupil hides the field under
					' Notspecified.
					If UPID = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Boolean pattern: False in the designer and without a model. The matching _Visible property
	''' never looks at the value, so a False flag is still shown under Notspecified.
	''' </summary>
	Public ReadOnly Property SEND As Boolean Implements ILKPupilViewModel.SEND
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.SEND
			End If
		End Get
	End Property

	Public ReadOnly Property SEND_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("SEND", t) = False Then
				Return XperiosLanguage.GetLanguageString("SEND", "SEND")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' No data test here; SEND is shown unless the hook returns Hide or a value outside the three
	''' handled cases.
	''' </summary>
	Public ReadOnly Property SEND_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SEND")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Same Boolean fallback of False as SEND.
	''' </summary>
	Public ReadOnly Property LookedAfterChild As Boolean Implements ILKPupilViewModel.LookedAfterChild
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.LookedAfterChild
			End If
		End Get
	End Property

	Public ReadOnly Property LookedAfterChild_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("LookedAfterChild", t) = False Then
				Return XperiosLanguage.GetLanguageString("LookedAfterChild", "Looked After Child")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' LookedAfterChild stays visible whether True or False, unless the hook hides it.
	''' </summary>
	Public ReadOnly Property LookedAfterChild_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LookedAfterChild")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Reads the model's Adult flag; False when there is nothing to read.
	''' </summary>
	Public ReadOnly Property Adult As Boolean Implements ILKPupilViewModel.Adult
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.Adult
			End If
		End Get
	End Property

	Public ReadOnly Property Adult_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Adult", t) = False Then
				Return XperiosLanguage.GetLanguageString("Adult", "Adult")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Adult is shown by default whatever its value.
	''' </summary>
	Public ReadOnly Property Adult_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Adult")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Free-text note, separate from the eight Disability Guid slots below; each has its own
	''' visibility.
	''' </summary>
	Public ReadOnly Property DisabilityNote As String Implements ILKPupilViewModel.DisabilityNote
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(DisabilityNote Value)"
			Else
				Return LKPupilModel.DisabilityNote
			End If
		End Get
	End Property

	Public ReadOnly Property DisabilityNote_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("DisabilityNote", t) = False Then
				Return XperiosLanguage.GetLanguageString("DisabilityNote", "Disability Note")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property DisabilityNote_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DisabilityNote")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An empty note hides only this field; the Disability1 to Disability8 flags
					' are unaffected.
					If DisabilityNote = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Nullable Guid pattern: the designer and no-model cases return a parsed constant. That
	''' constant has a value, so Disability1_Visible reports True for them under Notspecified. With
	''' a model loaded, an unset slot comes back as Nothing.
	''' </summary>
	Public ReadOnly Property Disability1 As Guid? Implements ILKPupilViewModel.Disability1
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				' This branch runs only after the outer test found a model, so the model's own
				' Disability1 decides the result: a set Guid is returned as is, and an unset one
				' becomes Nothing.
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Disability1.HasValue = True Then
						Return LKPupilModel.Disability1
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Disability1_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Disability1", t) = False Then
				Return XperiosLanguage.GetLanguageString("Disability1", "Disability 1")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Disability1_Visible As Boolean
		Get
			' Visibility for slot 1 only; each of the eight slots is checked on its own.
			Select Case UserCodeCheckVisibility("Disability1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' HasValue False means the model left this slot empty. For example, a pupil
					' with slots 1 and 2 filled and 3 empty shows Disability1 and Disability2 and
					' hides Disability3 under Notspecified.
					If Disability1.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Same fallback and pass-through as Disability1, reading the model's Disability2 slot.
	''' </summary>
	Public ReadOnly Property Disability2 As Guid? Implements ILKPupilViewModel.Disability2
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Disability2.HasValue = True Then
						Return LKPupilModel.Disability2
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Disability2_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Disability2", t) = False Then
				Return XperiosLanguage.GetLanguageString("Disability2", "Disability 2")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Disability2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Disability2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An empty second slot is hidden even when Disability1 is filled; slots do not
					' influence one another.
					If Disability2.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Reads the model's Disability3 slot, with the same fallback constant when there is no model.
	''' </summary>
	Public ReadOnly Property Disability3 As Guid? Implements ILKPupilViewModel.Disability3
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Disability3.HasValue = True Then
						Return LKPupilModel.Disability3
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Disability3_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Disability3", t) = False Then
				Return XperiosLanguage.GetLanguageString("Disability3", "Disability 3")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Disability3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Disability3")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Slot 3 is judged only by its own HasValue.
					If Disability3.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Reads the model's Disability4 slot, following the Disability1 pattern.
	''' </summary>
	Public ReadOnly Property Disability4 As Guid? Implements ILKPupilViewModel.Disability4
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Disability4.HasValue = True Then
						Return LKPupilModel.Disability4
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Disability4_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Disability4", t) = False Then
				Return XperiosLanguage.GetLanguageString("Disability4", "Disability 4")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Disability4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Disability4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' With no model loaded, the fallback constant makes this HasValue True, so the
					' slot is shown under Notspecified.
					If Disability4.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Reads the model's Disability5 slot, following the same nullable pattern.
	''' </summary>
	Public ReadOnly Property Disability5 As Guid? Implements ILKPupilViewModel.Disability5
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Disability5.HasValue = True Then
						Return LKPupilModel.Disability5
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Disability5_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Disability5", t) = False Then
				Return XperiosLanguage.GetLanguageString("Disability5", "Disability 5")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Disability5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Disability5")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A loaded pupil whose fifth slot is unset hides this field unless the hook
					' returns Show.
					If Disability5.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Reads the model's Disability6 slot, following the same nullable pattern.
	''' </summary>
	Public ReadOnly Property Disability6 As Guid? Implements ILKPupilViewModel.Disability6
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Disability6.HasValue = True Then
						Return LKPupilModel.Disability6
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Disability6_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Disability6", t) = False Then
				Return XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Disability6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Disability6")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The data test applies only when the hook returns Notspecified.
					If Disability6.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Reads the model's Disability7 slot, following the same nullable pattern.
	''' </summary>
	Public ReadOnly Property Disability7 As Guid? Implements ILKPupilViewModel.Disability7
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Disability7.HasValue = True Then
						Return LKPupilModel.Disability7
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Disability7_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Disability7", t) = False Then
				Return XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Disability7_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Disability7")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified when the loaded model's seventh slot is Nothing.
					If Disability7.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Reads the model's Disability8 slot, the last of the eight.
	''' </summary>
	Public ReadOnly Property Disability8 As Guid? Implements ILKPupilViewModel.Disability8
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Disability8.HasValue = True Then
						Return LKPupilModel.Disability8
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Disability8_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Disability8", t) = False Then
				Return XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Disability8_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Disability8")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Slot 8 follows the same rule as the other slots; nothing here counts how
					' many slots are filled.
					If Disability8.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Falls back to 1, not 0, in the designer and without a model, which keeps the field visible
	''' before a record loads.
	''' </summary>
	Public ReadOnly Property SchoolYearOffset As Integer Implements ILKPupilViewModel.SchoolYearOffset
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return 1
			Else
				Return LKPupilModel.SchoolYearOffset
			End If
		End Get
	End Property

	Public ReadOnly Property SchoolYearOffset_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("SchoolYearOffset", t) = False Then
				Return XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property SchoolYearOffset_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("SchoolYearOffset")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Zero is treated as no offset. A loaded pupil with offset 0 is hidden under
					' Notspecified, while -1 or 2 is shown, because only exactly 0 fails the test.
					If SchoolYearOffset = 0 Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Single-letter care code. The designer and no-model fallback is "N", which
	''' BeenInCare_Formatted turns into "No"; it is non-empty, so BeenInCare_Visible shows it.
	''' </summary>
	Public ReadOnly Property BeenInCare As String Implements ILKPupilViewModel.BeenInCare
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "N"
			Else
				Return LKPupilModel.BeenInCare
			End If
		End Get
	End Property

	''' <summary>
	''' The hook gets the first chance to supply the display text. Otherwise three codes map to
	''' fixed English phrases that are not sent through the language lookup.
	''' </summary>
	Public ReadOnly Property BeenInCare_Formatted As String
		Get
			Dim t As String = ""
			If UserGetFormattedValue("BeenInCare", t) = False Then
				' Checked before the Select Case so that a Nothing code gives an empty display
				' string. Any code other than the three listed, an empty string for example, also
				' reaches Case Else and gives "".
				If BeenInCare Is Nothing Then Return ""
				Select Case BeenInCare
					Case "N"
						Return "No"
					Case "P"
						Return "Prefer not to say"
					Case "Y"
						Return "Yes"
					Case Else
						Return ""
				End Select
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property BeenInCare_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("BeenInCare", t) = False Then
				Return XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property BeenInCare_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BeenInCare")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Visibility tests the raw code, not the display text. An unrecognised code
					' such as "X" displays as "" yet still counts as present, so it is shown under
					' Notspecified.
					If BeenInCare = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Per-option visibility for the No choice, keyed separately from BeenInCare. It is shown by
	''' default whatever code is stored, so a pupil coded "Y" still gets this option visible.
	''' </summary>
	Public ReadOnly Property BeenInCare_No_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BeenInCare_No")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' The key "BeenInCare_PerferNotToSay" must match the hook's configuration character for
	''' character. This option, shown as "Prefer not to say" for code "P", is visible unless the
	''' hook hides it.
	''' </summary>
	Public ReadOnly Property BeenInCare_PerferNotToSay_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BeenInCare_PerferNotToSay")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Per-option visibility for the Yes choice; like the other two options, it ignores the stored
	''' code.
	''' </summary>
	Public ReadOnly Property BeenInCare_Yes_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BeenInCare_Yes")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Not tied to BeenInCare. A pupil coded "N" with a non-empty TimeInCare still shows this field
	''' under Notspecified, because only this string is tested.
	''' </summary>
	Public ReadOnly Property TimeInCare As String Implements ILKPupilViewModel.TimeInCare
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(TimeInCare Value)"
			Else
				Return LKPupilModel.TimeInCare
			End If
		End Get
	End Property

	Public ReadOnly Property TimeInCare_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("TimeInCare", t) = False Then
				Return XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property TimeInCare_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("TimeInCare")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Nothing and "" both hide the field here, through VB string equality.
					If TimeInCare = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Flag from the model; False when there is no model or in the designer.
	''' </summary>
	Public ReadOnly Property YoungCarer As Boolean Implements ILKPupilViewModel.YoungCarer
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.YoungCarer
			End If
		End Get
	End Property

	Public ReadOnly Property YoungCarer_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("YoungCarer", t) = False Then
				Return XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Shown by default, so a False YoungCarer is displayed rather than hidden.
	''' </summary>
	Public ReadOnly Property YoungCarer_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("YoungCarer")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' First contact link, following the nullable Guid pattern. The fallback constant makes
	''' Contact1ID_Visible True when no model is loaded.
	''' </summary>
	Public ReadOnly Property Contact1ID As Guid? Implements ILKPupilViewModel.Contact1ID
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Contact1ID.HasValue = True Then
						Return LKPupilModel.Contact1ID
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Contact1ID_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Contact1ID", t) = False Then
				Return XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1 ID")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Contact1ID_Visible As Boolean
		Get
			' Visibility depends only on whether the contact Guid is set; the contact's other
			' fields are not consulted.
			Select Case UserCodeCheckVisibility("Contact1ID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Contact1ID.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Second contact link, read from the model's Contact2ID in the same way as Contact1ID.
	''' </summary>
	Public ReadOnly Property Contact2ID As Guid? Implements ILKPupilViewModel.Contact2ID
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Contact2ID.HasValue = True Then
						Return LKPupilModel.Contact2ID
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Contact2ID_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Contact2ID", t) = False Then
				Return XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2 ID")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Contact2ID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2ID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A pupil with only a first contact has Contact2ID unset, so this field is
					' hidden under Notspecified.
					If Contact2ID.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Relationship for contact 1, kept as its own nullable Guid.
	''' </summary>
	Public ReadOnly Property Contact1RelationshipType As Guid? Implements ILKPupilViewModel.Contact1RelationshipType
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Contact1RelationshipType.HasValue = True Then
						Return LKPupilModel.Contact1RelationshipType
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Contact1RelationshipType_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Contact1RelationshipType", t) = False Then
				Return XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1 Relationship Type")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Contact1RelationshipType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact1RelationshipType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Checks only this Guid. A relationship type can be shown while Contact1ID is
					' empty, since the two are tested separately.
					If Contact1RelationshipType.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Relationship for contact 2, read from the model in the same way.
	''' </summary>
	Public ReadOnly Property Contact2RelationshipType As Guid? Implements ILKPupilViewModel.Contact2RelationshipType
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Contact2RelationshipType.HasValue = True Then
						Return LKPupilModel.Contact2RelationshipType
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Contact2RelationshipType_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Contact2RelationshipType", t) = False Then
				Return XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2 Relationship Type")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Contact2RelationshipType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2RelationshipType")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified when the loaded model has no relationship type for
					' contact 2, whatever Contact2ID holds.
					If Contact2RelationshipType.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Text passed through from the model; the placeholder applies in the designer and without a
	''' model.
	''' </summary>
	Public ReadOnly Property EducationEstablishment As String Implements ILKPupilViewModel.EducationEstablishment
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(EducationEstablishment Value)"
			Else
				Return LKPupilModel.EducationEstablishment
			End If
		End Get
	End Property

	Public ReadOnly Property EducationEstablishment_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("EducationEstablishment", t) = False Then
				Return XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property EducationEstablishment_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EducationEstablishment")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Empty or Nothing hides the establishment field under Notspecified.
					If EducationEstablishment = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Date pattern: the fallback is CDate("01-Jan-2000"), parsed at run time under the current
	''' culture's rules. It has a value, so the matching _Formatted and _Visible properties treat
	''' the designer and no-model cases as dated.
	''' </summary>
	Public ReadOnly Property ContactShareInfoQuestionDate As Date? Implements ILKPupilViewModel.ContactShareInfoQuestionDate
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return CDate("01-Jan-2000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.ContactShareInfoQuestionDate.HasValue = True Then
						Return LKPupilModel.ContactShareInfoQuestionDate
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Date display-string pattern: the hook is asked first; otherwise the date is formatted as
	''' "dd-MMM-yy" using the current UI culture. Under an English culture, 1 January 2000 gives
	''' "01-Jan-00". An unset date falls to the final line and returns t, which starts as an empty
	''' string.
	''' </summary>
	Public ReadOnly Property ContactShareInfoQuestionDate_Formatted As String
		Get
			Dim t As String = ""
			If UserGetFormattedValue("ContactShareInfoQuestionDate", t) = False Then
				If ContactShareInfoQuestionDate.HasValue Then
					' Month abbreviations come from CurrentUICulture, so the same date can display
					' differently on machines with other UI languages.
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ContactShareInfoQuestionDate)
				End If
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ContactShareInfoQuestionDate_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ContactShareInfoQuestionDate", t) = False Then
				Return XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ContactShareInfoQuestionDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ContactShareInfoQuestionDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An unset question date on a loaded pupil hides the field under Notspecified.
					If ContactShareInfoQuestionDate.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Sharing flag for contact 1. It is independent of ContactShareInfoQuestionDate, so it can be
	''' True with no question date recorded.
	''' </summary>
	Public ReadOnly Property Contact1ShareInfoAllowed As Boolean Implements ILKPupilViewModel.Contact1ShareInfoAllowed
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.Contact1ShareInfoAllowed
			End If
		End Get
	End Property

	Public ReadOnly Property Contact1ShareInfoAllowed_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Contact1ShareInfoAllowed", t) = False Then
				Return XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1 Share Info Allowed")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Shown by default; an explicit False stays on screen unless the hook hides it.
	''' </summary>
	Public ReadOnly Property Contact1ShareInfoAllowed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact1ShareInfoAllowed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Sharing flag for contact 2, read the same way as contact 1's.
	''' </summary>
	Public ReadOnly Property Contact2ShareInfoAllowed As Boolean Implements ILKPupilViewModel.Contact2ShareInfoAllowed
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.Contact2ShareInfoAllowed
			End If
		End Get
	End Property

	Public ReadOnly Property Contact2ShareInfoAllowed_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Contact2ShareInfoAllowed", t) = False Then
				Return XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2 Share Info Allowed")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Like Contact1ShareInfoAllowed, visibility ignores the flag's value.
	''' </summary>
	Public ReadOnly Property Contact2ShareInfoAllowed_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2ShareInfoAllowed")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Code text passed through unchanged; nothing here maps it to a country or nationality name.
	''' </summary>
	Public ReadOnly Property NationalityCode As String Implements ILKPupilViewModel.NationalityCode
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(NationalityCode Value)"
			Else
				Return LKPupilModel.NationalityCode
			End If
		End Get
	End Property

	Public ReadOnly Property NationalityCode_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("NationalityCode", t) = False Then
				Return XperiosLanguage.GetLanguageString("NationalityCode", "Nationality Code")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property NationalityCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("NationalityCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An empty code hides the field under Notspecified; any non-empty text, even
					' an unknown code, is shown.
					If NationalityCode = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Ethnic group reference as a nullable Guid, with the usual fallback constant when no model is
	''' loaded.
	''' </summary>
	Public ReadOnly Property EthnicGroup As Guid? Implements ILKPupilViewModel.EthnicGroup
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.EthnicGroup.HasValue = True Then
						Return LKPupilModel.EthnicGroup
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property EthnicGroup_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("EthnicGroup", t) = False Then
				Return XperiosLanguage.GetLanguageString("EthnicGroup", "Ethnic Group")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property EthnicGroup_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EthnicGroup")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Only HasValue is tested. EthnicitySelfIdentify text is judged separately, so
					' either can show alone.
					If EthnicGroup.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Date of birth. Design-time views show the 1 January 2000 fallback.
	''' </summary>
	Public ReadOnly Property DOB As Date? Implements ILKPupilViewModel.DOB
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return CDate("01-Jan-2000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.DOB.HasValue = True Then
						Return LKPupilModel.DOB
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' The year has two digits: a DOB of 14 March 1987 formats as "14-Mar-87" under an English
	''' culture, the same text a date in 2087 would produce.
	''' </summary>
	Public ReadOnly Property DOB_Formatted As String
		Get
			Dim t As String = ""
			If UserGetFormattedValue("DOB", t) = False Then
				If DOB.HasValue Then
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DOB)
				End If
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property DOB_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("DOB", t) = False Then
				Return XperiosLanguage.GetLanguageString("DOB", "DOB")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property DOB_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DOB")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A loaded pupil with no recorded DOB hides the field under Notspecified.
					If DOB.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Gender reference as a nullable Guid. GenderSelfIdentify holds the free-text form separately.
	''' </summary>
	Public ReadOnly Property Gender As Guid? Implements ILKPupilViewModel.Gender
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.Gender.HasValue = True Then
						Return LKPupilModel.Gender
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property Gender_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Gender", t) = False Then
				Return XperiosLanguage.GetLanguageString("Gender", "Gender")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Gender_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Gender")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified when the loaded model's Gender is unset.
					If Gender.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Used for binding only. GetDisplayName and GetAbbrv read the model's FirstName directly and
	''' so never see this placeholder.
	''' </summary>
	Public ReadOnly Property FirstName As String Implements ILKPupilViewModel.FirstName
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(FirstName Value)"
			Else
				Return LKPupilModel.FirstName
			End If
		End Get
	End Property

	Public ReadOnly Property FirstName_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("FirstName", t) = False Then
				Return XperiosLanguage.GetLanguageString("FirstName", "First Name")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FirstName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An empty first name hides this field, while GetDisplayName still joins the
					' names with a space.
					If FirstName = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' First address line, passed through with the standard text placeholder.
	''' </summary>
	Public ReadOnly Property AddressLine1 As String Implements ILKPupilViewModel.AddressLine1
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(AddressLine1 Value)"
			Else
				Return LKPupilModel.AddressLine1
			End If
		End Get
	End Property

	Public ReadOnly Property AddressLine1_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("AddressLine1", t) = False Then
				Return XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property AddressLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AddressLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Each address part is judged alone, so a filled Town can show beside a hidden
					' empty AddressLine1.
					If AddressLine1 = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Second address line, passed through like the first.
	''' </summary>
	Public ReadOnly Property AddressLine2 As String Implements ILKPupilViewModel.AddressLine2
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(AddressLine2 Value)"
			Else
				Return LKPupilModel.AddressLine2
			End If
		End Get
	End Property

	Public ReadOnly Property AddressLine2_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("AddressLine2", t) = False Then
				Return XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property AddressLine2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AddressLine2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Many addresses leave this line empty; it is then hidden under Notspecified.
					If AddressLine2 = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Town text from the model, or its placeholder.
	''' </summary>
	Public ReadOnly Property Town As String Implements ILKPupilViewModel.Town
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(Town Value)"
			Else
				Return LKPupilModel.Town
			End If
		End Get
	End Property

	Public ReadOnly Property Town_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Town", t) = False Then
				Return XperiosLanguage.GetLanguageString("Town", "Town")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Town_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Town")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified only when the string is empty or Nothing.
					If Town = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' County text from the model, or its placeholder.
	''' </summary>
	Public ReadOnly Property County As String Implements ILKPupilViewModel.County
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(County Value)"
			Else
				Return LKPupilModel.County
			End If
		End Get
	End Property

	Public ReadOnly Property County_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("County", t) = False Then
				Return XperiosLanguage.GetLanguageString("County", "County")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property County_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("County")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Empty county text hides the field under Notspecified.
					If County = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Post code passed through as stored; no format is checked here.
	''' </summary>
	Public ReadOnly Property PostCode As String Implements ILKPupilViewModel.PostCode
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(PostCode Value)"
			Else
				Return LKPupilModel.PostCode
			End If
		End Get
	End Property

	Public ReadOnly Property PostCode_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("PostCode", t) = False Then
				Return XperiosLanguage.GetLanguageString("PostCode", "Post Code")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property PostCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PostCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Any non-empty post code is shown under Notspecified, well-formed or not.
					If PostCode = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Country code passed through as text; nothing here looks up a country name.
	''' </summary>
	Public ReadOnly Property CountryCode As String Implements ILKPupilViewModel.CountryCode
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(CountryCode Value)"
			Else
				Return LKPupilModel.CountryCode
			End If
		End Get
	End Property

	Public ReadOnly Property CountryCode_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("CountryCode", t) = False Then
				Return XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property CountryCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("CountryCode")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Empty country codes are hidden under Notspecified.
					If CountryCode = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Email text passed through; nothing here checks the address format.
	''' </summary>
	Public ReadOnly Property Email As String Implements ILKPupilViewModel.Email
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(Email Value)"
			Else
				Return LKPupilModel.Email
			End If
		End Get
	End Property

	Public ReadOnly Property Email_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Email", t) = False Then
				Return XperiosLanguage.GetLanguageString("Email", "Email")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Email_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Email")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Visibility depends only on whether the email text is empty, not on
					' BlockAllCommunication.
					If Email = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' First mobile number as stored.
	''' </summary>
	Public ReadOnly Property Mobile1 As String Implements ILKPupilViewModel.Mobile1
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(Mobile1 Value)"
			Else
				Return LKPupilModel.Mobile1
			End If
		End Get
	End Property

	Public ReadOnly Property Mobile1_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Mobile1", t) = False Then
				Return XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Mobile1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Mobile1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Empty mobile numbers are hidden under Notspecified.
					If Mobile1 = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' First landline number as stored.
	''' </summary>
	Public ReadOnly Property LandLine1 As String Implements ILKPupilViewModel.LandLine1
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(LandLine1 Value)"
			Else
				Return LKPupilModel.LandLine1
			End If
		End Get
	End Property

	Public ReadOnly Property LandLine1_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("LandLine1", t) = False Then
				Return XperiosLanguage.GetLanguageString("LandLine1", "Land Line 1")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property LandLine1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("LandLine1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Nothing and "" both hide the landline under Notspecified.
					If LandLine1 = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Nullable Guid following the Contact1ID pattern, read from the model's ZendevioContactID.
	''' </summary>
	Public ReadOnly Property ZendevioContactID As Guid? Implements ILKPupilViewModel.ZendevioContactID
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.ZendevioContactID.HasValue = True Then
						Return LKPupilModel.ZendevioContactID
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	Public ReadOnly Property ZendevioContactID_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ZendevioContactID", t) = False Then
				Return XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ZendevioContactID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ZendevioContactID")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified when the loaded model has no ZendevioContactID.
					If ZendevioContactID.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Flag passed through from the model. Within this class it only feeds its own label and
	''' visibility.
	''' </summary>
	Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKPupilViewModel.BlockAllCommunication
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.BlockAllCommunication
			End If
		End Get
	End Property

	Public ReadOnly Property BlockAllCommunication_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("BlockAllCommunication", t) = False Then
				Return XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Shown by default whatever its value.
	''' </summary>
	Public ReadOnly Property BlockAllCommunication_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("BlockAllCommunication")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Overrides the base class's Archive with the pupil model's flag, falling back to False in the
	''' designer and when no model is loaded.
	''' </summary>
	Public Overrides ReadOnly Property Archive As Boolean
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.Archive
			End If
		End Get
	End Property

	Public ReadOnly Property Archive_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Archive", t) = False Then
				Return XperiosLanguage.GetLanguageString("Archive", "Archive")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Archive is shown unless the hook hides it, whether the pupil is archived or not.
	''' </summary>
	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Archive")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Only contact 2 has an include-in-correspondence flag in this class. It falls back to False
	''' without a model.
	''' </summary>
	Public ReadOnly Property Contact2IncludeInCorrespondence As Boolean Implements ILKPupilViewModel.Contact2IncludeInCorrespondence
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.Contact2IncludeInCorrespondence
			End If
		End Get
	End Property

	Public ReadOnly Property Contact2IncludeInCorrespondence_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Contact2IncludeInCorrespondence", t) = False Then
				Return XperiosLanguage.GetLanguageString("Contact2IncludeInCorrespondence", "Contact 2 Include In Correspondence")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Visibility ignores the flag's value.
	''' </summary>
	Public ReadOnly Property Contact2IncludeInCorrespondence_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Contact2IncludeInCorrespondence")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Flag from the model; False when nothing is loaded.
	''' </summary>
	Public ReadOnly Property MatureStudent As Boolean Implements ILKPupilViewModel.MatureStudent
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.MatureStudent
			End If
		End Get
	End Property

	Public ReadOnly Property MatureStudent_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("MatureStudent", t) = False Then
				Return XperiosLanguage.GetLanguageString("MatureStudent", "Mature Student")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' A False MatureStudent is still displayed under Notspecified.
	''' </summary>
	Public ReadOnly Property MatureStudent_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("MatureStudent")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Free text as stored, with the standard placeholder.
	''' </summary>
	Public ReadOnly Property Pronouns As String Implements ILKPupilViewModel.Pronouns
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(Pronouns Value)"
			Else
				Return LKPupilModel.Pronouns
			End If
		End Get
	End Property

	Public ReadOnly Property Pronouns_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("Pronouns", t) = False Then
				Return XperiosLanguage.GetLanguageString("Pronouns", "Pronouns")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property Pronouns_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Pronouns")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Empty pronoun text hides the field under Notspecified.
					If Pronouns = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Free-text companion to the Gender Guid. The two have separate visibility, so either can show
	''' without the other.
	''' </summary>
	Public ReadOnly Property GenderSelfIdentify As String Implements ILKPupilViewModel.GenderSelfIdentify
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(GenderSelfIdentify Value)"
			Else
				Return LKPupilModel.GenderSelfIdentify
			End If
		End Get
	End Property

	Public ReadOnly Property GenderSelfIdentify_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("GenderSelfIdentify", t) = False Then
				Return XperiosLanguage.GetLanguageString("GenderSelfIdentify", "Gender Self Identify")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property GenderSelfIdentify_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("GenderSelfIdentify")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An empty self-identified gender hides this field even when Gender holds a
					' Guid.
					If GenderSelfIdentify = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Free-text companion to EthnicGroup, with its own placeholder and visibility.
	''' </summary>
	Public ReadOnly Property EthnicitySelfIdentify As String Implements ILKPupilViewModel.EthnicitySelfIdentify
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(EthnicitySelfIdentify Value)"
			Else
				Return LKPupilModel.EthnicitySelfIdentify
			End If
		End Get
	End Property

	Public ReadOnly Property EthnicitySelfIdentify_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("EthnicitySelfIdentify", t) = False Then
				Return XperiosLanguage.GetLanguageString("EthnicitySelfIdentify", "Ethnicity Self Identify")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property EthnicitySelfIdentify_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("EthnicitySelfIdentify")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified when empty, independently of EthnicGroup.
					If EthnicitySelfIdentify = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Flag from the model; False when nothing is loaded.
	''' </summary>
	Public ReadOnly Property FSM As Boolean Implements ILKPupilViewModel.FSM
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.FSM
			End If
		End Get
	End Property

	Public ReadOnly Property FSM_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("FSM", t) = False Then
				Return XperiosLanguage.GetLanguageString("FSM", "FSM")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Shown by default whether True or False.
	''' </summary>
	Public ReadOnly Property FSM_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("FSM")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Flag from the model, separate from FSM; each keeps its own value and visibility.
	''' </summary>
	Public ReadOnly Property PupilPremium As Boolean Implements ILKPupilViewModel.PupilPremium
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.PupilPremium
			End If
		End Get
	End Property

	Public ReadOnly Property PupilPremium_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("PupilPremium", t) = False Then
				Return XperiosLanguage.GetLanguageString("PupilPremium", "Pupil Premium")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Visibility ignores the flag's value.
	''' </summary>
	Public ReadOnly Property PupilPremium_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("PupilPremium")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' First of six consent dates. They pair with ConsentGiven1 to ConsentGiven6 only by number;
	''' nothing here links the two.
	''' </summary>
	Public ReadOnly Property ConsentDate1 As Date? Implements ILKPupilViewModel.ConsentDate1
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return CDate("01-Jan-2000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.ConsentDate1.HasValue = True Then
						Return LKPupilModel.ConsentDate1
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Formats like the other dates. Consent on 3 September 2021 shows "03-Sep-21" under an English
	''' culture.
	''' </summary>
	Public ReadOnly Property ConsentDate1_Formatted As String
		Get
			Dim t As String = ""
			If UserGetFormattedValue("ConsentDate1", t) = False Then
				If ConsentDate1.HasValue Then
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate1)
				End If
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate1_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentDate1", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentDate1", "Consent Date 1")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentDate1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Visibility ignores ConsentGiven1, so a recorded date can show beside a
					' consent flag of False.
					If ConsentDate1.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Second consent date, read from the model's ConsentDate2 with the same date fallback.
	''' </summary>
	Public ReadOnly Property ConsentDate2 As Date? Implements ILKPupilViewModel.ConsentDate2
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return CDate("01-Jan-2000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.ConsentDate2.HasValue = True Then
						Return LKPupilModel.ConsentDate2
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Same hook-then-format sequence as ConsentDate1_Formatted, applied to ConsentDate2.
	''' </summary>
	Public ReadOnly Property ConsentDate2_Formatted As String
		Get
			Dim t As String = ""
			If UserGetFormattedValue("ConsentDate2", t) = False Then
				If ConsentDate2.HasValue Then
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate2)
				End If
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate2_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentDate2", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentDate2", "Consent Date 2")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentDate2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An unset second date on a loaded pupil hides the field under Notspecified.
					If ConsentDate2.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Third consent date, read the same way.
	''' </summary>
	Public ReadOnly Property ConsentDate3 As Date? Implements ILKPupilViewModel.ConsentDate3
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return CDate("01-Jan-2000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.ConsentDate3.HasValue = True Then
						Return LKPupilModel.ConsentDate3
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Returns t, starting as an empty string, when the hook declines and ConsentDate3 has no
	''' value.
	''' </summary>
	Public ReadOnly Property ConsentDate3_Formatted As String
		Get
			Dim t As String = ""
			If UserGetFormattedValue("ConsentDate3", t) = False Then
				If ConsentDate3.HasValue Then
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate3)
				End If
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate3_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentDate3", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentDate3", "Consent Date 3")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentDate3")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Judged only by ConsentDate3's own HasValue.
					If ConsentDate3.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Fourth consent date, read the same way.
	''' </summary>
	Public ReadOnly Property ConsentDate4 As Date? Implements ILKPupilViewModel.ConsentDate4
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return CDate("01-Jan-2000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.ConsentDate4.HasValue = True Then
						Return LKPupilModel.ConsentDate4
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Formats ConsentDate4 with the shared "dd-MMM-yy" pattern unless the hook supplies text.
	''' </summary>
	Public ReadOnly Property ConsentDate4_Formatted As String
		Get
			Dim t As String = ""
			If UserGetFormattedValue("ConsentDate4", t) = False Then
				If ConsentDate4.HasValue Then
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate4)
				End If
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate4_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentDate4", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentDate4", "Consent Date 4")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentDate4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified when unset on a loaded pupil.
					If ConsentDate4.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Fifth consent date, read the same way.
	''' </summary>
	Public ReadOnly Property ConsentDate5 As Date? Implements ILKPupilViewModel.ConsentDate5
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return CDate("01-Jan-2000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.ConsentDate5.HasValue = True Then
						Return LKPupilModel.ConsentDate5
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Same display rules as the other consent dates, applied to ConsentDate5.
	''' </summary>
	Public ReadOnly Property ConsentDate5_Formatted As String
		Get
			Dim t As String = ""
			If UserGetFormattedValue("ConsentDate5", t) = False Then
				If ConsentDate5.HasValue Then
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate5)
				End If
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate5_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentDate5", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentDate5", "Consent Date 5")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentDate5")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The no-model fallback date makes this True before a record is loaded.
					If ConsentDate5.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Sixth and last consent date.
	''' </summary>
	Public ReadOnly Property ConsentDate6 As Date? Implements ILKPupilViewModel.ConsentDate6
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return CDate("01-Jan-2000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.ConsentDate6.HasValue = True Then
						Return LKPupilModel.ConsentDate6
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Same display rules as the other consent dates, applied to ConsentDate6.
	''' </summary>
	Public ReadOnly Property ConsentDate6_Formatted As String
		Get
			Dim t As String = ""
			If UserGetFormattedValue("ConsentDate6", t) = False Then
				If ConsentDate6.HasValue Then
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConsentDate6)
				End If
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate6_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentDate6", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentDate6", "Consent Date 6")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property ConsentDate6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentDate6")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden under Notspecified when unset on a loaded pupil.
					If ConsentDate6.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' First consent flag; False in the designer and without a model.
	''' </summary>
	Public ReadOnly Property ConsentGiven1 As Boolean Implements ILKPupilViewModel.ConsentGiven1
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.ConsentGiven1
			End If
		End Get
	End Property

	Public ReadOnly Property ConsentGiven1_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentGiven1", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentGiven1", "Consent Given 1")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Shown by default even when False, so a recorded refusal stays visible; only the hook's Hide
	''' removes it.
	''' </summary>
	Public ReadOnly Property ConsentGiven1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentGiven1")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Second consent flag, read from the model.
	''' </summary>
	Public ReadOnly Property ConsentGiven2 As Boolean Implements ILKPupilViewModel.ConsentGiven2
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.ConsentGiven2
			End If
		End Get
	End Property

	Public ReadOnly Property ConsentGiven2_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentGiven2", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentGiven2", "Consent Given 2")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Visibility ignores both this flag and ConsentDate2.
	''' </summary>
	Public ReadOnly Property ConsentGiven2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentGiven2")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Third consent flag, read from the model.
	''' </summary>
	Public ReadOnly Property ConsentGiven3 As Boolean Implements ILKPupilViewModel.ConsentGiven3
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.ConsentGiven3
			End If
		End Get
	End Property

	Public ReadOnly Property ConsentGiven3_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentGiven3", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentGiven3", "Consent Given 3")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Shown unless the hook hides it.
	''' </summary>
	Public ReadOnly Property ConsentGiven3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentGiven3")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Fourth consent flag, read from the model.
	''' </summary>
	Public ReadOnly Property ConsentGiven4 As Boolean Implements ILKPupilViewModel.ConsentGiven4
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.ConsentGiven4
			End If
		End Get
	End Property

	Public ReadOnly Property ConsentGiven4_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentGiven4", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentGiven4", "Consent Given 4")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Shown unless the hook hides it.
	''' </summary>
	Public ReadOnly Property ConsentGiven4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentGiven4")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Fifth consent flag, read from the model.
	''' </summary>
	Public ReadOnly Property ConsentGiven5 As Boolean Implements ILKPupilViewModel.ConsentGiven5
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.ConsentGiven5
			End If
		End Get
	End Property

	Public ReadOnly Property ConsentGiven5_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentGiven5", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentGiven5", "Consent Given 5")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Shown unless the hook hides it.
	''' </summary>
	Public ReadOnly Property ConsentGiven5_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentGiven5")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Sixth consent flag, read from the model.
	''' </summary>
	Public ReadOnly Property ConsentGiven6 As Boolean Implements ILKPupilViewModel.ConsentGiven6
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return False
			Else
				Return LKPupilModel.ConsentGiven6
			End If
		End Get
	End Property

	Public ReadOnly Property ConsentGiven6_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("ConsentGiven6", t) = False Then
				Return XperiosLanguage.GetLanguageString("ConsentGiven6", "Consent Given 6")
			End If
			Return t
		End Get
	End Property

	''' <summary>
	''' Shown unless the hook hides it.
	''' </summary>
	Public ReadOnly Property ConsentGiven6_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ConsentGiven6")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Doctor's name text as stored, with the standard placeholder.
	''' </summary>
	Public ReadOnly Property DoctorsName As String Implements ILKPupilViewModel.DoctorsName
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(DoctorsName Value)"
			Else
				Return LKPupilModel.DoctorsName
			End If
		End Get
	End Property

	Public ReadOnly Property DoctorsName_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("DoctorsName", t) = False Then
				Return XperiosLanguage.GetLanguageString("DoctorsName", "Doctors Name")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property DoctorsName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DoctorsName")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The four doctor fields are judged separately, so a surgery can show while
					' the name is empty and hidden.
					If DoctorsName = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Surgery text as stored.
	''' </summary>
	Public ReadOnly Property DoctorsSurgery As String Implements ILKPupilViewModel.DoctorsSurgery
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(DoctorsSurgery Value)"
			Else
				Return LKPupilModel.DoctorsSurgery
			End If
		End Get
	End Property

	Public ReadOnly Property DoctorsSurgery_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("DoctorsSurgery", t) = False Then
				Return XperiosLanguage.GetLanguageString("DoctorsSurgery", "Doctors Surgery")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property DoctorsSurgery_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DoctorsSurgery")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Empty surgery text hides the field under Notspecified.
					If DoctorsSurgery = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Doctor's address as one string, unlike the pupil's address, which is split into parts.
	''' </summary>
	Public ReadOnly Property DoctorsAddress As String Implements ILKPupilViewModel.DoctorsAddress
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(DoctorsAddress Value)"
			Else
				Return LKPupilModel.DoctorsAddress
			End If
		End Get
	End Property

	Public ReadOnly Property DoctorsAddress_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("DoctorsAddress", t) = False Then
				Return XperiosLanguage.GetLanguageString("DoctorsAddress", "Doctors Address")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property DoctorsAddress_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DoctorsAddress")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Empty doctor address text hides the field under Notspecified.
					If DoctorsAddress = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Telephone number text as stored; nothing here checks its format.
	''' </summary>
	Public ReadOnly Property DoctorsTelNo As String Implements ILKPupilViewModel.DoctorsTelNo
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return "(DoctorsTelNo Value)"
			Else
				Return LKPupilModel.DoctorsTelNo
			End If
		End Get
	End Property

	Public ReadOnly Property DoctorsTelNo_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("DoctorsTelNo", t) = False Then
				Return XperiosLanguage.GetLanguageString("DoctorsTelNo", "Doctors Tel No")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property DoctorsTelNo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("DoctorsTelNo")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Empty number text hides the field under Notspecified.
					If DoctorsTelNo = "" Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Nullable date following the ContactShareInfoQuestionDate pattern, with the same 1 January
	''' 2000 fallback.
	''' </summary>
	Public ReadOnly Property AssistedPurchaseDate As Date? Implements ILKPupilViewModel.AssistedPurchaseDate
		Get
			If Bootstrapper.IsDesignMode OrElse LKPupilModel Is Nothing Then
				Return CDate("01-Jan-2000")
			Else
				If LKPupilModel IsNot Nothing Then
					If LKPupilModel.AssistedPurchaseDate.HasValue = True Then
						Return LKPupilModel.AssistedPurchaseDate
					Else
						Return Nothing
					End If
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Same display-string rules as the other dates, applied to AssistedPurchaseDate.
	''' </summary>
	Public ReadOnly Property AssistedPurchaseDate_Formatted As String
		Get
			Dim t As String = ""
			If UserGetFormattedValue("AssistedPurchaseDate", t) = False Then
				If AssistedPurchaseDate.HasValue Then
					Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AssistedPurchaseDate)
				End If
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property AssistedPurchaseDate_Label As String
		Get
			Dim t As String = ""
			If UserGetLabelDsc("AssistedPurchaseDate", t) = False Then
				Return XperiosLanguage.GetLanguageString("AssistedPurchaseDate", "Assisted Purchase Date")
			End If
			Return t
		End Get
	End Property

	Public ReadOnly Property AssistedPurchaseDate_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("AssistedPurchaseDate")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' An unset purchase date on a loaded pupil hides the field under Notspecified.
					If AssistedPurchaseDate.HasValue = False Then
						Return False
					Else
						Return True
					End If
			End Select
			Return False
		End Get
	End Property

	''' <summary>
	''' Delegates to GetDisplayName, so both give the same result. It is Nothing when no model is
	''' loaded, with no design-time placeholder, unlike the value properties.
	''' </summary>
	Public Overrides ReadOnly Property DisplayName As String
		Get
			Return GetDisplayName()
		End Get
	End Property

	''' <summary>
	''' Builds up to two upper-case initials straight from the model. There is no Nothing check on
	''' LKPupilModel here, so it expects a model to be loaded.
	''' </summary>
	Public Overrides Function GetAbbrv() As String
		' VB treats Nothing as equal to "", so a Nothing name fails this test and First() is never
		' reached on it. A FirstName starting with m and a LastName starting with k give "MK".
		If LKPupilModel.FirstName <> "" AndAlso LKPupilModel.LastName <> "" Then
			Return LKPupilModel.FirstName.First().ToString.ToUpper & LKPupilModel.LastName.First().ToString.ToUpper
		ElseIf LKPupilModel.LastName <> "" Then
			Return LKPupilModel.LastName.First().ToString.ToUpper
		End If
		' Reached when LastName is empty, whatever FirstName holds.
		Return "*"
	End Function

	''' <summary>
	''' Joins the model's names with one space. Returns Nothing when no model is loaded, which
	''' DisplayName passes on.
	''' </summary>
	Public Overrides Function GetDisplayName() As String
		If LKPupilModel Is Nothing Then Return Nothing
		' & turns a Nothing part into empty text. With FirstName empty and LastName "Xy" the
		' result is " Xy" with a leading space; with both empty it is a single space.
		Return LKPupilModel.FirstName & " " & LKPupilModel.LastName
	End Function

	''' <summary>
	''' Loads the pupil on first use and reports the outcome in a ServerReplyContext. Inside this
	''' method, the ID parameter hides the ID property.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
		' The lookup runs only when no model is held. An already loaded model is kept even if its
		' ID differs from the argument, and the argument is then ignored.
		If LKPupilModel Is Nothing Then
			Dim x = Await New PupilProxy().PupilLookupItemAsync(ID)
			' On failure the proxy's reply is converted and returned, and the model stays Nothing,
			' so the next call tries the lookup again.
			If x.Success = False Then Return x.ToServerReplyContext
			' Assigning through the property stores into the base slot and raises the LKPupilModel
			' change notification.
			Me.LKPupilModel = x.Model
		End If
		' Both the already-loaded path and a successful lookup return a new ServerReplyContext, so
		' the reply alone does not show whether a lookup took place.
		Return New ServerReplyContext()
	End Function

End Class
