' Exposes a catalogue activity over a settable LKProspectusItemModel, giving its own columns plus
' the extended values listed after them. The extended Language, Title and DescriptionDetail share
' their names with the members of ILKProspectusItemLanguageViewModel, with a
' ProspectusItemLanguage Guid beside them.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Activity
''' </summary>
Public Interface ILKProspectusItemViewModel
    Inherits ILKBaseViewModel

    ''' <summary>
    ''' The Model
    ''' </summary>
    Property LKProspectusItemModel As LKProspectusItemModel

    ReadOnly Property Prospectus As Guid?

    ReadOnly Property VenueID As Guid?

    ReadOnly Property ServiceType As Guid

    ReadOnly Property HireAvailable As Boolean

    ReadOnly Property AdditionalInformationForm As Guid?

    ReadOnly Property HireInformationForm As Guid?

    ReadOnly Property RequestCurrentLevel As Boolean

    ''' <summary>
    ''' AgeFrom and AgeTo are Byte (0 to 255), while FromSchoolYear and ToSchoolYear are Integer,
    ''' and the interface orders neither pair.
    ''' </summary>
    ReadOnly Property AgeFrom As Byte

    ReadOnly Property AgeTo As Byte

    ReadOnly Property FromSchoolYear As Integer

    ReadOnly Property ToSchoolYear As Integer

    ReadOnly Property TeacherID As Guid?

    ReadOnly Property Activity As Guid?

    ReadOnly Property ResourceGroup As Guid?

    ''' <summary>
    ''' There are four numbered ActivityRate slots, and each one is optional.
    ''' </summary>
    ReadOnly Property ActivityRate1 As Guid?

    ReadOnly Property ActivityRate2 As Guid?

    ReadOnly Property ActivityRate3 As Guid?

    ReadOnly Property ActivityRate4 As Guid?

    ''' <summary>
    ''' VATCode is a required Guid here, unlike the optional VATCode on ILKGroupViewModel.
    ''' </summary>
    ReadOnly Property VATCode As Guid

    ReadOnly Property Frequency As Byte

    ReadOnly Property MinimumFrequencyUnit As Integer

    ReadOnly Property MaximumFrequencyUnit As Integer

    ReadOnly Property ActivityPlan As Guid?

    ReadOnly Property TeacherApprovalRequired As Boolean

    ReadOnly Property LinkedToTerms As Boolean

    ''' <summary>
    ''' There are six fixed per-term session counts, matching the six term invoice line slots on the
    ''' group member and hire view models.
    ''' </summary>
    ReadOnly Property Term1Sessions As Integer

    ReadOnly Property Term2Sessions As Integer

    ReadOnly Property Term3Sessions As Integer

    ReadOnly Property Term4Sessions As Integer

    ReadOnly Property Term5Sessions As Integer

    ReadOnly Property Term6Sessions As Integer

    ReadOnly Property MoreInfoURL As String

    ' Extended Columns
    ReadOnly Property ServiceTypeDsc As String

    ReadOnly Property ServiceTypeCategory As Byte

    ReadOnly Property ProspectusItemLanguage As Guid

    ReadOnly Property Language As Guid

    ReadOnly Property Title As String

    ReadOnly Property DescriptionDetail As String

    ReadOnly Property FirstName As String

    ReadOnly Property LastName As String

    ReadOnly Property AdditionalInfoFormDsc As String

    ReadOnly Property HireInfoFormDsc As String

    ReadOnly Property ActivityPlanDsc As String
End Interface
