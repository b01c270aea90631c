' Holds one request connection row as flat properties covering the person, school and teacher
' links, welfare and demographic details and resource hire choices. Every property except Archive
' and ID carries DataMember. The class inherits BaseModel and meets ILKRowBaseModel through
' Archive and an ID read straight from RequestConnectionID, so the key has a single source.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization

Public Class LKRequestConnectionModel : Inherits BaseModel : Implements ILKRowBaseModel

    <DataMember()>
    Public Property RequestConnectionID As Guid
    <DataMember()>
    Public Property RequestConnectionStatus As String
    <DataMember()>
    Public Property PupilID As Guid?
    <DataMember()>
    Public Property ContactID As Guid?
    <DataMember()>
    Public Property SchoolID As Guid?
    <DataMember()>
    Public Property TeacherID As Guid?
    <DataMember()>
    Public Property DietaryNeeds As String
    <DataMember()>
    Public Property SpecialAccess As String
    <DataMember()>
    Public Property MedicalNotes As String
    <DataMember()>
    Public Property FirstName As String
    <DataMember()>
    Public Property LastName As String
    <DataMember()>
    Public Property Email As String
    <DataMember()>
    Public Property SEND As Boolean
    <DataMember()>
    Public Property LookedAfterChild As Boolean
    <DataMember()>
    Public Property SchoolYearOffset As Integer
    <DataMember()>
    Public Property BeenInCare As String
    <DataMember()>
    Public Property TimeInCare As String
    <DataMember()>
    Public Property YoungCarer As Boolean
    <DataMember()>
    Public Property EthnicGroup As Guid?
    <DataMember()>
    Public Property DOB As Date?
    <DataMember()>
    Public Property NationalityCode As String
    <DataMember()>
    Public Property Gender As Guid?
    <DataMember()>
    Public Property Pronouns As String
    <DataMember()>
    Public Property GenderSelfIdentify As String
    <DataMember()>
    Public Property EthnicitySelfIdentify As String
    <DataMember()>
    Public Property RelationshipType As Guid?
    <DataMember()>
    Public Property RequestDateTime As Date
    <DataMember()>
    Public Property HireRequired As Boolean
    <DataMember()>
    Public Property ResourceGroup As Guid?
    <DataMember()>
    Public Property ResourceType As Guid?
    <DataMember()>
    Public Property ActivityPlan As Guid?
    <DataMember()>
    Public Property HireRemission As Guid?
    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    ''' <summary>
    ''' Has no setter; set RequestConnectionID to change the key seen through the interface.
    ''' </summary>
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return Me.RequestConnectionID
        End Get
    End Property
End Class
