' Carries one attendee entry. It holds a group member's names, email, status, start and finish
' dates, notes and leave reason, plus identifiers, emails and mobiles for the pupil and up to two
' contacts. The class inherits ListBaseModel and adds only DataMember auto-properties, with no
' behaviour of its own.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class GroupMember_SelectAttendeesByGroupIDModel
    Inherits ListBaseModel

#Region "Properties"

    ''' <summary>
    ''' Defaults to a fresh Guid for each instance, so two unpopulated models never share an id
    ''' until code that fills the model overwrites it.
    ''' </summary>
    <DataMember>
    Public Property GroupMemberID As Guid = Guid.NewGuid

    <DataMember>
    Public Property FirstName As String = ""

    <DataMember>
    Public Property LastName As String = ""

    <DataMember>
    Public Property Email As String = ""

    <DataMember>
    Public Property PupilMobile As String = ""

    <DataMember>
    Public Property Status As String = ""

    <DataMember>
    Public Property StartDate As Date? = Nothing

    <DataMember>
    Public Property FinishDate As Date? = Nothing

    ''' <summary>
    ''' Most text fields here start as an empty string, but this one and the Contact fields start as
    ''' Nothing, so callers must check for null before using them as strings.
    ''' </summary>
    <DataMember>
    Public Property SubjectDsc As String = Nothing

    <DataMember>
    Public Property Part As String = ""

    <DataMember>
    Public Property MemberNo As String = ""

    <DataMember>
    Public Property Notes As String = ""

    <DataMember>
    Public Property LeaveReason As Guid? = Nothing

    <DataMember>
    Public Property Adult As Boolean = False

    <DataMember>
    Public Property PupilID As Guid = Guid.Empty

    <DataMember>
    Public Property Contact1RelationshipType As String = Nothing

    <DataMember>
    Public Property Contact2IncludeInCorrespondence As Boolean = False

    <DataMember>
    Public Property PupilZendevioID As Guid? = Nothing

    <DataMember>
    Public Property PupilEmail As String = ""

    <DataMember>
    Public Property Contact1ContactID As Guid? = Nothing

    <DataMember>
    Public Property Contact1FirstName As String = Nothing

    <DataMember>
    Public Property Contact1LastName As String = Nothing

    <DataMember>
    Public Property Contact1ZendevioID As Guid? = Nothing

    <DataMember>
    Public Property Contact1Email As String = Nothing

    ''' <summary>
    ''' Contact 2 has no name properties, only its ids, email, mobile and the correspondence flag
    ''' above.
    ''' </summary>
    <DataMember>
    Public Property Contact2ContactID As Guid? = Nothing

    <DataMember>
    Public Property Contact2ZendevioID As Guid? = Nothing

    <DataMember>
    Public Property Contact2Email As String = Nothing

    <DataMember>
    Public Property Contact1Mobile As String = Nothing

    <DataMember>
    Public Property Contact2Mobile As String = Nothing

#End Region

End Class
