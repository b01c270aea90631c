' Describes one exam session offered for online booking, with its descriptions, cost, date range
' and optional level and section keys, on top of ListBaseModel.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class ExamSession_SelectOnLineAvailabilityModel
  Inherits ListBaseModel

  <DataMember()> _
  Public Property ExamSession As Guid

  <DataMember()> _
  Public Property ExamSessionDsc As String

  <DataMember()> _
  Public Property FullDsc As String

  <DataMember()> _
  Public Property Cost As Decimal

  <DataMember()> _
  Public Property StartDate As Date

  <DataMember()> _
  Public Property EndDate As Date

  <DataMember()> _
  Public Property ExamSessionCode As String

  <DataMember()> _
  Public Property ActivityLevel As Guid?

  <DataMember()> _
  Public Property ActivitySection As Guid?

  Public Sub New()
    Me.ExamSession = Guid.NewGuid() 'Primary Key
    Me.ExamSessionDsc = ""
    Me.FullDsc = ""
    Me.Cost = 0.00D
    Me.StartDate = Date.Now
    Me.EndDate = Date.Now
    Me.ExamSessionCode = ""
    ' Level and section are nullable, so Nothing here means no value rather than Guid.Empty.
    Me.ActivityLevel = Nothing
    Me.ActivitySection = Nothing
  End Sub

End Class
