' Describes one sibling activity entry used in a group member's fee calculation, as settable
' properties over private fields with no logic or validation. Its Debtor and AcademicYearNo are
' its own values, and nothing here ties them to the parent calculation model that lists these
' entries.
Imports System.Runtime.Serialization

Imports System.Text.Json.Serialization

Imports Tortenix.Xperios.Core

Public Class GroupMember_FeeCalculation_SiblingActivityModel
  Inherits BaseModel

  ' Private members
  Private _Debtor As Guid? = Nothing
  ''' <summary>
  ''' SiblingActivity is a Long that defaults to 0, while PupilID starts as Nothing, so a new entry
  ''' identifies no pupil until one is set.
  ''' </summary>
  Private _SiblingActivity As Long = 0
  Private _PupilID As Guid? = Nothing
  Private _AcademicYearNo As Integer = 0
  Private _StartAcademicYearMonth As Integer = 0
  ''' <summary>
  ''' StartDate and EnteredDate are nullable and unchecked; nothing requires EnteredDate to follow
  ''' StartDate.
  ''' </summary>
  Private _StartDate As Date? = Nothing
  Private _EnteredDate As Date? = Nothing

  <DataMember()>
  Public Property Debtor As Guid?
    Get
      Return _Debtor
    End Get
    Set(value As Guid?)
      _Debtor = value
    End Set
  End Property
  <DataMember()>
  Public Property SiblingActivity As Long
    Get
      Return _SiblingActivity
    End Get
    Set(value As Long)
      _SiblingActivity = value
    End Set
  End Property
  <DataMember()>
  Public Property PupilID As Guid?
    Get
      Return _PupilID
    End Get
    Set(value As Guid?)
      _PupilID = value
    End Set
  End Property
  <DataMember()>
  Public Property AcademicYearNo As Integer
    Get
      Return _AcademicYearNo
    End Get
    Set(value As Integer)
      _AcademicYearNo = value
    End Set
  End Property
  <DataMember()>
  Public Property StartAcademicYearMonth As Integer
    Get
      Return _StartAcademicYearMonth
    End Get
    Set(value As Integer)
      _StartAcademicYearMonth = value
    End Set
  End Property
  <DataMember()>
  Public Property StartDate As Date?
    Get
      Return _StartDate
    End Get
    Set(value As Date?)
      _StartDate = value
    End Set
  End Property
  <DataMember()>
  Public Property EnteredDate As Date?
    Get
      Return _EnteredDate
    End Get
    Set(value As Date?)
      _EnteredDate = value
    End Set
  End Property

End Class
