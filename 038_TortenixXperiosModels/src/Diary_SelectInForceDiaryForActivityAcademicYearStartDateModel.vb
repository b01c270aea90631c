Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' One in-force diary entry for an activity's academic year. Its fields match the
''' teacher-and-date row up to ServiceTypeCategory, which here is a Byte (0 to 255) rather than
''' Integer. DiaryID gets a new Guid per instance.
''' </summary>
Public Class Diary_SelectInForceDiaryForActivityAcademicYearStartDateModel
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
  Public Property ServiceTypeCategory As Byte = 0

#End Region

End Class
