''' <summary>
''' Holds the portal's configuration as one serializable record card. It covers behaviour switches,
''' page and question texts, medical form settings, option page HTML, and theme colours and font.
''' ThemeEnum lists the selectable themes, and its Description attributes supply the display text.
''' The Theme property stores the chosen value as a plain Integer. The constructor only clears the
''' inherited Archive flag.
''' </summary>
Public Class ParameterPortalModel
  Inherits Xperios.Core.RecordCardBaseModel
  ''' <summary>
  ''' The values start at 1, so no member stands for 0. Only BlueLightHeading has Description text
  ''' that differs from its member name.
  ''' </summary>
  Enum ThemeEnum
    <ComponentModel.Description("Dark")> Dark = 1
    <ComponentModel.Description("Blue")> Blue = 2
    <ComponentModel.Description("Teal")> Teal = 3
    <ComponentModel.Description("Blue with Light Heading and Footer")> BlueLightHeading = 4
  End Enum

  ''' <summary>
  ''' Key for this record, set to a new Guid for every instance.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property ParameterPortal() As Guid = Guid.NewGuid
  <Runtime.Serialization.DataMember()> Public Property CanSelectFromCatalog() As Boolean = False
  <Runtime.Serialization.DataMember()> Public Property ShowAllSchools() As Boolean = False
  <Runtime.Serialization.DataMember()> Public Property FilterSchoolsByTown() As Boolean = False
  ''' <summary>
  ''' The default of 1 matches ThemeEnum.Dark. Because the property is an Integer, code must cast it
  ''' to ThemeEnum, and the property itself does not limit it to 1 through 4.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property Theme() As Integer = 1
  <Runtime.Serialization.DataMember()> Public Property ReturnURL() As String = ""
  <Runtime.Serialization.DataMember()> Public Property PrivacyText() As String = ""
  <Runtime.Serialization.DataMember()> Public Property PrivacyURL() As String = ""
  <Runtime.Serialization.DataMember()> Public Property AgeOfResponsibilityText() As String = ""
  <Runtime.Serialization.DataMember()> Public Property EnrolPageTitle() As String = ""
  <Runtime.Serialization.DataMember()> Public Property EnrolText() As String = ""
  <Runtime.Serialization.DataMember()> Public Property NoteOfInterestText() As String = ""
  <Runtime.Serialization.DataMember()> Public Property HeaderBandText() As String = ""
  <Runtime.Serialization.DataMember()> Public Property FooterBandText() As String = ""
  ''' <summary>
  ''' This is only a flag; the logo itself is not held in this model.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property HeaderLogoExists() As Boolean = False
  ''' <summary>
  ''' Nullable, so it is Nothing by default. The other properties all start with a value: a new
  ''' Guid, an empty string or False.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property DetailedMedicalForm() As Guid?
  <Runtime.Serialization.DataMember()> Public Property MedicalDisclaimer() As String = ""
  <Runtime.Serialization.DataMember()> Public Property MedicalDisclaimerURL() As String = ""
  <Runtime.Serialization.DataMember()> Public Property AccessRequirementText() As String = ""
  <Runtime.Serialization.DataMember()> Public Property AdditionalMedicalText() As String = ""
  <Runtime.Serialization.DataMember()> Public Property HireRequiredQuestion() As String = ""
  <Runtime.Serialization.DataMember()> Public Property GenderQuestion() As String = ""
  <Runtime.Serialization.DataMember()> Public Property PronounQuestion() As String = ""
  <Runtime.Serialization.DataMember()> Public Property AccessRequirementSubText() As String = ""
  <Runtime.Serialization.DataMember()> Public Property AdditionalMedicalSubText() As String = ""
  <Runtime.Serialization.DataMember()> Public Property ShowServiceTypeFilter() As Boolean = False
  <Runtime.Serialization.DataMember()> Public Property OptionPageHeader() As String = ""
  ''' <summary>
  ''' These fields hold text whose names mark it as HTML. The model stores that text as given and
  ''' does not check it.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property OptionPageOrganisationHtml() As String = ""
  <Runtime.Serialization.DataMember()> Public Property OptionPageIndividualHtml() As String = ""
  <Runtime.Serialization.DataMember()> Public Property OptionPageConnectionHtml() As String = ""
  <Runtime.Serialization.DataMember()> Public Property OptionPageBanner() As String = ""

  ''' <summary>
  ''' The Theme_ settings are free-form strings that default to empty. Nothing here checks colour,
  ''' font or radius formats, so a caller reads an empty string when no value was set.
  ''' </summary>
  <Runtime.Serialization.DataMember()> Public Property Theme_PrimaryColour() As String = ""
  <Runtime.Serialization.DataMember()> Public Property Theme_PrimaryAccentColour() As String = ""
  <Runtime.Serialization.DataMember()> Public Property Theme_PrimaryReverseColour() As String = ""
  <Runtime.Serialization.DataMember()> Public Property Theme_SecondaryColour() As String = ""
  <Runtime.Serialization.DataMember()> Public Property Theme_BorderColour() As String = ""
  <Runtime.Serialization.DataMember()> Public Property Theme_TextColour() As String = ""
  <Runtime.Serialization.DataMember()> Public Property Theme_TextReverseColour() As String = ""
  <Runtime.Serialization.DataMember()> Public Property Theme_ButtonColour() As String = ""
  <Runtime.Serialization.DataMember()> Public Property Theme_ButtonAccentColour() As String = ""
  <Runtime.Serialization.DataMember()> Public Property Theme_Font() As String = ""
  <Runtime.Serialization.DataMember()> Public Property Theme_ButtonRadius() As String = ""

  ''' <summary>
  ''' Archive is inherited, and setting it False here means each new parameter record starts
  ''' unarchived.
  ''' </summary>
  Public Sub New()
    Archive = False
  End Sub
End Class
