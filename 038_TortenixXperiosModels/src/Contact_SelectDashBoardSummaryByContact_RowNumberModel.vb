' Holds one row of values: a row number, and identifiers for an applicant, a teacher, an event and
' a session. It also holds descriptive texts, pupil and teacher names, event and session date
' ranges, and optional booking details. Every property is a plain DataMember wrapper over its
' private field, with no validation. The booking-related members are nullable, so a row can exist
' without a booking. The date-range members are plain Dates that the constructor sets to the time
' of construction.
Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class Contact_SelectDashBoardSummaryByContact_RowNumberModel
  Inherits BaseModel

  Private _ContactID As Nullable(Of Guid)
  ''' <summary>
  ''' Starts at 0. Nothing in this class assigns or checks its order, so its value comes entirely
  ''' from whoever fills the row.
  ''' </summary>
  Private _RowNumber As Integer
  Private _TuitionApplicant As Guid
  Private _ActivityPlanDsc As String
  Private _TeacherID As Guid
  Private _ConsultationEvent As Guid
  Private _ConsultationEventDsc As String
  ''' <summary>
  ''' This class fixes no unit and does not reject negative values. It starts at 0.
  ''' </summary>
  Private _TimeslotDuration As Integer
  ''' <summary>
  ''' Non-nullable, so it always holds a date. FromDate and ToDate form a range, but nothing here
  ''' requires FromDate to be on or before ToDate.
  ''' </summary>
  Private _FromDate As Date
  Private _ToDate As Date
  Private _ConsultationEventSession As Guid
  ''' <summary>
  ''' Like the event range above, the session range is not checked for order or for falling inside
  ''' FromDate to ToDate.
  ''' </summary>
  Private _SessionFromDate As Date
  Private _SessionToDate As Date
  Private _PupilFirstName As String
  Private _PupilLastName As String
  Private _TeacherFirstName As String
  Private _TeacherLastName As String
  ''' <summary>
  ''' The nullable members from here down start as Nothing, so HasValue False separates "not set"
  ''' from a real value. Reading .Value without checking HasValue throws an
  ''' InvalidOperationException.
  ''' </summary>
  Private _ConsultationEventBooking As Nullable(Of Guid)
  Private _SessionNo As Nullable(Of Integer)
  Private _DateBooked As Nullable(Of Date)
  ''' <summary>
  ''' TuitionApplicant always holds a Guid, but this one may have no value. The class does not
  ''' require the two to match.
  ''' </summary>
  Private _BookingTuitionApplicant As Nullable(Of Guid)
  Private _ContactJoined As Nullable(Of Date)
  Private _StartDateTime As Nullable(Of Date)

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
  Public Property RowNumber As Integer
    Get
      Return _RowNumber
    End Get
    Set(value As Integer)
      _RowNumber = value
    End Set
  End Property

  <DataMember()>
  Public Property TuitionApplicant As Guid
    Get
      Return _TuitionApplicant
    End Get
    Set(value As Guid)
      _TuitionApplicant = value
    End Set
  End Property

  <DataMember()>
  Public Property ActivityPlanDsc As String
    Get
      Return _ActivityPlanDsc
    End Get
    Set(value As String)
      _ActivityPlanDsc = value
    End Set
  End Property

  <DataMember()>
  Public Property TeacherID As Guid
    Get
      Return _TeacherID
    End Get
    Set(value As Guid)
      _TeacherID = value
    End Set
  End Property

  <DataMember()>
  Public Property ConsultationEvent As Guid
    Get
      Return _ConsultationEvent
    End Get
    Set(value As Guid)
      _ConsultationEvent = value
    End Set
  End Property

  <DataMember()>
  Public Property ConsultationEventDsc As String
    Get
      Return _ConsultationEventDsc
    End Get
    Set(value As String)
      _ConsultationEventDsc = value
    End Set
  End Property

  <DataMember()>
  Public Property TimeslotDuration As Integer
    Get
      Return _TimeslotDuration
    End Get
    Set(value As Integer)
      _TimeslotDuration = value
    End Set
  End Property

  <DataMember()>
  Public Property FromDate As Date
    Get
      Return _FromDate
    End Get
    Set(value As Date)
      _FromDate = value
    End Set
  End Property

  <DataMember()>
  Public Property ToDate As Date
    Get
      Return _ToDate
    End Get
    Set(value As Date)
      _ToDate = value
    End Set
  End Property

  <DataMember()>
  Public Property ConsultationEventSession As Guid
    Get
      Return _ConsultationEventSession
    End Get
    Set(value As Guid)
      _ConsultationEventSession = value
    End Set
  End Property

  <DataMember()>
  Public Property SessionFromDate As Date
    Get
      Return _SessionFromDate
    End Get
    Set(value As Date)
      _SessionFromDate = value
    End Set
  End Property

  <DataMember()>
  Public Property SessionToDate As Date
    Get
      Return _SessionToDate
    End Get
    Set(value As Date)
      _SessionToDate = value
    End Set
  End Property

  <DataMember()>
  Public Property PupilFirstName As String
    Get
      Return _PupilFirstName
    End Get
    Set(value As String)
      _PupilFirstName = value
    End Set
  End Property

  <DataMember()>
  Public Property PupilLastName As String
    Get
      Return _PupilLastName
    End Get
    Set(value As String)
      _PupilLastName = value
    End Set
  End Property

  <DataMember()>
  Public Property TeacherFirstName As String
    Get
      Return _TeacherFirstName
    End Get
    Set(value As String)
      _TeacherFirstName = value
    End Set
  End Property

  <DataMember()>
  Public Property TeacherLastName As String
    Get
      Return _TeacherLastName
    End Get
    Set(value As String)
      _TeacherLastName = value
    End Set
  End Property

  <DataMember()>
  Public Property ConsultationEventBooking As Nullable(Of Guid)
    Get
      Return _ConsultationEventBooking
    End Get

    Set
      _ConsultationEventBooking = Value
    End Set
  End Property

  <DataMember()>
  Public Property SessionNo As Nullable(Of Integer)
    Get
      Return _SessionNo
    End Get

    Set
      _SessionNo = Value
    End Set
  End Property

  <DataMember()>
  Public Property DateBooked As Nullable(Of Date)
    Get
      Return _DateBooked
    End Get

    Set
      _DateBooked = Value
    End Set
  End Property

  <DataMember()>
  Public Property BookingTuitionApplicant As Nullable(Of Guid)
    Get
      Return _BookingTuitionApplicant
    End Get

    Set
      _BookingTuitionApplicant = Value
    End Set
  End Property

  <DataMember()>
  Public Property ContactJoined As Nullable(Of Date)
    Get
      Return _ContactJoined
    End Get

    Set
      _ContactJoined = Value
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

  ''' <summary>
  ''' The defaults here split into three groups. Identifiers, counts and texts start empty. The four
  ''' range dates start at the current local time. The booking-related members start with no value.
  ''' </summary>
  Public Sub New()
    ContactID = Nothing
    RowNumber = 0
    TuitionApplicant = Guid.Empty
    ActivityPlanDsc = ""
    TeacherID = Guid.Empty
    ConsultationEvent = Guid.Empty
    ConsultationEventDsc = ""
    TimeslotDuration = 0
    ' Date.Now is read separately for each of these four assignments, so the values can differ
    ' slightly. For example, FromDate could be 10:00:00.0000001 and SessionToDate
    ' 10:00:00.0000004. These members are not nullable, so a default row cannot be told apart from
    ' one whose range really begins at the moment of construction.
    FromDate = Date.Now
    ToDate = Date.Now
    ConsultationEventSession = Guid.Empty
    SessionFromDate = Date.Now
    SessionToDate = Date.Now
    PupilFirstName = ""
    PupilLastName = ""
    TeacherFirstName = ""
    TeacherLastName = ""
    ' Unlike the date ranges above, the booking members default to no value, so a new row reads as
    ' having no booking until these are set.
    ConsultationEventBooking = Nothing
    SessionNo = Nothing
    DateBooked = Nothing
    BookingTuitionApplicant = Nothing
    ContactJoined = Nothing
    ' StartDateTime also starts empty, so a new row has no start time even though its range dates
    ' already hold the current time.
    StartDateTime = Nothing
  End Sub
End Class
