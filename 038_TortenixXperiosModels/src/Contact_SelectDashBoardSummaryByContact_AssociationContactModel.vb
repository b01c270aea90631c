' Holds contact names and an email, several GUID identifiers, an activity plan text, a start time,
' a venue name, and a dispute date with its reason. Each is a DataMember property over a private
' field, and the setters assign values without checks. The constructor seeds every property, so a
' new instance starts with Guid.Empty, empty strings or no value instead of the type defaults.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class Contact_SelectDashBoardSummaryByContact_AssociationContactModel
  Inherits BaseModel

  Private _ContactID As Nullable(Of Guid)
  Private _AssociationContact As Guid
  Private _FirstName As String
  Private _LastName As String
  Private _Email As String
  Private _ActivityPlanDsc As String
  Private _VenueDiaryID As Guid
  Private _StartDateTime As Nullable(Of Date)
  ''' <summary>
  ''' Holds a date, not a flag: HasValue False means no dispute date is recorded. The reason text is
  ''' kept separately in CustomerDisputedReason, and nothing in this class ties the two together.
  ''' </summary>
  Private _CustomerDisputed As Nullable(Of Date)
  Private _CustomerDisputedReason As String
  Private _VenueName As String
  Private _TeacherDiaryID As Guid

  <DataMember()>
  Public Property ContactID As Nullable(Of Guid)
    Get
      Return _ContactID
    End Get

    Set
      _ContactID = Value
    End Set
  End Property

  <DataMember()>
  Public Property AssociationContact As Guid
    Get
      Return _AssociationContact
    End Get
    Set(value As Guid)
      _AssociationContact = value
    End Set
  End Property

  <DataMember()>
  Public Property FirstName As String
    Get
      Return _FirstName
    End Get

    Set
      _FirstName = Value
    End Set
  End Property

  <DataMember()>
  Public Property LastName As String
    Get
      Return _LastName
    End Get

    Set
      _LastName = Value
    End Set
  End Property

  <DataMember()>
  Public Property Email As String
    Get
      Return _Email
    End Get

    Set
      _Email = Value
    End Set
  End Property

  <DataMember()>
  Public Property ActivityPlanDsc As String
    Get
      Return _ActivityPlanDsc
    End Get

    Set
      _ActivityPlanDsc = Value
    End Set
  End Property

  <DataMember()>
  Public Property VenueDiaryID As Guid
    Get
      Return _VenueDiaryID
    End Get
    Set(value As Guid)
      _VenueDiaryID = value
    End Set
  End Property

  <DataMember()>
  Public Property StartDateTime As Nullable(Of Date)
    Get
      Return _StartDateTime
    End Get

    Set
      _StartDateTime = Value
    End Set
  End Property

  <DataMember()>
  Public Property CustomerDisputed As Nullable(Of Date)
    Get
      Return _CustomerDisputed
    End Get

    Set
      _CustomerDisputed = Value
    End Set
  End Property

  <DataMember()>
  Public Property CustomerDisputedReason As String
    Get
      Return _CustomerDisputedReason
    End Get
    Set(value As String)
      _CustomerDisputedReason = value
    End Set
  End Property

  <DataMember()>
  Public Property VenueName As String
    Get
      Return _VenueName
    End Get

    Set
      _VenueName = Value
    End Set
  End Property

  <DataMember()>
  Public Property TeacherDiaryID As Guid
    Get
      Return _TeacherDiaryID
    End Get

    Set
      _TeacherDiaryID = Value
    End Set
  End Property

  ''' <summary>
  ''' The strings start as "" rather than Nothing, so they can be concatenated or compared on a new
  ''' instance without null checks. The three Guid properties are not nullable, so Guid.Empty is the
  ''' only way they can show that no ID is set. If a DataContractSerializer creates this type during
  ''' deserialization, it skips this constructor, so any member missing from the input keeps its
  ''' field default (Nothing for strings).
  ''' </summary>
  Public Sub New()
    ContactID = Nothing
    AssociationContact = Guid.Empty
    FirstName = ""
    LastName = ""
    Email = ""
    ActivityPlanDsc = ""
    VenueDiaryID = Guid.Empty
    StartDateTime = Nothing
    CustomerDisputed = Nothing
    CustomerDisputedReason = ""
    VenueName = ""
    TeacherDiaryID = Guid.Empty
  End Sub
End Class
