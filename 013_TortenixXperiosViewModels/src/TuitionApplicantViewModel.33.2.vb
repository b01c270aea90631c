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

    Inherits PupilActivityViewModel

#Region "PupilID Fields"

Public ReadOnly Property PupilID_Disability5_Visible() As Boolean
Get
' The user-code hook decides first, and NotVisible and Visible are final. Only
' Default falls back to the built-in rule: in Summary mode an empty value hides
' the field, and in every other mode it is shown.
Select Case UserCodeCheckVisibility("PupilID_Disability5")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			' Only a null value hides the field in Summary mode; any Guid that is
			' present counts as filled in.
			Return If(Me.PupilID_Disability5 Is Nothing, False, True)
		End If
		Return True
End Select
' Reached only when the hook returns something other than the three handled
' values; the field is then hidden.
Return False
End Get
End Property

<VSEditor("tblPupil", "Disability6")>
Public ReadOnly Property PupilID_Disability6() As Guid?
Get
' Design mode returns before touching the pupil record, so the designer gets a
' fixed non-null placeholder.
If Bootstrapper.IsDesignMode Then
	Return Guid.Parse("00000000-0000-0000-0000-000000000000")
End If
' A missing pupil record makes this Nothing instead of throwing.
Return Me.PupilID_PupilLK?.Disability6
End Get
End Property
Public ReadOnly Property PupilID_Disability6_Label() As String
Get
Dim strLabel As String = ""
' A user-code label wins when the hook returns True. Otherwise the text comes from
' the language lookup for the key, which is given the default text to use.
If Not (Me.UserGetLabelDsc("PupilID_Disability6", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("Disability6", "Disability 6")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_Disability6_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_Disability6")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			Return If(Me.PupilID_Disability6 Is Nothing, False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "Disability7")>
Public ReadOnly Property PupilID_Disability7() As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return Guid.Parse("00000000-0000-0000-0000-000000000000")
End If
Return Me.PupilID_PupilLK?.Disability7
End Get
End Property
Public ReadOnly Property PupilID_Disability7_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_Disability7", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("Disability7", "Disability 7")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_Disability7_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_Disability7")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			Return If(Me.PupilID_Disability7 Is Nothing, False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "Disability8")>
Public ReadOnly Property PupilID_Disability8() As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return Guid.Parse("00000000-0000-0000-0000-000000000000")
End If
Return Me.PupilID_PupilLK?.Disability8
End Get
End Property
Public ReadOnly Property PupilID_Disability8_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_Disability8", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("Disability8", "Disability 8")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_Disability8_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_Disability8")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			Return If(Me.PupilID_Disability8 Is Nothing, False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "SchoolYearOffset")>
Public ReadOnly Property PupilID_SchoolYearOffset() As Integer
Get
If Bootstrapper.IsDesignMode Then
	' The placeholder is non-zero, so the field passes the Summary visibility
	' check in the designer.
	Return 1
End If
' A missing pupil record gives 0, the same as a stored offset of 0; nothing after
' this point can tell them apart.
Return If(Me.PupilID_PupilLK?.SchoolYearOffset, 0)
End Get
End Property
Public ReadOnly Property PupilID_SchoolYearOffset_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_SchoolYearOffset", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("SchoolYearOffset", "School Year Offset")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_SchoolYearOffset_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_SchoolYearOffset")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			' An Integer compared with Nothing is compared with 0, so an offset of
			' 0 hides this field in Summary mode. A missing pupil record also
			' yields 0, so the two cases look the same here.
			Return If(Me.PupilID_SchoolYearOffset = Nothing, False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "BeenInCare", MaxLength:=1)>
Public ReadOnly Property PupilID_BeenInCare() As String
Get
If Bootstrapper.IsDesignMode Then
	' N is one of the mapped codes, so the designer shows its formatted text.
	Return "N"
End If
Return Me.PupilID_PupilLK?.BeenInCare
End Get
End Property
Public ReadOnly Property PupilID_BeenInCare_Formatted() As String
Get
Dim strFormatted As String = ""
If Not (Me.UserGetFormattedValue("PupilID_BeenInCare", strFormatted)) Then
	' A user-code formatter that returns True replaces this mapping entirely. Only
	' the codes N, P and Y are mapped; any other stored code shows as empty text
	' rather than the raw value.
	If Me.PupilID_BeenInCare Is Nothing Then Return ""
	Select Case Me.PupilID_BeenInCare
		Case "N" : Return "No"
		Case "P" : Return "Prefer not to say"
		Case "Y" : Return "Yes"
		Case Else : Return ""
	End Select
End If
Return strFormatted
End Get
End Property
Public ReadOnly Property PupilID_BeenInCare_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_BeenInCare", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("BeenInCare", "Been In Care")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_BeenInCare_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_BeenInCare")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			' With VB string equality, Nothing equals "", so a missing record and
			' an empty code both hide the field in Summary mode.
			Return If(Me.PupilID_BeenInCare = "", False, True)
		End If
		Return True
End Select
Return False
End Get
End Property
Public ReadOnly Property PupilID_BeenInCare_No_Visible() As Boolean
Get
' Each BeenInCare answer option has its own visibility key, so one option can be
' hidden without hiding the others. No Summary rule applies to the options under
' Default.
Select Case UserCodeCheckVisibility("PupilID_BeenInCare_No")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		Return True
End Select
Return False
End Get
End Property
Public ReadOnly Property PupilID_BeenInCare_PerferNotToSay_Visible() As Boolean
Get
' This key string is the only link to the user-code rule; renaming the property
' leaves the key unchanged.
Select Case UserCodeCheckVisibility("PupilID_BeenInCare_PerferNotToSay")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		Return True
End Select
Return False
End Get
End Property
Public ReadOnly Property PupilID_BeenInCare_Yes_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_BeenInCare_Yes")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "TimeInCare", MaxLength:=50)>
Public ReadOnly Property PupilID_TimeInCare() As String
Get
If Bootstrapper.IsDesignMode Then
	Return "(TimeInCare Value)"
