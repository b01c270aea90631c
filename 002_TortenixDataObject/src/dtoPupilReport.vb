' Carries a pupil's report for one provision period: manager and teacher comments, status, period
' and subject descriptions, and start date. AuthorisedBy and Teacher are nullable Guids, so either
' may be unset.
Imports System.Runtime.Serialization

<DataContract()>
Public Class dtoPupilReport
  <DataMember()> Public Property PupilProvision As Guid
  <DataMember()> Public Property ManagerComment As String
  <DataMember()> Public Property TeacherComment As String
  <DataMember()> Public Property Status As String
  <DataMember()> Public Property AuthorisedBy As Guid?
  <DataMember()> Public Property Teacher As Guid?
  <DataMember()> Public Property ProvisionPeriodDsc As String
  <DataMember()> Public Property ProvisionPeriodYear As Integer
  <DataMember()> Public Property StartDate As Date
  <DataMember()> Public Property ActivityPlanDsc As String
  <DataMember()> Public Property SubjectDsc As String
End Class
