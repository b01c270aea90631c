' Gives a read-only view of the portal's display settings for a view model. These are page and
' question texts, links, logo presence flags, a theme number and an optional medical form
' reference, with the model as the only writable member.
Imports Tortenix.Xperios.Models

Public Interface ILKParameterPortalViewModel
	Inherits ILKBaseViewModel

	Overloads Property LKParameterPortalModel As LKParameterPortalModel

	ReadOnly Property CanSelectFromCatalog As Boolean
	ReadOnly Property ShowAllSchools As Boolean
	ReadOnly Property FilterSchoolsByTown As Boolean
	''' <summary>
	''' Theme is a bare Integer, so no enum limits its values at this level.
	''' </summary>
	ReadOnly Property Theme As Integer
	ReadOnly Property ReturnURL As String
	ReadOnly Property PrivacyText As String
	ReadOnly Property PrivacyURL As String
	ReadOnly Property AgeOfResponsibilityText As String
	ReadOnly Property EnrolPageTitle As String
	ReadOnly Property EnrolText As String
	ReadOnly Property NoteOfInterestText As String
	ReadOnly Property HeaderBandText As String
	ReadOnly Property FooterBandText As String
	''' <summary>
	''' These two flags report only whether a logo exists; no image data or address is exposed
	''' through this interface.
	''' </summary>
	ReadOnly Property HeaderLogoExists As Boolean
	ReadOnly Property FooterLogoExists As Boolean
	''' <summary>
	''' Optional form reference; Nothing when no detailed medical form is set, so check HasValue
	''' before use.
	''' </summary>
	ReadOnly Property DetailedMedicalForm As Guid?
	ReadOnly Property MedicalDisclaimer As String
	ReadOnly Property MedicalDisclaimerURL As String
	ReadOnly Property AccessRequirementText As String
	ReadOnly Property AdditionalMedicalText As String
	ReadOnly Property HireRequiredQuestion As String
	ReadOnly Property GenderQuestion As String
	ReadOnly Property PronounQuestion As String
	ReadOnly Property AccessRequirementSubText As String
	ReadOnly Property AdditionalMedicalSubText As String

End Interface
