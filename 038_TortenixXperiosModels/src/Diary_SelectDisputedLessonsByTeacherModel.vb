Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

''' <summary>
''' One lesson a customer has disputed, for a teacher. ContactID is nullable and is Nothing when
''' unset, but AssociationContact, VenueDiaryID and TeacherDiaryID default to Guid.Empty instead,
''' so a check for a missing link differs by field. No ID is generated here, unlike the other
''' diary rows.
''' </summary>
Public Class Diary_SelectDisputedLessonsByTeacherModel
  Inherits ListBaseModel

#Region " Public Properties "

  ''' <summary> ID of the Contact that disputed the lesson </summary>
  <DataMember()>
  Public Property ContactID As Guid?

  ''' <summary> Association Contact </summary>
  <DataMember()>
  Public Property AssociationContact As Guid = Guid.Empty

  ''' <summary> First Name of the Contact </summary>
  <DataMember()>
  Public Property FirstName As String = ""

  ''' <summary> Last Name of the Contact </summary>
  <DataMember()>
  Public Property LastName As String = ""

  ''' <summary> Email of the customer </summary>
  <DataMember()>
  Public Property Email As String = ""

  ''' <summary> Activity Plan Desc </summary>
  <DataMember()>
  Public Property ActivityPlanDsc As String = ""

  ''' <summary> Venue Diary ID </summary>
  <DataMember()>
  Public Property VenueDiaryID As Guid = Guid.Empty

  ''' <summary> Start Date Time </summary>
  <DataMember()>
  Public Property StartDateTime As DateTime?

  ''' <summary> Customer Disputed Date </summary>
  <DataMember()>
  Public Property CustomerDisputed As DateTime?

  ''' <summary> Customer Disputed Reason </summary>
  <DataMember()>
  Public Property CustomerDisputedReason As String = ""

  ''' <summary> Venue Name </summary>
  <DataMember()>
  Public Property VenueName As String = ""

  ''' <summary> DiaryID of the teacher diary entry  </summary>
  <DataMember()>
  Public Property TeacherDiaryID As Guid = Guid.Empty

#End Region

End Class
