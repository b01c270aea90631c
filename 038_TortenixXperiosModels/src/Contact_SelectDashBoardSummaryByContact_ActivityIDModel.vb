' Carries a flat set of values about a contact and an activity as properties. Each property is
' backed by a private field and marked DataMember, so it can take part in data-contract
' serialization. The setters store whatever they are given, with no checks. The constructor gives
' every property a starting value, so a new instance holds an empty GUID, zeros, empty strings or
' no value.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class Contact_SelectDashBoardSummaryByContact_ActivityIDModel
  Inherits BaseModel

  ''' <summary>
  ''' Nullable, so a record can exist with no contact. In that case HasValue is False, and reading
  ''' .Value would throw an InvalidOperationException.
  ''' </summary>
  Private _ContactID As Nullable(Of Guid)
  Private _ActivityID As Guid
  ''' <summary>
  ''' A Byte holds only 0 to 255, and the constructor starts it at 0.
  ''' </summary>
  Private _ServiceTypeCategory As Byte
  Private _FirstName As String
  Private _ActivityDsc As String
  Private _ContactName As String
  Private _ActivityPlanEndDate As Nullable(Of Date)
  Private _SchoolYearTo As Integer
  Private _PupilSchoolYear As Nullable(Of Integer)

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
  Public Property ActivityID As Guid
    Get
      Return _ActivityID
    End Get

    Set
      _ActivityID = Value
    End Set
  End Property

  <DataMember()>
  Public Property ServiceTypeCategory As Byte
    Get
      Return _ServiceTypeCategory
    End Get

    Set
      _ServiceTypeCategory = Value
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
  Public Property ActivityDsc As String
    Get
      Return _ActivityDsc
    End Get

    Set
      _ActivityDsc = Value
    End Set
  End Property

  <DataMember()>
  Public Property ContactName As String
    Get
      Return _ContactName
    End Get

    Set
      _ContactName = Value
    End Set
  End Property

  <DataMember()>
  Public Property ActivityPlanEndDate As Nullable(Of Date)
    Get
      Return _ActivityPlanEndDate
    End Get

    Set
      _ActivityPlanEndDate = Value
    End Set
  End Property

  <DataMember()>
  Public Property SchoolYearTo As Integer
    Get
      Return _SchoolYearTo
    End Get

    Set
      _SchoolYearTo = Value
    End Set
  End Property

  <DataMember()>
  Public Property PupilSchoolYear As Nullable(Of Integer)
    Get
      Return _PupilSchoolYear
    End Get

    Set
      _PupilSchoolYear = Value
    End Set
  End Property

  Public Sub New()
    ContactID = Nothing
    ActivityID = Guid.Empty
    ServiceTypeCategory = 0
    FirstName = ""
    ' FirstName and ContactName start as empty strings, but ActivityDsc starts as Nothing, so code
    ' reading a new instance must allow for a null here.
    ActivityDsc = Nothing
    ContactName = ""
    ActivityPlanEndDate = Nothing
    SchoolYearTo = 0
    PupilSchoolYear = Nothing
  End Sub
End Class
