' Presents one prospectus item record for data binding. Each field of the loaded model gets a
' value property, a _Label text and a _Visible flag, and a few fields also get a _Formatted text.
' Values are read from the model kept in the base class's model slot. When the designer is
' running, or before any model is set, they return fixed placeholders instead. Labels and
' visibility first ask the base class's per-field user settings, keyed by field name, and fall
' back to the language lookup or to built-in rules only when no setting answers.
' EnsureItemLoadedAsync fills the model on demand through a server proxy, and assigning the model
' raises a change notification.
#Const design_time = 1
Imports System.Linq
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core

#If design_time Then
''' <summary>
''' Everything between #If design_time and #End If is compiled only while the design_time constant
''' declared above is nonzero. Setting that constant to 0 removes this whole class from the build,
''' so any code that references it would stop compiling. The constant is separate from IsDesignMode,
''' which the getters check while the program runs.
''' </summary>
Public Class [LKProspectusItemViewModel]
	Inherits LKBaseViewModel
	Implements ILKProspectusItemViewModel

	''' <summary>
	''' The single source for every other value getter in this class. It keeps no field of its own:
	''' it writes to and reads from the base class's LKBaseModel slot, so this property and the base
	''' always refer to the same object.
	''' </summary>
	Public Property LKProspectusItemModel As LKProspectusItemModel Implements ILKProspectusItemViewModel.LKProspectusItemModel
		Set(value As LKProspectusItemModel)
			' Storing the model in the base slot is what makes the new record visible to all the
			' read-only getters below, because each of them reads through this property rather
			' than through a cached copy.
			MyBase.LKBaseModel = value
			' Only this one property name is announced. The setter raises no separate change event
			' for Title, AgeFrom or any other derived property.
			MyBase.RaisePropertyChanged("LKProspectusItemModel")
		End Set
		Get
			Return MyBase.LKBaseModel
		End Get
	End Property
	''' <summary>
	''' Overrides the base identity. IsDesignMode is tested first, so the designer gets the literal
	''' GUID parsed here even when a model happens to be set. With no model loaded, the same parsed
	''' value is returned instead of a null-reference failure.
	''' </summary>
	Public Overrides ReadOnly Property ID() As Guid
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKProspectusItemModel.ID
			End If
		End Get
	End Property
	''' <summary>
	''' Caption for the item as a whole. There is no property named ProspectusItem, so a string
	''' literal serves as the key for both the user label setting and the language lookup. Renaming
	''' properties in this class does not change this key.
	''' </summary>
	Public ReadOnly Property ProspectusItem_Label As String
		Get
			Dim p_label As String = ""
			' A True result means the user settings supplied a label, and whatever p_label holds
			' afterwards is returned as is, even if it is blank. Only a False result moves on to
			' the language lookup, which receives a key and an English phrase.
			If UserGetLabelDsc("ProspectusItem", p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
			End If
			Return p_label
		End Get
	End Property
	''' <summary>
	''' Turns the user visibility setting for the key into a Boolean. Hide gives False, Show and
	''' Notspecified give True, and any other value of the enum falls to Case Else and gives False.
	''' Every _Visible property in this class follows the same pattern. The data-dependent ones
	''' differ only in their Notspecified branch.
	''' </summary>
	Public ReadOnly Property ProspectusItem_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("ProspectusItem")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True
				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Nullable link to a prospectus. When the designer is running or no model is loaded, a parsed
	''' GUID is returned, so the result is never Nothing in those cases. Once a model is loaded, a
	''' missing prospectus comes back as Nothing.
	''' </summary>
	Public ReadOnly Property Prospectus As Guid? Implements ILKProspectusItemViewModel.Prospectus
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.Prospectus.HasValue Then
					Return LKProspectusItemModel.Prospectus
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	''' <summary>
	''' The user label is looked up under this view model's property name, and the language string
	''' under the model's property name. Both keys come from NameOf, so renaming either property
	''' quietly changes its key, and any label or translation stored under the old name is no longer
	''' found.
	''' </summary>
	Public ReadOnly Property Prospectus_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Prospectus), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Prospectus), "Prospectus")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property Prospectus_Visible As Boolean
		Get
			' When no user setting exists, visibility follows the data. For example, a loaded item
			' whose model has no prospectus returns Nothing and is hidden. A loaded item with a
			' prospectus is shown, and so is any item with no model yet, because the placeholder
			' has a value. An explicit Show still displays the empty field.
			Select Case UserCodeCheckVisibility(NameOf(Prospectus))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Prospectus.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Optional venue link, resolved exactly as Prospectus is: a placeholder GUID when the designer
	''' runs or the model is missing, the model's value when it is set, and Nothing otherwise.
	''' </summary>
	Public ReadOnly Property VenueID As Guid? Implements ILKProspectusItemViewModel.VenueID
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.VenueID.HasValue Then
					Return LKProspectusItemModel.VenueID
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property VenueID_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(VenueID), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.VenueID), "Venue ID")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property VenueID_Visible As Boolean
		Get
			' Hidden under Notspecified when a loaded model has no venue. Show and Hide from the
			' user settings override that check entirely.
			Select Case UserCodeCheckVisibility(NameOf(VenueID))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If VenueID.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Unlike the optional links, this GUID is not nullable. The model's value passes straight
	''' through, and there is no Nothing case to handle.
	''' </summary>
	Public ReadOnly Property ServiceType As Guid Implements ILKProspectusItemViewModel.ServiceType
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKProspectusItemModel.ServiceType
			End If
		End Get
	End Property
	Public ReadOnly Property ServiceType_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ServiceType), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ServiceType), "Service Type")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ServiceType_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceType))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				' Because ServiceType cannot be Nothing, the Notspecified branch does not inspect
				' the value and always shows the field.
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Returns False both in the designer and with no model, so a view bound before loading shows
	''' the flag as off rather than failing.
	''' </summary>
	Public ReadOnly Property HireAvailable As Boolean Implements ILKProspectusItemViewModel.HireAvailable
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return False
			Else
				Return LKProspectusItemModel.HireAvailable
			End If
		End Get
	End Property
	Public ReadOnly Property HireAvailable_Formatted As String
		Get
			Dim p_formatted As String = ""
			' Text exists only when a user formatting rule supplies it. Without a rule the result
			' is an empty string, so a view that binds this _Formatted text shows nothing for the
			' flag.
			If UserGetFormattedValue(NameOf(HireAvailable), p_formatted) = False Then
				Dim t = HireAvailable
				p_formatted = ""
			End If
			Return p_formatted
		End Get
	End Property
	Public ReadOnly Property HireAvailable_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(HireAvailable), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.HireAvailable), "Hire Available")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property HireAvailable_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(HireAvailable))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				' A Boolean has no unset state to test, so under Notspecified this field is always
				' shown, whether its value is True or False.
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Optional form link with the same three outcomes as the other nullable GUIDs: a placeholder
	''' when nothing is loaded, the model value when present, and Nothing when absent.
	''' </summary>
	Public ReadOnly Property AdditionalInformationForm As Guid? Implements ILKProspectusItemViewModel.AdditionalInformationForm
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.AdditionalInformationForm.HasValue Then
					Return LKProspectusItemModel.AdditionalInformationForm
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property AdditionalInformationForm_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(AdditionalInformationForm), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.AdditionalInformationForm), "Additional Information Form")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property AdditionalInformationForm_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(AdditionalInformationForm))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Visibility here depends only on the GUID. The matching description text,
					' AdditionalInfoFormDsc, has its own _Visible property with a separate test,
					' so the two can disagree when one is filled and the other is blank.
					If AdditionalInformationForm.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Optional hire form link. It works like AdditionalInformationForm, including the non-null
	''' placeholder returned before a model is loaded.
	''' </summary>
	Public ReadOnly Property HireInformationForm As Guid? Implements ILKProspectusItemViewModel.HireInformationForm
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.HireInformationForm.HasValue Then
					Return LKProspectusItemModel.HireInformationForm
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property HireInformationForm_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(HireInformationForm), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.HireInformationForm), "Hire Information Form")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property HireInformationForm_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(HireInformationForm))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A loaded item with no hire form hides this field under Notspecified,
					' whatever the value of HireAvailable. The two flags are not linked in this
					' code.
					If HireInformationForm.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Plain Boolean passthrough. Design mode and a missing model both yield False.
	''' </summary>
	Public ReadOnly Property RequestCurrentLevel As Boolean Implements ILKProspectusItemViewModel.RequestCurrentLevel
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return False
			Else
				Return LKProspectusItemModel.RequestCurrentLevel
			End If
		End Get
	End Property
	Public ReadOnly Property RequestCurrentLevel_Formatted As String
		Get
			Dim p_formatted As String = ""
			' As with HireAvailable_Formatted, only a user formatting rule produces text.
			' Otherwise the empty string is returned.
			If UserGetFormattedValue(NameOf(RequestCurrentLevel), p_formatted) = False Then
				Dim t = RequestCurrentLevel
				p_formatted = ""
			End If
			Return p_formatted
		End Get
	End Property
	Public ReadOnly Property RequestCurrentLevel_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(RequestCurrentLevel), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.RequestCurrentLevel), "Request Current Level")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property RequestCurrentLevel_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(RequestCurrentLevel))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Declared as Byte, so it can only hold 0 to 255. The designer and a missing model both get
	''' the placeholder 1.
	''' </summary>
	Public ReadOnly Property AgeFrom As Byte Implements ILKProspectusItemViewModel.AgeFrom
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return CByte(1)
			Else
				Return LKProspectusItemModel.AgeFrom
			End If
		End Get
	End Property
	Public ReadOnly Property AgeFrom_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(AgeFrom), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.AgeFrom), "Age From")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property AgeFrom_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(AgeFrom))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Unlike the school-year fields, an age of 0 is not treated as unset. Under
					' Notspecified the field is always shown.
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Upper age bound, also a Byte with placeholder 1. Nothing in this class compares it with
	''' AgeFrom, so any pair the model holds is passed through.
	''' </summary>
	Public ReadOnly Property AgeTo As Byte Implements ILKProspectusItemViewModel.AgeTo
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return CByte(1)
			Else
				Return LKProspectusItemModel.AgeTo
			End If
		End Get
	End Property
	Public ReadOnly Property AgeTo_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(AgeTo), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.AgeTo), "Age To")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property AgeTo_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(AgeTo))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Integer school year with placeholder 1. Zero is the value that the visibility rule treats as
	''' empty.
	''' </summary>
	Public ReadOnly Property FromSchoolYear As Integer Implements ILKProspectusItemViewModel.FromSchoolYear
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return 1
			Else
				Return LKProspectusItemModel.FromSchoolYear
			End If
		End Get
	End Property
	Public ReadOnly Property FromSchoolYear_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(FromSchoolYear), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.FromSchoolYear), "From School Year")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property FromSchoolYear_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(FromSchoolYear))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' For example, a loaded item with FromSchoolYear 0 is hidden and one with 7 is
					' shown. In the designer the placeholder 1 keeps it visible, so the field can
					' be laid out.
					If FromSchoolYear = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ToSchoolYear As Integer Implements ILKProspectusItemViewModel.ToSchoolYear
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return 1
			Else
				Return LKProspectusItemModel.ToSchoolYear
			End If
		End Get
	End Property
	Public ReadOnly Property ToSchoolYear_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ToSchoolYear), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ToSchoolYear), "To School Year")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ToSchoolYear_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ToSchoolYear))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' The same zero test as FromSchoolYear. Each bound is hidden on its own, so an
					' item can show From without To.
					If ToSchoolYear = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Optional teacher link. The teacher's names come separately, through FirstName and LastName,
	''' not from this GUID.
	''' </summary>
	Public ReadOnly Property TeacherID As Guid? Implements ILKProspectusItemViewModel.TeacherID
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.TeacherID.HasValue Then
					Return LKProspectusItemModel.TeacherID
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property TeacherID_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(TeacherID), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.TeacherID), "Teacher ID")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property TeacherID_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(TeacherID))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If TeacherID.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Optional activity link, resolved the same way as the other nullable GUIDs above.
	''' </summary>
	Public ReadOnly Property Activity As Guid? Implements ILKProspectusItemViewModel.Activity
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.Activity.HasValue Then
					Return LKProspectusItemModel.Activity
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property Activity_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Activity), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Activity), "Activity")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property Activity_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Activity))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Activity.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Optional resource group link, with the same placeholder and Nothing handling.
	''' </summary>
	Public ReadOnly Property ResourceGroup As Guid? Implements ILKProspectusItemViewModel.ResourceGroup
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.ResourceGroup.HasValue Then
					Return LKProspectusItemModel.ResourceGroup
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property ResourceGroup_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ResourceGroup), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ResourceGroup), "Resource Group")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ResourceGroup_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ResourceGroup))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ResourceGroup.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Four activity rate links with identical, independent handling. Each has its own label key,
	''' visibility key and HasValue test, so any subset of them can be shown.
	''' </summary>
	Public ReadOnly Property ActivityRate1 As Guid? Implements ILKProspectusItemViewModel.ActivityRate1
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.ActivityRate1.HasValue Then
					Return LKProspectusItemModel.ActivityRate1
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property ActivityRate1_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ActivityRate1), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ActivityRate1), "Activity Rate 1")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ActivityRate1_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ActivityRate1))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' For example, an item that has only rate 1 and rate 3 set shows those two and
					' hides rates 2 and 4 under Notspecified.
					If ActivityRate1.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ActivityRate2 As Guid? Implements ILKProspectusItemViewModel.ActivityRate2
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.ActivityRate2.HasValue Then
					Return LKProspectusItemModel.ActivityRate2
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property ActivityRate2_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ActivityRate2), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ActivityRate2), "Activity Rate 2")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ActivityRate2_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ActivityRate2))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ActivityRate2.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ActivityRate3 As Guid? Implements ILKProspectusItemViewModel.ActivityRate3
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.ActivityRate3.HasValue Then
					Return LKProspectusItemModel.ActivityRate3
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ActivityRate3), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ActivityRate3), "Activity Rate 3")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ActivityRate3_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ActivityRate3))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ActivityRate3.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	Public ReadOnly Property ActivityRate4 As Guid? Implements ILKProspectusItemViewModel.ActivityRate4
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.ActivityRate4.HasValue Then
					Return LKProspectusItemModel.ActivityRate4
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property ActivityRate4_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ActivityRate4), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ActivityRate4), "Activity Rate 4")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ActivityRate4_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ActivityRate4))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ActivityRate4.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' VAT code is a required, non-nullable GUID in this view model. It is passed through directly
	''' and always shown unless a user setting hides it.
	''' </summary>
	Public ReadOnly Property VATCode As Guid Implements ILKProspectusItemViewModel.VATCode
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKProspectusItemModel.VATCode
			End If
		End Get
	End Property
	Public ReadOnly Property VATCode_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(VATCode), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.VATCode), "VATCode")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property VATCode_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(VATCode))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Frequency is kept as a raw Byte. Its placeholder is 0, not the 1 used by most numeric fields
	''' here.
	''' </summary>
	Public ReadOnly Property Frequency As Byte Implements ILKProspectusItemViewModel.Frequency
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return CByte(0)
			Else
				Return LKProspectusItemModel.Frequency
			End If
		End Get
	End Property
	Public ReadOnly Property Frequency_Formatted As String
		Get
			Dim p_formatted As String = ""
			If UserGetFormattedValue(NameOf(Frequency), p_formatted) = False Then
				' The Byte is matched against the numeric values of the None, Daily and Termly
				' members of the frequency enum. Each match returns its English word at once,
				' without going through the language lookup. Any other byte value skips every case
				' and ends with the empty string below.
				Select Case Frequency
					Case TortenixCoreEnums.eFrequency.None
						p_formatted = "None"
						Return p_formatted
					Case TortenixCoreEnums.eFrequency.Daily
						p_formatted = "Daily"
						Return p_formatted
					Case TortenixCoreEnums.eFrequency.Termly
						p_formatted = "Termly"
						Return p_formatted
				End Select
				p_formatted = ""
			End If
			Return p_formatted
		End Get
	End Property
	Public ReadOnly Property Frequency_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Frequency), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Frequency), "Frequency")
			End If
			Return p_label
		End Get
	End Property
	''' <summary>
	''' This flag covers the frequency field as a whole. The three properties that follow switch
	''' individual frequency values on or off.
	''' </summary>
	Public ReadOnly Property Frequency_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Frequency))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Keyed by the string literal Frequency_None rather than by NameOf. The setting name therefore
	''' stays fixed even if the enum members are renamed. Without a setting, the option is shown.
	''' </summary>
	Public ReadOnly Property Frequency_None_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Frequency_None")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same per-value switch for Daily, read from its own literal key.
	''' </summary>
	Public ReadOnly Property Frequency_Daily_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Frequency_Daily")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Same per-value switch for Termly. Only these three values have switches, matching the three
	''' cases that Frequency_Formatted turns into text.
	''' </summary>
	Public ReadOnly Property Frequency_Termly_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility("Frequency_Termly")
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Int32 lower bound with placeholder 1. Zero counts as unset in its visibility rule.
	''' </summary>
	Public ReadOnly Property MinimumFrequencyUnit As Int32 Implements ILKProspectusItemViewModel.MinimumFrequencyUnit
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return 1
			Else
				Return LKProspectusItemModel.MinimumFrequencyUnit
			End If
		End Get
	End Property
	Public ReadOnly Property MinimumFrequencyUnit_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(MinimumFrequencyUnit), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.MinimumFrequencyUnit), "Minimum Frequency Unit")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property MinimumFrequencyUnit_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(MinimumFrequencyUnit))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' For example, a minimum of 0 hides the field under Notspecified, while 2
					' shows it.
					If MinimumFrequencyUnit = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Upper bound with the same placeholder and zero rule. It is passed through unchecked against
	''' MinimumFrequencyUnit.
	''' </summary>
	Public ReadOnly Property MaximumFrequencyUnit As Int32 Implements ILKProspectusItemViewModel.MaximumFrequencyUnit
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return 1
			Else
				Return LKProspectusItemModel.MaximumFrequencyUnit
			End If
		End Get
	End Property
	Public ReadOnly Property MaximumFrequencyUnit_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(MaximumFrequencyUnit), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.MaximumFrequencyUnit), "Maximum Frequency Unit")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property MaximumFrequencyUnit_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(MaximumFrequencyUnit))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If MaximumFrequencyUnit = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Optional plan link. The readable plan text comes separately, through ActivityPlanDsc.
	''' </summary>
	Public ReadOnly Property ActivityPlan As Guid? Implements ILKProspectusItemViewModel.ActivityPlan
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				If LKProspectusItemModel IsNot Nothing AndAlso LKProspectusItemModel.ActivityPlan.HasValue Then
					Return LKProspectusItemModel.ActivityPlan
				Else
					Return Nothing
				End If
			End If
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ActivityPlan), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ActivityPlan), "Activity Plan")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ActivityPlan_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ActivityPlan))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ActivityPlan.HasValue = False Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Plain Boolean passthrough that reports False until a model is loaded.
	''' </summary>
	Public ReadOnly Property TeacherApprovalRequired As Boolean Implements ILKProspectusItemViewModel.TeacherApprovalRequired
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return False
			Else
				Return LKProspectusItemModel.TeacherApprovalRequired
			End If
		End Get
	End Property
	Public ReadOnly Property TeacherApprovalRequired_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(TeacherApprovalRequired), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.TeacherApprovalRequired), "Teacher Approval Required")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property TeacherApprovalRequired_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(TeacherApprovalRequired))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Plain Boolean passthrough. The Term1 to Term6 session counts below are read whatever its
	''' value, because no property in this class checks it.
	''' </summary>
	Public ReadOnly Property LinkedToTerms As Boolean Implements ILKProspectusItemViewModel.LinkedToTerms
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return False
			Else
				Return LKProspectusItemModel.LinkedToTerms
			End If
		End Get
	End Property
	Public ReadOnly Property LinkedToTerms_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(LinkedToTerms), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.LinkedToTerms), "Linked To Terms")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property LinkedToTerms_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(LinkedToTerms))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Session count for the first term. All six term counts share the placeholder 1 and treat zero
	''' as unset.
	''' </summary>
	Public ReadOnly Property Term1Sessions As Int32 Implements ILKProspectusItemViewModel.Term1Sessions
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return 1
			Else
				Return LKProspectusItemModel.Term1Sessions
			End If
		End Get
	End Property
	Public ReadOnly Property Term1Sessions_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Term1Sessions), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Term1Sessions), "Term 1 Sessions")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property Term1Sessions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Term1Sessions))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' For example, an item with 10 sessions in term 1 and 0 in term 2 shows
					' Term1Sessions and hides Term2Sessions under Notspecified.
					If Term1Sessions = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Second-term count, handled the same way as term 1.
	''' </summary>
	Public ReadOnly Property Term2Sessions As Int32 Implements ILKProspectusItemViewModel.Term2Sessions
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return 1
			Else
				Return LKProspectusItemModel.Term2Sessions
			End If
		End Get
	End Property
	Public ReadOnly Property Term2Sessions_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Term2Sessions), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Term2Sessions), "Term 2 Sessions")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property Term2Sessions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Term2Sessions))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Term2Sessions = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Third-term count, handled the same way as term 1.
	''' </summary>
	Public ReadOnly Property Term3Sessions As Int32 Implements ILKProspectusItemViewModel.Term3Sessions
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return 1
			Else
				Return LKProspectusItemModel.Term3Sessions
			End If
		End Get
	End Property
	Public ReadOnly Property Term3Sessions_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Term3Sessions), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Term3Sessions), "Term 3 Sessions")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property Term3Sessions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Term3Sessions))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Term3Sessions = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Fourth-term count, handled the same way as term 1.
	''' </summary>
	Public ReadOnly Property Term4Sessions As Int32 Implements ILKProspectusItemViewModel.Term4Sessions
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return 1
			Else
				Return LKProspectusItemModel.Term4Sessions
			End If
		End Get
	End Property
	Public ReadOnly Property Term4Sessions_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Term4Sessions), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Term4Sessions), "Term 4 Sessions")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property Term4Sessions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Term4Sessions))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Term4Sessions = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Fifth-term count, handled the same way as term 1.
	''' </summary>
	Public ReadOnly Property Term5Sessions As Int32 Implements ILKProspectusItemViewModel.Term5Sessions
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return 1
			Else
				Return LKProspectusItemModel.Term5Sessions
			End If
		End Get
	End Property
	Public ReadOnly Property Term5Sessions_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Term5Sessions), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Term5Sessions), "Term 5 Sessions")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property Term5Sessions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Term5Sessions))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Term5Sessions = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Sixth-term count, the last of the per-term fields, handled the same way as term 1.
	''' </summary>
	Public ReadOnly Property Term6Sessions As Int32 Implements ILKProspectusItemViewModel.Term6Sessions
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return 1
			Else
				Return LKProspectusItemModel.Term6Sessions
			End If
		End Get
	End Property
	Public ReadOnly Property Term6Sessions_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Term6Sessions), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Term6Sessions), "Term 6 Sessions")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property Term6Sessions_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Term6Sessions))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If Term6Sessions = 0 Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Link text is returned as stored. This class does not check it or turn it into a URI.
	''' </summary>
	Public ReadOnly Property MoreInfoURL As String Implements ILKProspectusItemViewModel.MoreInfoURL
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return "(MoreInfoURL Value)"
			Else
				Return LKProspectusItemModel.MoreInfoURL
			End If
		End Get
	End Property
	Public ReadOnly Property MoreInfoURL_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(MoreInfoURL), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.MoreInfoURL), "More Info URL")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property MoreInfoURL_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(MoreInfoURL))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Visual Basic's = treats Nothing as equal to "", so a missing or empty link
					' hides the field. A link made only of spaces is not equal to "" and is shown.
					If MoreInfoURL = "" Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Overrides the base Archive flag. It is False before loading, so an unloaded item never reads
	''' as archived.
	''' </summary>
	Public Overrides ReadOnly Property Archive As Boolean
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return False
			Else
				Return LKProspectusItemModel.Archive
			End If
		End Get
	End Property
	Public ReadOnly Property Archive_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Archive), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Archive), "Archive")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property Archive_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Archive))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Readable text paired with the ServiceType GUID. Its label falls back to the same English
	''' phrase as ServiceType's, so the two captions match unless a user label tells them apart.
	''' </summary>
	Public ReadOnly Property ServiceTypeDsc As String Implements ILKProspectusItemViewModel.ServiceTypeDsc
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return "(ServiceTypeDsc Value)"
			Else
				Return LKProspectusItemModel.ServiceTypeDsc
			End If
		End Get
	End Property
	Public ReadOnly Property ServiceTypeDsc_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ServiceTypeDsc), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ServiceTypeDsc), "Service Type")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceTypeDsc))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' Hidden when the description is blank, even though ServiceType itself is
					' always shown under Notspecified.
					If ServiceTypeDsc = "" Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Byte category with placeholder 1, always shown under Notspecified.
	''' </summary>
	Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKProspectusItemViewModel.ServiceTypeCategory
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return CByte(1)
			Else
				Return LKProspectusItemModel.ServiceTypeCategory
			End If
		End Get
	End Property
	Public ReadOnly Property ServiceTypeCategory_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ServiceTypeCategory), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ServiceTypeCategory), "Service Type Category")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ServiceTypeCategory))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Non-nullable GUID that passes straight through. Its visibility does not depend on its value.
	''' </summary>
	Public ReadOnly Property ProspectusItemLanguage As Guid Implements ILKProspectusItemViewModel.ProspectusItemLanguage
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKProspectusItemModel.ProspectusItemLanguage
			End If
		End Get
	End Property
	Public ReadOnly Property ProspectusItemLanguage_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ProspectusItemLanguage), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ProspectusItemLanguage), "Prospectus Item Language")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ProspectusItemLanguage_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ProspectusItemLanguage))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Separate non-nullable language GUID. It is handled exactly like ProspectusItemLanguage, and
	''' this class uses neither value to choose the label text.
	''' </summary>
	Public ReadOnly Property Language As Guid Implements ILKProspectusItemViewModel.Language
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return Guid.Parse("00000000-0000-0000-0000-000000000000")
			Else
				Return LKProspectusItemModel.Language
			End If
		End Get
	End Property
	Public ReadOnly Property Language_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Language), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Language), "Language")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property Language_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Language))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					Return True

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Title text, with a bracketed placeholder while nothing is loaded, so the designer shows a
	''' visible sample.
	''' </summary>
	Public ReadOnly Property Title As String Implements ILKProspectusItemViewModel.Title
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return "(Title Value)"
			Else
				Return LKProspectusItemModel.Title
			End If
		End Get
	End Property
	Public ReadOnly Property Title_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(Title), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.Title), "Title")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property Title_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(Title))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					' A blank title hides the field under Notspecified. The designer's placeholder
					' keeps it visible.
					If Title = "" Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Longer description text with the same placeholder and blank-hides rule as Title.
	''' </summary>
	Public ReadOnly Property DescriptionDetail As String Implements ILKProspectusItemViewModel.DescriptionDetail
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return "(DescriptionDetail Value)"
			Else
				Return LKProspectusItemModel.DescriptionDetail
			End If
		End Get
	End Property
	Public ReadOnly Property DescriptionDetail_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(DescriptionDetail), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.DescriptionDetail), "Description Detail")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property DescriptionDetail_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(DescriptionDetail))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If DescriptionDetail = "" Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Teacher's first name. It is exposed on its own and also feeds TeacherName.
	''' </summary>
	Public ReadOnly Property FirstName As String Implements ILKProspectusItemViewModel.FirstName
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return "(FirstName Value)"
			Else
				Return LKProspectusItemModel.FirstName
			End If
		End Get
	End Property
	Public ReadOnly Property FirstName_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(FirstName), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.FirstName), "First Name")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property FirstName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(FirstName))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If FirstName = "" Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Teacher's last name, the second part of TeacherName.
	''' </summary>
	Public ReadOnly Property LastName As String Implements ILKProspectusItemViewModel.LastName
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return "(LastName Value)"
			Else
				Return LKProspectusItemModel.LastName
			End If
		End Get
	End Property
	Public ReadOnly Property LastName_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(LastName), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.LastName), "Last Name")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property LastName_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(LastName))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If LastName = "" Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Form description text paired with AdditionalInformationForm. Its visibility tests only this
	''' text.
	''' </summary>
	Public ReadOnly Property AdditionalInfoFormDsc As String Implements ILKProspectusItemViewModel.AdditionalInfoFormDsc
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return "(TortenixFormDsc Value)"
			Else
				Return LKProspectusItemModel.AdditionalInfoFormDsc
			End If
		End Get
	End Property
	Public ReadOnly Property AdditionalInfoFormDsc_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(AdditionalInfoFormDsc), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.AdditionalInfoFormDsc), "Additional Info Form")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property AdditionalInfoFormDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(AdditionalInfoFormDsc))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If AdditionalInfoFormDsc = "" Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Hire form description text paired with HireInformationForm. Its visibility tests only this
	''' text.
	''' </summary>
	Public ReadOnly Property HireInfoFormDsc As String Implements ILKProspectusItemViewModel.HireInfoFormDsc
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return "(TortenixFormDsc Value)"
			Else
				Return LKProspectusItemModel.HireInfoFormDsc
			End If
		End Get
	End Property
	Public ReadOnly Property HireInfoFormDsc_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(HireInfoFormDsc), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.HireInfoFormDsc), "Hire Info Form")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property HireInfoFormDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(HireInfoFormDsc))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If HireInfoFormDsc = "" Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Plan description text paired with ActivityPlan. Its label falls back to the same phrase as
	''' ActivityPlan's.
	''' </summary>
	Public ReadOnly Property ActivityPlanDsc As String Implements ILKProspectusItemViewModel.ActivityPlanDsc
		Get
			If IsDesignMode OrElse LKProspectusItemModel Is Nothing Then
				Return "(ActivityPlanDsc Value)"
			Else
				Return LKProspectusItemModel.ActivityPlanDsc
			End If
		End Get
	End Property
	Public ReadOnly Property ActivityPlanDsc_Label As String
		Get
			Dim p_label As String = ""
			If UserGetLabelDsc(NameOf(ActivityPlanDsc), p_label) = False Then
				p_label = XperiosLanguage.GetLanguageString(NameOf(LKProspectusItemModel.ActivityPlanDsc), "Activity Plan")
			End If
			Return p_label
		End Get
	End Property
	Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
		Get
			Select Case UserCodeCheckVisibility(NameOf(ActivityPlanDsc))
				Case TortenixCoreEnums.CheckVisibilityEnum.Hide
					Return False
				Case TortenixCoreEnums.CheckVisibilityEnum.Show
					Return True
				Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
					If ActivityPlanDsc = "" Then
						Return False
					Else
						Return True
					End If

				Case Else
					Return False
			End Select
		End Get
	End Property
	''' <summary>
	''' Delegates to the base GetDisplayName, so how an item is named in lists is decided there, not
	''' by any property of this class.
	''' </summary>
	Public Overrides ReadOnly Property DisplayName() As String
		Get
			Return GetDisplayName()
		End Get
	End Property

	''' <summary>
	''' Joins the two names with one space. For example, X and Y give "X Y", and in the designer
	''' both bracketed placeholders are joined. A blank first name still leaves the leading space.
	''' This property has no label, visibility or change notification of its own.
	''' </summary>
	Public ReadOnly Property TeacherName() As String
		Get
			Return FirstName + " " + LastName
		End Get
	End Property

	''' <summary>
	''' Loads the model only if none is set yet. If one is already present, no server call is made
	''' and the argument is ignored, even when it names a different item. Two overlapping calls made
	''' before either finishes can both query, and the one that finishes last sets the model.
	''' </summary>
	Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of ServerReplyContext)
		If Me.LKProspectusItemModel Is Nothing Then
			' A new proxy is created on each load. Inside this function, ID refers to the
			' parameter, which hides the class's ID property.
			Dim lkMethod = Await New ProspectusItemProxy().ProspectusItemLookupItemAsync(ID)
			' On failure the model stays Nothing and the failure is returned as a reply context,
			' so a later call retries the lookup.
			If lkMethod.Success = False Then
				Return lkMethod.ToServerReplyContext
			End If
			' Assigning through the property, rather than directly to the base slot, is what
			' raises the model change notification after the load.
			Me.LKProspectusItemModel = lkMethod.Model
		End If

		' A newly built reply context is returned both after a successful load and when nothing
		' needed loading, so callers cannot tell those two cases apart from the result.
		Return New ServerReplyContext
	End Function


End Class
#End If
