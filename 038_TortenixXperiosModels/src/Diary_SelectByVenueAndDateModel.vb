Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' One row of diary entries listed for a venue and date, with the teacher's name split into
''' FirstName and LastName. ServiceTypeCategory is a Byte, so only values 0 to 255 fit; the
''' teacher-and-date row holds the same field as Integer. DiaryID gets a new Guid on each
''' construction.
''' </summary>
Public Class Diary_SelectByVenueAndDateModel
  Inherits ListBaseModel

#Region " Public Properties "

  ''' <summary> Diary ID </summary>
  <DataMember()>
  Public Property DiaryID As Guid = Guid.NewGuid()

  ''' <summary> First Name of the teacher for the activity </summary>
  <DataMember()>
  Public Property FirstName As String = ""

  ''' <summary> Last Name of the teacher for the activity </summary>
  <DataMember()>
  Public Property LastName As String = ""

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

  ''' <summary> Result information from the activity </summary>
  <DataMember()>
  Public Property TaskResultDsc As String = ""


#End Region

End Class