End If
Return Me.PupilID_PupilLK?.TimeInCare
End Get
End Property
Public ReadOnly Property PupilID_TimeInCare_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_TimeInCare", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("TimeInCare", "Time In Care")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_TimeInCare_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_TimeInCare")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			' Nothing and "" both count as empty here, so either hides the field
			' in Summary mode.
			Return If(Me.PupilID_TimeInCare = "", False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "YoungCarer")>
Public ReadOnly Property PupilID_YoungCarer() As Boolean
Get
If Bootstrapper.IsDesignMode Then
	Return False
End If
' A missing pupil record reads as False, the same as a stored False.
Return If(Me.PupilID_PupilLK?.YoungCarer, False)
End Get
End Property
Public ReadOnly Property PupilID_YoungCarer_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_YoungCarer", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("YoungCarer", "Young Carer")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_YoungCarer_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_YoungCarer")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		Select Case Me.ViewMode
			Case ViewModeEnum.Capture
			Case ViewModeEnum.Display
			Case ViewModeEnum.Summary
		End Select
		' A Boolean field has no empty state under Default, so it stays visible in
		' every mode, Summary included.
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "Contact1ID")>
Public ReadOnly Property PupilID_Contact1ID() As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return Guid.Parse("00000000-0000-0000-0000-000000000000")
End If
Return Me.PupilID_PupilLK?.Contact1ID
End Get
End Property
Public ReadOnly Property PupilID_Contact1ID_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_Contact1ID", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("Contact1ID", "Contact 1ID")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_Contact1ID_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_Contact1ID")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			' Only a missing contact reference hides this field in Summary mode.
			Return If(Me.PupilID_Contact1ID Is Nothing, False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "Contact2ID")>
Public ReadOnly Property PupilID_Contact2ID() As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return Guid.Parse("00000000-0000-0000-0000-000000000000")
End If
Return Me.PupilID_PupilLK?.Contact2ID
End Get
End Property
Public ReadOnly Property PupilID_Contact2ID_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_Contact2ID", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("Contact2ID", "Contact 2ID")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_Contact2ID_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_Contact2ID")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			' Only a missing contact reference hides this field in Summary mode.
			Return If(Me.PupilID_Contact2ID Is Nothing, False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

<VSEditor("tblPupil", "Contact1RelationshipType")>
Public ReadOnly Property PupilID_Contact1RelationshipType() As Guid?
Get
If Bootstrapper.IsDesignMode Then
	Return Guid.Parse("00000000-0000-0000-0000-000000000000")
End If
Return Me.PupilID_PupilLK?.Contact1RelationshipType
End Get
End Property
Public ReadOnly Property PupilID_Contact1RelationshipType_Label() As String
Get
Dim strLabel As String = ""
If Not (Me.UserGetLabelDsc("PupilID_Contact1RelationshipType", strLabel)) Then
	strLabel = XperiosLanguage.GetLanguageString("Contact1RelationshipType", "Contact 1Relationship Type")
End If
Return strLabel
End Get
End Property
Public ReadOnly Property PupilID_Contact1RelationshipType_Visible() As Boolean
Get
Select Case UserCodeCheckVisibility("PupilID_Contact1RelationshipType")
	Case CheckVisibilityEnum.NotVisible
		Return False
	Case CheckVisibilityEnum.Visible
		Return True
	Case CheckVisibilityEnum.Default
		If Me.ViewMode = ViewModeEnum.Summary Then
			' Only a missing relationship type hides this field in Summary mode.
			Return If(Me.PupilID_Contact1RelationshipType Is Nothing, False, True)
		End If
		Return True
End Select
Return False
End Get
End Property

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
			' Only a missing relationship type hides this field in Summary mode.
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
			' Nothing and "" both count as empty here, so either hides the field
			' in Summary mode.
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
	' The placeholder text is parsed with the current culture.
	Return CDate("01-Jan-2000")
End If
' A missing pupil record gives Nothing, which the formatter turns into empty text
' and Summary mode hides.
Return Me.PupilID_PupilLK?.ContactShareInfoQuestionDate
End Get
End Property
Public ReadOnly Property PupilID_ContactShareInfoQuestionDate_Formatted() As String
Get
Dim strFormatted As String = ""
If Not (Me.UserGetFormattedValue("PupilID_ContactShareInfoQuestionDate", strFormatted)) Then
	If Me.PupilID_ContactShareInfoQuestionDate.HasValue Then
		' Month names follow the UI culture rather than the formatting culture,
		' and the year has two digits. With no value and no user formatter the
		' result stays empty.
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
			' Only a missing date hides this field in Summary mode.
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
' A missing pupil record reads as False, the same as a stored False.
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
		Select Case Me.ViewMode
			Case ViewModeEnum.Capture
			Case ViewModeEnum.Display
			Case ViewModeEnum.Summary
		End Select
		' Under Default this Boolean field is visible in every mode, Summary
		' included.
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
' A missing pupil record reads as False, the same as a stored False.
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
		Select Case Me.ViewMode
			Case ViewModeEnum.Capture
			Case ViewModeEnum.Display
			Case ViewModeEnum.Summary
		End Select
		' Under Default this Boolean field is visible in every mode, Summary
		' included.
		Return True
End Select
Return False
End Get
End Property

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
