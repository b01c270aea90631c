' Summarises one tuition arrangement for a pupil, covering the plan, teacher, venue, charge and
' dates, with a nullable finish date and debtor id.
Imports System.Runtime.Serialization

<DataContract()> Public Class dtoPupilTuitionSummary

  <DataMember()> Public Property ActivityPlanDsc As String
  <DataMember()> Public Property TeacherName As String
  <DataMember()> Public Property VenueDsc As String
  <DataMember()> Public Property ChargeDsc As String
  <DataMember()> Public Property StartDate As Date
  <DataMember()> Public Property FinishDate As Date?
  <DataMember()> Public Property DebtorId As Guid?
  <DataMember()> Public Property DebtorName As String

End Class
