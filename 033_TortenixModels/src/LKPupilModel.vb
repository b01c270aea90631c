' Holds one pupil's record, covering identity, address and contact details, welfare flags, up to
' eight disability references and two linked contacts. It inherits BaseModel and satisfies
' ILKRowBaseModel through two members: Archive is its own settable property, and ID is a read-only
' view of PupilID.
Imports Tortenix.Core
Public Class LKPupilModel
    Inherits BaseModel
    Implements ILKRowBaseModel
    Public Property PupilID As Guid
    Public Property PupilNo As Integer
    Public Property LastName As String
    Public Property DietaryNeeds As String
    Public Property MedicalNotes As String
    Public Property MedicalInformationXML As String
    Public Property UPID As String
    Public Property FreeSchoolMeals As Boolean
    Public Property SEN As String
    Public Property LookedAfterChild As Boolean
    Public Property Adult As Boolean
    Public Property DisabilityNote As String
    ''' <summary>
    ''' Disabilities are kept in eight fixed nullable Guid slots, each null when unused; a ninth
    ''' reference would need a new property rather than a list entry.
    ''' </summary>
    Public Property Disability1 As Nullable(Of Guid)
    Public Property Disability2 As Nullable(Of Guid)
    Public Property Disability3 As Nullable(Of Guid)
    Public Property Disability4 As Nullable(Of Guid)
    Public Property Disability5 As Nullable(Of Guid)
    Public Property Disability6 As Nullable(Of Guid)
    Public Property Disability7 As Nullable(Of Guid)
    Public Property Disability8 As Nullable(Of Guid)
    Public Property SchoolYearOffset As Integer
    Public Property BeenInCare As String
    Public Property TimeInCare As String
    Public Property YoungCarer As Boolean
    ''' <summary>
    ''' The Contact1 and Contact2 properties pair by number: each ID goes with the RelationshipType
    ''' and ShareInfoAllowed of the same number, and one ContactShareInfoQuestionDate is shared by
    ''' both.
    ''' </summary>
    Public Property Contact1ID As Nullable(Of Guid)
    Public Property Contact2ID As Nullable(Of Guid)
    Public Property Contact1RelationshipType As Nullable(Of Guid)
    Public Property Contact2RelationshipType As Nullable(Of Guid)
    Public Property EducationEstablishment As String
    Public Property ContactShareInfoQuestionDate As Date?
    Public Property Contact1ShareInfoAllowed As Boolean
    Public Property Contact2ShareInfoAllowed As Boolean
    Public Property NationalityCode As String
    Public Property EthnicGroup As Nullable(Of Guid)
    ''' <summary>
    ''' DOB is nullable, so code that calculates ages must handle a pupil with no recorded birth
    ''' date.
    ''' </summary>
    Public Property DOB As Date?
    Public Property Gender As String
    Public Property FirstName As String
    Public Property AddressLine1 As String
    Public Property AddressLine2 As String
    Public Property Town As String
    Public Property County As String
    Public Property PostCode As String
    Public Property CountryCode As String
    Public Property Email As String
    Public Property Mobile1 As String
    Public Property LandLine1 As String
    Public Property ZendevioContactID As Nullable(Of Guid)
    Public Property BlockAllCommunication As Boolean
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    ''' <summary>
    ''' ID has no backing field of its own and always returns PupilID, so changing PupilID changes
    ''' the interface ID too.
    ''' </summary>
    Public ReadOnly Property ID As System.Guid Implements ILKRowBaseModel.ID
        Get
            Return PupilID
        End Get
    End Property
End Class
