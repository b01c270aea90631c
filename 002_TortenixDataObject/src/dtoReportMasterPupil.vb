Imports System.Runtime.Serialization

''' <summary>
''' One row of the report status list. PupilProvision is a non-nullable Guid and cannot be
''' Nothing, unlike FinishDate. ReportStatus is free text rather than FilterOption's
''' single-character codes, so both sides must match the exact strings.
''' </summary>
<DataContract()> Public Class dtoReportMasterPupil
  ''' <summary>Activity for which this pupil was recorded</summary>
  <DataMember()> Public Property ActivityPlanDsc As String
  ''' <summary>The name of this pupil</summary>
  <DataMember()> Public Property PupilName As String
  ''' <summary>Venue for which this pupil was recorded</summary>
  <DataMember()> Public Property VenueDsc As String
  ''' <summary>True if all techniques have been assessed</summary>
  <DataMember()> Public Property TechniquesCompleted As Boolean
  ''' <summary>True if all comments have been completed</summary>
  <DataMember()> Public Property CommentsCompleted As Boolean
  ''' <summary>Key of Pupil Provision record</summary>
  <DataMember()> Public Property PupilProvision As System.Guid
  ''' <summary>"Complete", "Submitted", "Authorised" or "Published"?</summary>
  <DataMember()> Public Property ReportStatus As String

  ''' <summary>Holds the manager's annotation text following authorisation</summary>
  <DataMember()> Public Property ManagerAnnotation As String
  ''' <summary>Name of subject (A&B or C&D activity)</summary>
  <DataMember()> Public Property SubjectDsc As String
  ''' <summary>Date on which report was (or will be) available to parent. If provision exception, this could be a future date</summary>
  <DataMember()> Public Property FinishDate As System.DateTime?
End Class
