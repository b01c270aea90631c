' Holds one diary entry as data-contract members on a list model: subject, place, owner, timing,
' reminder settings and session numbers. Nullable fields stand for optional links and dates, and
' the constructor gives every field a neutral default.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class DiaryModel
  Inherits ListBaseModel

#Region "Public Properties"

  <DataMember()>
  Public Property DiaryID As System.Guid

  <DataMember()>
  Public Property Owner As System.Guid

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

  <DataMember()>
  Public Property ActivityPlanYear As System.Guid?

  <DataMember()>
  Public Property SessionNo As Integer

  <DataMember()>
  Public Property ParentSessionNo As Integer

  <DataMember()>
  Public Property Duration As Integer

  <DataMember()>
  Public Property StartDateTime As Date?

  <DataMember()>
  Public Property VenueRoom As System.Guid?

  <DataMember()>
  Public Property TaskResult As System.Guid?

  <DataMember()>
  Public Property AllDayEvent As Boolean

  <DataMember()>
  Public Property Reminder As Boolean

  <DataMember()>
  Public Property ReminderMinutesBeforeStart As Integer

  <DataMember()>
  Public Property PayClaimProcessed As Date?

  <DataMember()>
  Public Property RegisterKey As System.Guid?

#End Region

#Region "Public Methods"
  ''' <summary>
  ''' The base parameterless constructor runs implicitly before these defaults. DiaryID gets a new
  ''' GUID while Owner starts as Guid.Empty, so a new entry has a unique key but no owner.
  ''' </summary>
  Public Sub New()
    'Defaults:
    DiaryID = Guid.NewGuid
    Owner = Guid.Empty
    Subject = ""
    Location = ""
    SubLocation = ""
    Description = ""
    ContactCategory = 0
    ' Nullable GUIDs and dates start as Nothing rather than Guid.Empty or a default date, meaning
    ' no linked plan year, room, task result, register or pay-claim date.
    ActivityPlanYear = Nothing
    SessionNo = 0
    ParentSessionNo = 0
    Duration = 0
    StartDateTime = Nothing
    VenueRoom = Nothing
    TaskResult = Nothing
    AllDayEvent = False
    Reminder = False
    ' Reminder starts off and its lead time at zero minutes, so the two settings agree.
    ReminderMinutesBeforeStart = 0
    PayClaimProcessed = Nothing
    RegisterKey = Nothing
  End Sub


#End Region


End Class
