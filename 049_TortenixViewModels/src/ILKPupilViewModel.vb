' Declares a pupil view-model that gives one flat set of read-only members beside a settable
' LKPupilModel. The members cover the pupil's record, care and contact details, and personal and
' address data. Consumers can change what it shows only by assigning a new model, because no other
' member has a setter.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Imports Zendevio.Models

''' <summary>
''' Represents the base view-model for a "one-to-many" LK model.
''' </summary>
Public Interface ILKPupilViewModel
    Inherits ILKBaseViewModel

    Property LKPupilModel As LKPupilModel
    'Properties from LKPupil
    ReadOnly Property PupilNo As Integer
    ReadOnly Property LastName As String
    ReadOnly Property DietaryNeeds As String
ReadOnly Property MedicalNotes As String
ReadOnly Property MedicalInformationXML As String
ReadOnly Property UPID As String
    ReadOnly Property FreeSchoolMeals As Boolean
    ReadOnly Property SEN As String
    ReadOnly Property LookedAfterChild As Boolean
    ReadOnly Property Adult As Boolean
    ReadOnly Property DisabilityNote As String
    ''' <summary>
    ''' There are eight fixed Disability slots, each a Guid? that can be Nothing, so a pupil holds
    ''' at most eight such references.
    ''' </summary>
    ReadOnly Property Disability1 As Guid?
    ReadOnly Property Disability2 As Guid?
    ReadOnly Property Disability3 As Guid?
    ReadOnly Property Disability4 As Guid?
    ReadOnly Property Disability5 As Guid?
    ReadOnly Property Disability6 As Guid?
    ReadOnly Property Disability7 As Guid?
    ReadOnly Property Disability8 As Guid?
    ReadOnly Property SchoolYearOffset As Integer
    ReadOnly Property BeenInCare As String
ReadOnly Property TimeInCare As String
ReadOnly Property YoungCarer As Boolean
''' <summary>
''' There are two contact slots, each pairing a Guid? ID with a Guid? relationship type and, further
''' down, a Boolean share-info flag; ContactShareInfoQuestionDate is a single optional date for
''' both.
''' </summary>
ReadOnly Property Contact1ID As Guid?
ReadOnly Property Contact2ID As Guid?
ReadOnly Property Contact1RelationshipType As Guid?
ReadOnly Property Contact2RelationshipType As Guid?
ReadOnly Property EducationEstablishment As String
ReadOnly Property ContactShareInfoQuestionDate As Date?
ReadOnly Property Contact1ShareInfoAllowed As Boolean
ReadOnly Property Contact2ShareInfoAllowed As Boolean
ReadOnly Property NationalityCode As String
'Properties from ViewLKUser
ReadOnly Property EthnicGroup As Guid?
    ReadOnly Property DOB As Date?
    ReadOnly Property Gender As String
    ReadOnly Property FirstName As String
    ReadOnly Property AddressLine1 As String
    ReadOnly Property AddressLine2 As String
    ReadOnly Property Town As String
    ReadOnly Property County As String
    ReadOnly Property PostCode As String
    ReadOnly Property CountryCode As String
ReadOnly Property Email As String
ReadOnly Property Mobile1 As String
    ReadOnly Property LandLine1 As String
    ''' <summary>
    ''' ZendevioContactID is Guid? and may be Nothing.
    ''' </summary>
    ReadOnly Property ZendevioContactID As Guid?
    ReadOnly Property BlockAllCommunication As Boolean
End Interface
