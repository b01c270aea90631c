' Summarises one hired resource for a pupil as a serializable contract: its type, serial and
' reference, charge, hirer and payer. Both dates and DebtorID are nullable, so each may be absent.
Imports System.Runtime.Serialization

<DataContract()> Public Class dtoPupilResourceSummary
  <DataMember()> Public Property HireID As Guid
  <DataMember()> Public Property ResourceTypeDsc As String
  <DataMember()> Public Property SerialNo As String
  <DataMember()> Public Property RefID As String
  <DataMember()> Public Property ChargeDsc As String
  <DataMember()> Public Property DateProvided As Date?
  <DataMember()> Public Property DateReturned As Date?
  <DataMember()> Public Property DebtorID As Guid?
  <DataMember()> Public Property HirerName As String
  <DataMember()> Public Property PayerName As String

End Class
