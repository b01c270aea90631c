Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' One row of diary entries listed for a teacher and date. DiaryID starts as a fresh
''' Guid.NewGuid() on every construction, so an instance never given an ID still has a unique,
''' non-empty one. ServiceTypeCategory here is Integer, while the venue and academic-year rows
''' hold it as Byte (0 to 255); a value above 255 fits only here. Nullable counts and dates stay
''' Nothing when unset, which is distinct from 0.
''' </summary>
Public Class Diary_SelectByTeacherAndDateModel
  Inherits ListBaseModel

#Region " Public Properties "

  ''' <summary> Diary ID </summary>
  <DataMember()>
  Public Property DiaryID As Guid = Guid.NewGuid()

  ''' <summary> Name of the contact linked to the diary entry </summary>
  <DataMember()>
  Public Property ContactName As String = ""

  ''' <summary> description of the original activity plan </summary>
  <DataMember()>
  Public Property ActivityPlanDsc As String = ""

  ''' <summary> Day No of the activity plan </summary>
  <DataMember()>
  Public Property DayNo As Integer?

  ''' <summary> Date of activity </summary>
  <DataMember()>
  Public Property StartDateTime As Date?

  ''' <summary> Duration of diary entry </summary>
  <DataMember()>
  Public Property Duration As Integer = 0

  ''' <summary> Link to activity plan year </summary>
  <DataMember()>
  Public Property ActivityPlanYear As Guid?

  ''' <summary> DiaryEntryType </summary>
  <DataMember()>
  Public Property DiaryEntryType As String = ""

  ''' <summary> ServiceTypeCategory of related activity </summary>
  <DataMember()>
  Public Property ServiceTypeCategory As Integer = 0

  ''' <summary> Pupil Diary ID </summary>
  <DataMember()>
  Public Property PupilDiaryID As Guid?

  ''' <summary> Registration key </summary>
  <DataMember()>
  Public Property RegisterKey As Guid?

  ''' <summary> Result information from the activity </summary>
  <DataMember()>
  Public Property TaskResultDsc As String = ""

  ''' <summary> Target Pupil Count </summary>
  <DataMember()>
  Public Property PupilCount As Integer?

  ''' <summary> Actual Pupil Count (from the attendance register) </summary>
  <DataMember()>
  Public Property PupilAttendedCount As Integer?

  ''' <summary> Link to the teacher contract </summary>
  <DataMember()>
  Public Property TeachingContract As Guid?

  ''' <summary> Date Teacher Signed the teaching agreement </summary>
  <DataMember()>
  Public Property AgreementSigned As Date?

#End Region

End Class
