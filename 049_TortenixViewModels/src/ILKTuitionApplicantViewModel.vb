' Presents one tuition application read-only: the pupil, booker, service type and venue links,
' application reference and status, start and finish dates, billing links, and form content kept
' as XML strings. Only the model can be assigned through this interface. Non-nullable Guid keys
' such as PupilID cannot be Nothing, so an unset one reads as Guid.Empty, while nullable keys can
' be Nothing.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKTuitionApplicantViewModel "

Public Interface ILKTuitionApplicantViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKTuitionApplicantModel As LKTuitionApplicantModel

    Overloads ReadOnly Property PupilID As System.Guid
    Overloads ReadOnly Property Booker As System.Guid?
    Overloads ReadOnly Property ServiceType As System.Guid
    Overloads ReadOnly Property VenueContactID As System.Guid
    Overloads ReadOnly Property ApplicationDateTime As Date
    Overloads ReadOnly Property ApplicationRef As String
    ''' <summary>
    ''' Status is plain text, not an enumeration, so comparisons depend on exact string values and
    ''' casing.
    ''' </summary>
    Overloads ReadOnly Property Status As String    'Literal type
    Overloads ReadOnly Property InterestSource As System.Guid?
    Overloads ReadOnly Property ProspectusItem As System.Guid?
    Overloads ReadOnly Property Title As String
    Overloads ReadOnly Property PriceDetail As String
    Overloads ReadOnly Property StartDate As Date
    Overloads ReadOnly Property HireRequired As Boolean
    Overloads ReadOnly Property CurrentLevel As String
    Overloads ReadOnly Property TeacherID As System.Guid?
    Overloads ReadOnly Property FinishDate As Date?
    Overloads ReadOnly Property LeaveReason As System.Guid?
    Overloads ReadOnly Property Tags As String
    Overloads ReadOnly Property Debtor As System.Guid?
    Overloads ReadOnly Property InvoiceTransID As System.Guid?
    Overloads ReadOnly Property ActivityPlan As System.Guid?
    Overloads ReadOnly Property AdditionalInformationForm As System.Guid?
    ''' <summary>
    ''' Each form Guid sits next to its own XML string, so the form link and its content are two
    ''' separate members.
    ''' </summary>
    Overloads ReadOnly Property AdditionalInformationXML As String
    Overloads ReadOnly Property HireInformationForm As System.Guid?
    Overloads ReadOnly Property HireInformationXML As String
    Overloads ReadOnly Property ActivityPlanDsc As String
    Overloads ReadOnly Property FirstName As String
    Overloads ReadOnly Property LastName As String
    Overloads ReadOnly Property BlockAllCommunication As Boolean

    Overloads ReadOnly Property VenueContactName As String
    ''' <summary>
    ''' This category is a Byte, while IPupilActivityViewModel exposes its activity's category as
    ''' ServiceTypeModel.ServiceTypeCategoryEnum, so moving between the two needs a conversion.
    ''' </summary>
    Overloads ReadOnly Property ServiceTypeCategory As Byte

#End Region


End Interface

#End Region
