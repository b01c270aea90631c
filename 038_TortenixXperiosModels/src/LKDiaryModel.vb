' Holds one diary entry as a flat row of scheduling, pricing, pay and display fields, with links
' to related records as nullable Guids. It meets the ILKRowBaseModel contract by routing ID onto
' DiaryID and by exposing the Archive flag, so generic row code can read and set the key without
' knowing this type. ID and LKContactList carry JsonIgnore, so System.Text.Json output holds the
' key once, as DiaryID, and leaves the contact list out.
Imports Tortenix.Xperios.Core

Imports System.Runtime.Serialization
Imports System.Text.Json.Serialization
Imports System.ComponentModel

Public Class LKDiaryModel
  Inherits BaseModel
  Implements ILKRowBaseModel

  ''' <summary>
  ''' Primary key of the entry; ID reads and writes this same value, so setting either one changes
  ''' both.
  ''' </summary>
  <DataMember()>
  Public Property DiaryID As Guid

  <DataMember()>
  Public Property Owner As Guid

  <DataMember()>
  Public Property Subject As String

  <DataMember()>
  Public Property Location As String

  <DataMember()>
  Public Property SubLocation As String

  <DataMember()>
  Public Property Description As String

  <DataMember()>
  Public Property ContactCategory As Integer

  ''' <summary>
  ''' Nullable Guid links such as this one may be Nothing when the entry has no such related record.
  ''' </summary>
  <DataMember()>
  Public Property ActivityPlanYear As Guid?

  <DataMember()>
  Public Property AcademicYearTerm As Guid?

  <DataMember()>
  Public Property AcademicYear As Guid?

  <DataMember()>
  Public Property SessionNo As Integer

  <DataMember()>
  Public Property Duration As Integer

  ''' <summary>
  ''' Nullable, so an entry can exist without a start time; callers must check HasValue before using
  ''' it.
  ''' </summary>
  <DataMember()>
  Public Property StartDateTime As Date?

  <DataMember()>
  Public Property PupilOffset As Integer

  <DataMember()>
  Public Property VenueRoom As Guid?

  <DataMember()>
  Public Property TaskResult As Guid?

  <DataMember()>
  Public Property DiaryEntryType As String

  <DataMember()>
  Public Property AllDayEvent As Boolean

  <DataMember()>
  Public Property Reminder As Boolean

  <DataMember()>
  Public Property ReminderMinutesBeforeStart As Integer

  <DataMember()>
  Public Property RegisterKey As Guid?

  <DataMember()>
  Public Property Assessment As Guid?

  <DataMember()>
  Public Property TeachingGroup As String

  <DataMember()>
  Public Property Cost As Decimal

  <DataMember()>
  Public Property PaymentType As String

  <DataMember()>
  Public Property TeacherContract As Guid?

  <DataMember()>
  Public Property AdhocPayment As Decimal

  <DataMember()>
  Public Property TravelDistance As Single

  <DataMember()>
  Public Property TravelAllowance As Integer

  <DataMember()>
  Public Property BreakAllowance As Integer

  <DataMember()>
  Public Property LastNotification As Date?

  <DataMember()>
  Public Property SchoolID As Guid?

  <DataMember()>
  Public Property CentreID As Guid?

  <DataMember()>
  Public Property TeacherID As Guid?

  <DataMember()>
  Public Property TuitionApplicant As Guid?

  <DataMember()>
  Public Property GroupMemberID As Guid?

  <DataMember()>
  Public Property EventDelegate As Guid?

  <DataMember()>
  Public Property ConsultationEventSession As Guid?

  <DataMember()>
  Public Property ConsultationEventBooking As Guid?

  <DataMember()>
  Public Property MadeUp As Boolean

  <DataMember()>
  Public Property MakeUp As Boolean

  ''' <summary>
  ''' These response and processing dates are nullable too; Nothing means no date has been recorded
  ''' for that step.
  ''' </summary>
  <DataMember()>
  Public Property CustomerConfirmed As Date?

  <DataMember()>
  Public Property CustomerDisputed As Date?

  <DataMember()>
  Public Property CustomerDisputedReason As String

  <DataMember()>
  Public Property PayClaimProcessed As Date?

  <DataMember()>
  Public Property CreditProcessed As Date?

  <DataMember()>
  Public Property ActivityPlan As Guid?

  <DataMember()>
  Public Property FirstName As String

  <DataMember()>
  Public Property LastName As String

  <DataMember()>
  Public Property ContactName As String

  <DataMember()>
  Public Property ActivityRateDsc As String

  <DataMember()>
  Public Property ActivityPlanType As String

  ''' <summary>
  ''' The band fields below are all nullable, unlike Duration and SessionNo, so a missing value
  ''' stays distinct from zero.
  ''' </summary>
  <DataMember()>
  Public Property PupilDuration As Integer?

  <DataMember()>
  Public Property ContactTimeEquiv As Single?

  <DataMember()>
  Public Property BandTimeEquivType As Boolean?

  <DataMember()>
  Public Property ContactTimeBand1Pupils As Integer?

  <DataMember()>
  Public Property ContactTimeBand1Duration As Single?

  <DataMember()>
  Public Property ContactTimeBand2Duration As Single?

  <DataMember()>
  Public Property GroupID As Guid?

  <DataMember()>
  Public Property EventID As Guid?

  <DataMember()>
  Public Property SubjectDsc As String

  ''' <summary>
  ''' Implemented directly as an ordinary stored property, with no mapping to another field.
  ''' </summary>
  <DataMember()>
  Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


  ''' <summary>
  ''' Left out of JSON because it only mirrors DiaryID, which would otherwise be written twice; for
  ''' example, setting ID to a Guid g makes DiaryID return g.
  ''' </summary>
  <JsonIgnore()>
  Public Overloads Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return Me.DiaryID
    End Get
    Set(value As Guid)
      Me.DiaryID = value
    End Set
  End Property

  ''' <summary>
  ''' The contacts of the entry with their part in it (ContactTypeID, CORE_CONTACTTYPEENUM), as a
  ''' plan year's diary summary lists them (DiaryProxy.DiarySummaryLKListByActivityPlanYearIDAsync);
  ''' no column of the row.
  ''' </summary>
  <JsonIgnore()>
  Public Property LKContactList As New List(Of LKContactModel)

End Class
