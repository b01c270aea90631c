' Flattens fields from two related records onto the applicant view model as read-only properties.
' One group reads through the prospectus item lookup returned by ProspectusItem_ProspectusItemLK,
' and the other reads through the pupil lookup returned by PupilID_PupilLK. Most fields come as a
' triple of value, _Label and _Visible properties that a view can bind side by side. Value getters
' return sample data in design mode; otherwise they read the lookup on every call and fall back to
' 0 or Nothing when no lookup is available. Labels pass through GetLabelDsc so user code can
' replace the localized text, and visibility asks UserCodeCheckVisibility first, then checks the
' view mode and the value itself, with nothing cached between calls.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports System.Net.Http.Json
Imports Tortenix.Xperios.Models.Enumerations

Partial Public Class TuitionApplicantViewModel

	''' <summary>
	''' Design mode returns 1 so a designer sees a filled, visible field without data; at run time a
	''' missing prospectus lookup gives 0, which callers cannot tell apart from a stored zero.
	''' </summary>
	<VSEditor("tblProspectusItem", "Term5Sessions")>
	Public ReadOnly Property ProspectusItem_Term5Sessions As Integer
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return 1
		Else
		  ' The lookup property is evaluated once into a local, so the null check and the field
		  ' read see the same instance.
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return 0
		  Else
			Return ovm.Term5Sessions
		  End If
		End If
	  End Get
	End Property
	''' <summary>
	''' The override key is the full prefixed name ProspectusItem_Term5Sessions, while the language
	''' key is the bare column name, so translations can be shared across entities while overrides
	''' stay per property; "Term 5 Sessions" is only the fallback handed to GetLanguageString.
	''' </summary>
	Public ReadOnly Property ProspectusItem_Term5Sessions_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_Term5Sessions", XperiosLanguage.GetLanguageString("Term5Sessions", "Term 5 Sessions"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_Term5Sessions_Visible As Boolean
	  Get
		' Order matters: a user code answer of Hide or Show wins outright, Notspecified falls back
		' to the view mode and the value, and any other enum value hides the field.
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_Term5Sessions")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified
			If Me.ViewMode = ViewModes.Data Then
			  ' Only Data mode hides empty values. Example: with no prospectus lookup the value is
			  ' 0, so Data mode returns False while any other mode returns True; a genuine
			  ' Term5Sessions of 0 is hidden the same way.
			  If Me.ProspectusItem_Term5Sessions = 0 Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' Mirrors Term5Sessions for Term6Sessions, with the same design value of 1 and the same
	''' fallback of 0.
	''' </summary>
	<VSEditor("tblProspectusItem", "Term6Sessions")>
	Public ReadOnly Property ProspectusItem_Term6Sessions As Integer
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return 1
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return 0
		  Else
			Return ovm.Term6Sessions
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_Term6Sessions_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_Term6Sessions", XperiosLanguage.GetLanguageString("Term6Sessions", "Term 6 Sessions"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_Term6Sessions_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_Term6Sessions")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified
			If Me.ViewMode = ViewModes.Data Then
			  ' Zero hides the field in Data mode, whether it came from the lookup or from the
			  ' missing-lookup fallback.
			  If Me.ProspectusItem_Term6Sessions = 0 Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' String fields fall back to Nothing rather than an empty string; the MaxLength on the
	''' attribute is metadata and is not checked by this read-only getter.
	''' </summary>
	<VSEditor("tblProspectusItem", "MoreInfoURL", MaxLength:=250)>
	Public ReadOnly Property ProspectusItem_MoreInfoURL As String
	  Get
		' The parenthesized design sample is non-empty, so the matching _Visible property shows
		' the field in Data mode at design time.
		If Bootstrapper.IsDesignMode Then
		  Return "(MoreInfoURL Value)"
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.MoreInfoURL
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_MoreInfoURL_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_MoreInfoURL", XperiosLanguage.GetLanguageString("MoreInfoURL", "More Info URL"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_MoreInfoURL_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_MoreInfoURL")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				' In Visual Basic, comparing a Nothing string with "" using = yields True, so a
				' missing lookup and an empty URL both hide the field in Data mode; a URL of a
				' single space is not equal to "" and stays visible.
				If Me.ProspectusItem_MoreInfoURL = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	Public ReadOnly Property ProspectusItem_Archive_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_Archive", XperiosLanguage.GetLanguageString("Archive", "Archive"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_Archive_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_Archive")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified
			' With only Case Else inside, Notspecified shows the field in every view mode; no
			' value is consulted for Archive.
			Select Case Me.ViewMode

			  Case Else
				Return True
			End Select
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' Although the attribute names the service type table, the value is read from the prospectus
	''' item lookup, like every ProspectusItem_ field here.
	''' </summary>
	<VSEditor("tblServiceType", "ServiceTypeDsc", MaxLength:=100)>
	Public ReadOnly Property ProspectusItem_ServiceTypeDsc As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(ServiceTypeDsc Value)"
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.ServiceTypeDsc
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_ServiceTypeDsc_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_ServiceTypeDsc", XperiosLanguage.GetLanguageString("ServiceTypeDsc", "Service Type"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_ServiceTypeDsc_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_ServiceTypeDsc")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				If Me.ProspectusItem_ServiceTypeDsc = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' The category is a Byte, so it spans 0 to 255; the missing-lookup fallback is 0.
	''' </summary>
	<VSEditor("tblServiceType", "ServiceTypeCategory")>
	Public ReadOnly Property ProspectusItem_ServiceTypeCategory As Byte
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return 1
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return 0
		  Else
			Return ovm.ServiceTypeCategory
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_ServiceTypeCategory_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_ServiceTypeCategory", XperiosLanguage.GetLanguageString("ServiceTypeCategory", "Service Type Category"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_ServiceTypeCategory_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_ServiceTypeCategory")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified
			' Unlike the session counts, a category of 0 does not hide this field, because the
			' view mode check has no Data branch.
			Select Case Me.ViewMode

			  Case Else
				Return True
			End Select
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' For a Guid property, Return Nothing yields the structure's default value rather than a null
	''' reference, so bindings always receive a Guid.
	''' </summary>
	<VSEditor("tblProspectusItemLanguage", "ProspectusItemLanguage")>
	Public ReadOnly Property ProspectusItem_ProspectusItemLanguage As Guid
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.ProspectusItemLanguage
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_ProspectusItemLanguage_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_ProspectusItemLanguage", XperiosLanguage.GetLanguageString("ProspectusItemLanguage", "Prospectus Item Language"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_ProspectusItemLanguage_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_ProspectusItemLanguage")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified
			' Guid fields are shown whenever user code leaves visibility unspecified, whatever
			' value they hold.
			Select Case Me.ViewMode

			  Case Else
				Return True
			End Select
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' Same lookup and fallback rules as ProspectusItemLanguage, reading the Language column
	''' instead.
	''' </summary>
	<VSEditor("tblProspectusItemLanguage", "Language")>
	Public ReadOnly Property ProspectusItem_Language As Guid
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return Guid.Parse("00000000-0000-0000-0000-000000000000")
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.Language
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_Language_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_Language", XperiosLanguage.GetLanguageString("Language", "Language"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_Language_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_Language")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified
			Select Case Me.ViewMode

			  Case Else
				Return True
			End Select
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' Title, description and the contact names below follow the string pattern: design sample
	''' first, then the lookup's value, else Nothing.
	''' </summary>
	<VSEditor("tblProspectusItemLanguage", "Title", MaxLength:=200)>
	Public ReadOnly Property ProspectusItem_Title As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(Title Value)"
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.Title
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_Title_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_Title", XperiosLanguage.GetLanguageString("Title", "Title"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_Title_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_Title")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				' A missing or empty title hides the row in Data mode only; in every other mode
				' the empty field still shows.
				If Me.ProspectusItem_Title = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' The attribute allows up to 10000 characters, and the text is passed through unchanged; no
	''' trimming or truncation happens here.
	''' </summary>
	<VSEditor("tblProspectusItemLanguage", "DescriptionDetail", MaxLength:=10000)>
	Public ReadOnly Property ProspectusItem_DescriptionDetail As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(DescriptionDetail Value)"
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.DescriptionDetail
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_DescriptionDetail_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_DescriptionDetail", XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_DescriptionDetail_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_DescriptionDetail")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				If Me.ProspectusItem_DescriptionDetail = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' These names come from the prospectus item lookup, not from the pupil; PupilID_LastName
	''' further down reads the pupil lookup and can differ.
	''' </summary>
	<VSEditor("tblContact", "FirstName", MaxLength:=30)>
	Public ReadOnly Property ProspectusItem_FirstName As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(FirstName Value)"
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.FirstName
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_FirstName_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_FirstName", XperiosLanguage.GetLanguageString("FirstName", "First Name"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_FirstName_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_FirstName")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				If Me.ProspectusItem_FirstName = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property ProspectusItem_LastName As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(LastName Value)"
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.LastName
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_LastName_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_LastName", XperiosLanguage.GetLanguageString("LastName", "Last Name"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_LastName_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_LastName")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				If Me.ProspectusItem_LastName = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' The attribute names the form table, but the value is still read from the prospectus item
	''' lookup.
	''' </summary>
	<VSEditor("tblTortenixForm", "AdditionalInfoFormDsc", MaxLength:=100)>
	Public ReadOnly Property ProspectusItem_AdditionalInfoFormDsc As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  ' The design sample text is "(TortenixFormDsc Value)" instead of the property name. The
		  ' HireInfoFormDsc field shows the same sample.
		  Return "(TortenixFormDsc Value)"
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.AdditionalInfoFormDsc
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_AdditionalInfoFormDsc_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_AdditionalInfoFormDsc", XperiosLanguage.GetLanguageString("AdditionalInfoFormDsc", "Additional Info Form"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_AdditionalInfoFormDsc_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_AdditionalInfoFormDsc")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				If Me.ProspectusItem_AdditionalInfoFormDsc = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	<VSEditor("tblTortenixForm", "HireInfoFormDsc", MaxLength:=100)>
	Public ReadOnly Property ProspectusItem_HireInfoFormDsc As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(TortenixFormDsc Value)"
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.HireInfoFormDsc
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_HireInfoFormDsc_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_HireInfoFormDsc", XperiosLanguage.GetLanguageString("HireInfoFormDsc", "Hire Info Form"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_HireInfoFormDsc_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_HireInfoFormDsc")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				If Me.ProspectusItem_HireInfoFormDsc = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' The activity plan follows the same string pattern and the same Data mode rule.
	''' </summary>
	<VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
	Public ReadOnly Property ProspectusItem_ActivityPlanDsc As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(ActivityPlanDsc Value)"
		Else
		  Dim ovm As LKProspectusItemViewModel = Me.ProspectusItem_ProspectusItemLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.ActivityPlanDsc
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_ActivityPlanDsc_Label As String
	  Get
		Return GetLabelDsc("ProspectusItem_ActivityPlanDsc", XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan"))
	  End Get
	End Property
	Public ReadOnly Property ProspectusItem_ActivityPlanDsc_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("ProspectusItem_ActivityPlanDsc")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				If Me.ProspectusItem_ActivityPlanDsc = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' Pupil fields switch to the PupilID_PupilLK lookup; without it PupilNo is 0, which hides the
	''' field in Data mode exactly as a stored number 0 would.
	''' </summary>
	<VSEditor("tblPupil", "PupilNo")>
	Public ReadOnly Property PupilID_PupilNo As Integer
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return 1
		Else
		  Dim ovm As LKPupilViewModel = Me.PupilID_PupilLK
		  If ovm Is Nothing Then
			Return 0
		  Else
			Return ovm.PupilNo
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property PupilID_PupilNo_Label As String
	  Get
		Return GetLabelDsc("PupilID_PupilNo", XperiosLanguage.GetLanguageString("PupilNo", "Pupil No"))
	  End Get
	End Property
	Public ReadOnly Property PupilID_PupilNo_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("PupilID_PupilNo")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified
			If Me.ViewMode = ViewModes.Data Then
			  If Me.PupilID_PupilNo = 0 Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	<VSEditor("tblContact", "LastName", MaxLength:=30)>
	Public ReadOnly Property PupilID_LastName As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(LastName Value)"
		Else
		  Dim ovm As LKPupilViewModel = Me.PupilID_PupilLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.LastName
		  End If
		End If
	  End Get
	End Property
	''' <summary>
	''' This label shares the LastName language key with ProspectusItem_LastName_Label, so both
	''' translate alike, but their override keys differ, so user code can relabel one without the
	''' other.
	''' </summary>
	Public ReadOnly Property PupilID_LastName_Label As String
	  Get
		Return GetLabelDsc("PupilID_LastName", XperiosLanguage.GetLanguageString("LastName", "Last Name"))
	  End Get
	End Property
	Public ReadOnly Property PupilID_LastName_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("PupilID_LastName")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				If Me.PupilID_LastName = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' Free-text pupil fields such as dietary needs return Nothing when the pupil lookup is absent,
	''' and Data mode then hides them.
	''' </summary>
	<VSEditor("tblPupil", "DietaryNeeds", MaxLength:=10000)>
	Public ReadOnly Property PupilID_DietaryNeeds As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(DietaryNeeds Value)"
		Else
		  Dim ovm As LKPupilViewModel = Me.PupilID_PupilLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.DietaryNeeds
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property PupilID_DietaryNeeds_Label As String
	  Get
		Return GetLabelDsc("PupilID_DietaryNeeds", XperiosLanguage.GetLanguageString("DietaryNeeds", "Dietary Needs"))
	  End Get
	End Property
	Public ReadOnly Property PupilID_DietaryNeeds_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("PupilID_DietaryNeeds")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				If Me.PupilID_DietaryNeeds = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	<VSEditor("tblPupil", "MedicalNotes", MaxLength:=10000)>
	Public ReadOnly Property PupilID_MedicalNotes As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(MedicalNotes Value)"
		Else
		  Dim ovm As LKPupilViewModel = Me.PupilID_PupilLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.MedicalNotes
		  End If
		End If
	  End Get
	End Property
	Public ReadOnly Property PupilID_MedicalNotes_Label As String
	  Get
		Return GetLabelDsc("PupilID_MedicalNotes", XperiosLanguage.GetLanguageString("MedicalNotes", "Medical Notes"))
	  End Get
	End Property
	Public ReadOnly Property PupilID_MedicalNotes_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("PupilID_MedicalNotes")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				If Me.PupilID_MedicalNotes = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	<VSEditor("tblPupil", "MedicalInformationXML", MaxLength:=10000)>
	Public ReadOnly Property PupilID_MedicalInformationXML As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(MedicalInformationXML Value)"
		Else
		  Dim ovm As LKPupilViewModel = Me.PupilID_PupilLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.MedicalInformationXML
		  End If
		End If
	  End Get
	End Property
	''' <summary>
	''' Computed on every read from the raw value through CoreFunctions.FormatXMLContent, with no
	''' design-mode branch of its own, so in design mode it receives the sample string and at run
	''' time it may receive Nothing.
	''' </summary>
	Public ReadOnly Property PupilID_MedicalInformationXML_Formatted As String
	  Get
		Return Core.CoreFunctions.FormatXMLContent(Me.PupilID_MedicalInformationXML)
	  End Get
	End Property
	Public ReadOnly Property PupilID_MedicalInformationXML_Label As String
	  Get
		Return GetLabelDsc("PupilID_MedicalInformationXML", XperiosLanguage.GetLanguageString("MedicalInformationXML", "Medical Information XML"))
	  End Get
	End Property
	Public ReadOnly Property PupilID_MedicalInformationXML_Visible As Boolean
	  Get
		Select Case Me.UserCodeCheckVisibility("PupilID_MedicalInformationXML")
		  Case CheckVisibilityEnum.Hide : Return False
		  Case CheckVisibilityEnum.Show : Return True
		  Case CheckVisibilityEnum.Notspecified


			If Me.ViewMode = ViewModes.Data Then
				' Visibility tests the raw XML, not the formatted text, so the output of
				' FormatXMLContent never decides whether the field shows.
				If Me.PupilID_MedicalInformationXML = "" Then Return False Else Return True
			Else
			  Return True
			End If
		  Case Else : Return False
		End Select
	  End Get
	End Property

	''' <summary>
	''' UPID is read from the pupil lookup with the same design sample pattern and Nothing fallback
	''' as the other pupil strings.
	''' </summary>
	<VSEditor("tblPupil", "UPID", MaxLength:=50)>
	Public ReadOnly Property PupilID_UPID As String
	  Get
		If Bootstrapper.IsDesignMode Then
		  Return "(UPID Value)"
		Else
		  Dim ovm As LKPupilViewModel = Me.PupilID_PupilLK
		  If ovm Is Nothing Then
			Return Nothing
		  Else
			Return ovm.UPID
		  End If
		End If
	  End Get
	End Property

	''' <summary>
	''' A user label override wins; otherwise the given default label is used.
	''' </summary>
	Private Function GetLabelDsc(PropertyName As String, DefaultLabel As String) As String
		' OverRide starts empty and is handed to UserGetLabelDsc to receive the replacement text.
		Dim OverRide As String = ""
		' When UserGetLabelDsc returns True, its text is returned unchanged, even if empty, so an
		' override can blank a label; otherwise the localized default passes through. Example: a
		' False result for "PupilID_PupilNo" yields whatever GetLanguageString returned for
		' "PupilNo".
		If UserGetLabelDsc(PropertyName, OverRide) Then Return OverRide
		Return DefaultLabel
	End Function

End Class
