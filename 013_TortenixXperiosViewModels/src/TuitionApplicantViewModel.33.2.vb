' Exposes pupil fields on the tuition applicant view model as read-only properties for binding,
' each read through the PupilID_PupilLK lookup object. Each field may have companion Label,
' Visible and Formatted properties. Value getters return fixed placeholders in design mode.
' Otherwise they use null propagation, so a missing lookup gives Nothing, or False for the Boolean
' fields. Label and Formatted getters first let UserGetLabelDsc or UserGetFormattedValue supply
' the text and fall back to a language string or a default format. Visible getters let
' UserCodeCheckVisibility override first, then apply a per-field default that depends on ViewMode.
Imports System
Imports System.ComponentModel
Imports System.Threading

Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.OpenAI
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class TuitionApplicantViewModel


#Region "PupilID Fields"











''' <summary>
''' NotVisible and Visible override everything. On Default, Summary mode shows the field only when
''' the value is not Nothing, and every other mode shows it. The trailing Return False is reached
''' only when the check returns a value outside these three cases.
''' </summary>
Public ReadOnly Property PupilID_Contact1RelationshipType_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			Return If(Me.PupilID_Contact1RelationshipType Is Nothing, False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

''' <summary>
''' The ?. operator makes this Nothing when PupilID_PupilLK is Nothing, and the Summary visibility
''' check depends on that. Design mode returns a parsed placeholder without touching the lookup.
''' </summary>
<VSEditor("tblPupil", "Contact2RelationshipType")>
Public ReadOnly Property PupilID_Contact2RelationshipType() As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return Guid.Parse("00000000-0000-0000-0000-000000000000")
End If
Return Me.PupilID_PupilLK?.Contact2RelationshipType
End Get
End Property
Public ReadOnly Property PupilID_Contact2RelationshipType_Label() As String
Get
Dim strLabel As String = ""
' When UserGetLabelDsc returns True, the text it placed in strLabel is used. Otherwise the
' language lookup keyed by column name supplies it, with the literal as the fallback text.
If Not (Me.UserGetLabelDsc("PupilID_Contact2RelationshipType", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("Contact2RelationshipType", "Contact 2Relationship Type")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_Contact2RelationshipType_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_Contact2RelationshipType")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			Return If(Me.PupilID_Contact2RelationshipType Is Nothing, False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "EducationEstablishment", MaxLength:=250)>
Public ReadOnly Property PupilID_EducationEstablishment() As String
Get
If Bootstrapper.IsDesignMode Then
	Return "(EducationEstablishment Value)"
End If
Return Me.PupilID_PupilLK?.EducationEstablishment
End Get
End Property
Public ReadOnly Property PupilID_EducationEstablishment_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_EducationEstablishment", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("EducationEstablishment", "Education Establishment")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_EducationEstablishment_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_EducationEstablishment")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			' In Visual Basic, comparing Nothing to "" with = yields True. So in Summary mode both
			' a missing lookup and an empty string hide the field.
			Return If(Me.PupilID_EducationEstablishment = "", False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "ContactShareInfoQuestionDate")>
Public ReadOnly Property PupilID_ContactShareInfoQuestionDate() As Date?
Get
If Bootstrapper.IsDesignMode Then
	Return CDate("01-Jan-2000")
End If
Return Me.PupilID_PupilLK?.ContactShareInfoQuestionDate
End Get
End Property
Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted() As String
Get
Dim strFormatted As String = ""
' A user formatter takes priority. Without one, a value formats as dd-MMM-yy in the current UI
' culture; for example, 5 March 2021 gives "05-Mar-21" under an English culture. No value leaves
' the empty string.
If Not (Me.UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", strFormatted)) Then
	If Me.PupilID_ContactShareInfoQuestionDate.HasValue Then
		strFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.PupilID_ContactShareInfoQuestionDate)
	End If
End If
Return strFormatted
End Get
End Property
Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_ContactShareInfoQuestionDate", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("ContactShareInfoQuestionDate", "Contact Share Info Question Date")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_ContactShareInfoQuestionDate")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			Return If(Me.PupilID_ContactShareInfoQuestionDate Is Nothing, False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "Contact1ShareInfoAllowed")>
Public ReadOnly Property PupilID_Contact1ShareInfoAllowed() As Boolean
Get
If Bootstrapper.IsDesignMode Then
	Return False
End If
' If(…, False) turns the Nothing from a missing lookup into False, which lets the property stay a
' non-nullable Boolean.
Return If(Me.PupilID_PupilLK?.Contact1ShareInfoAllowed, False)
End Get
End Property
Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_Contact1ShareInfoAllowed", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("Contact1ShareInfoAllowed", "Contact 1Share Info Allowed")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_Contact1ShareInfoAllowed_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_Contact1ShareInfoAllowed")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		' Every branch of this inner Select is empty, so each ViewMode falls through to Return
		' True. A Boolean always has a value, so there is no presence test that could hide it in
		' Summary mode.
		Select Case Me.ViewMode
			Case ViewModeEnum.Capture
			Case ViewModeEnum.Display
			Case ViewModeEnum.Summary
		End Select
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "Contact2ShareInfoAllowed")>
Public ReadOnly Property PupilID_Contact2ShareInfoAllowed() As Boolean
Get
If Bootstrapper.IsDesignMode Then
	Return False
End If
Return If(Me.PupilID_PupilLK?.Contact2ShareInfoAllowed, False)
End Get
End Property
Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_Contact2ShareInfoAllowed", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("Contact2ShareInfoAllowed", "Contact 2Share Info Allowed")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_Contact2ShareInfoAllowed_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_Contact2ShareInfoAllowed")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		' As with Contact1ShareInfoAllowed, every ViewMode reaches Return True under Default.
		Select Case Me.ViewMode
			Case ViewModeEnum.Capture
			Case ViewModeEnum.Display
			Case ViewModeEnum.Summary
		End Select
		Return True
End Select
Return False
End Get
End Property

''' <summary>
''' The getter returns the lookup's string unchanged; it neither trims the value nor checks it
''' against the MaxLength given in the attribute.
''' </summary>
<VSEditor("tblPupil", "NationalityCode", MaxLength:=3)>
Public ReadOnly Property PupilID_NationalityCode() As String
Get
If Bootstrapper.IsDesignMode Then
	Return "(NationalityCode Value)"
End If
Return Me.PupilID_PupilLK?.NationalityCode
End Get
End Property


#End Region ' PupilID Fields

End Class
