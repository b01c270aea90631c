' Carries a summary of a pupil's group membership as a serializable contract, and FinishDate and
' DebtorId are nullable so either can be absent.
Imports System.Runtime.Serialization

<DataContract()> Public Class dtoPupilGroupSummary

  <DataMember()> Public Property GroupName As String
  <DataMember()> Public Property GroupId As Guid
  <DataMember()> Public Property TeacherName As String
  <DataMember()> Public Property StartDate As Date
  <DataMember()> Public Property FinishDate As Date?
  <DataMember()> Public Property ChargeDsc As String
  <DataMember()> Public Property DebtorId As Guid?
  <DataMember()> Public Property DebtorName As String

End Class
