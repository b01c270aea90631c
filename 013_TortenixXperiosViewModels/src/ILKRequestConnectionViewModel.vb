' Declares a read-only view of a request connection over an LKRequestConnectionModel. It exposes
' the requester's personal details, the request status and time, and optional hire choices. Only
' the model property can be assigned through the interface.
Imports System
Imports Tortenix.Xperios.Models


Public Interface ILKRequestConnectionViewModel
    Inherits ILKBaseViewModel

    Property LKRequestConnectionModel As LKRequestConnectionModel

    ''' <summary>
    ''' A free string, so the interface defines no fixed set of statuses.
    ''' </summary>
    ReadOnly Property RequestConnectionStatus As String
    ''' <summary>
    ''' PupilID, ContactID, SchoolID and TeacherID are all nullable, so a request can arrive with
    ''' none of them linked.
    ''' </summary>
    ReadOnly Property PupilID As Guid?
    ReadOnly Property ContactID As Guid?
    ReadOnly Property SchoolID As Guid?
    ReadOnly Property TeacherID As Guid?
    ReadOnly Property DietaryNeeds As String
    ReadOnly Property SpecialAccess As String
    ReadOnly Property MedicalNotes As String
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property Email As String
    ReadOnly Property SEND As Boolean
    ReadOnly Property LookedAfterChild As Boolean
    ''' <summary>
    ''' A signed Integer with no range set by the interface.
    ''' </summary>
    ReadOnly Property SchoolYearOffset As Integer
    ReadOnly Property BeenInCare As String
    ReadOnly Property TimeInCare As String
    ReadOnly Property YoungCarer As Boolean
    ReadOnly Property EthnicGroup As Guid?
    ReadOnly Property DOB As DateTime?
    ReadOnly Property NationalityCode As String
    ReadOnly Property Gender As Guid?
    ReadOnly Property Pronouns As String
    ReadOnly Property GenderSelfIdentify As String
    ReadOnly Property EthnicitySelfIdentify As String
    ReadOnly Property RelationshipType As Guid?
    ''' <summary>
    ''' Non-nullable, so every request exposes a time, unlike DOB above.
    ''' </summary>
    ReadOnly Property RequestDateTime As DateTime
    ''' <summary>
    ''' A plain Boolean, while the resource, plan and remission identifiers below are nullable. The
    ''' interface does not tie those identifiers to this flag.
    ''' </summary>
    ReadOnly Property HireRequired As Boolean
    ReadOnly Property ResourceGroup As Guid?
    ReadOnly Property ResourceType As Guid?
    ReadOnly Property ActivityPlan As Guid?
    ReadOnly Property HireRemission As Guid?

End Interface
