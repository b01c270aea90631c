' Holds one flat row that pairs an exam session applicant with its exam session, debtor, booker
' and pupil names. It builds on ListBaseModel, and every property is marked as a data member. The
' constructor fills every field with a non-null default, so a new instance can be read before any
' data is assigned.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class ExamSessionApplicant_SelectByContactModel
  Inherits ListBaseModel

  <DataMember()> _
  Public Property ExamSessionApplicant As Guid

  <DataMember()> _
  Public Property PupilId As Guid

  <DataMember()> _
  Public Property Debtor As Guid

  <DataMember()> _
  Public Property Booker As Guid

  <DataMember()> _
  Public Property Status As String

  <DataMember()> _
  Public Property ApplicationDateTime As Date

  <DataMember()> _
  Public Property ApplicationRef As String

  <DataMember()> _
  Public Property ExamSession As Guid

  <DataMember()> _
  Public Property ExamSessionStatus As String

  <DataMember()> _
  Public Property ExamSessionDsc As String

  <DataMember()> _
  Public Property StartDate As Date

  <DataMember()> _
  Public Property EndDate As Date

  <DataMember()> _
  Public Property DebtorTitle As String

  <DataMember()> _
  Public Property DebtorFirstName As String

  <DataMember()> _
  Public Property DebtorLastName As String

  <DataMember()> _
  Public Property DebtorContactName As String

  <DataMember()> _
  Public Property DebtorIndividual As Boolean

  <DataMember()> _
  Public Property BookerTitle As String

  <DataMember()> _
  Public Property BookerFirstName As String

  <DataMember()> _
  Public Property BookerLastName As String

  <DataMember()> _
  Public Property PupilFirstName As String

  <DataMember()> _
  Public Property PupilLastName As String

  Public Sub New()
    ' Each new instance gets a fresh random key instead of Guid.Empty, so unsaved instances do not
    ' share an identifier.
    Me.ExamSessionApplicant = Guid.NewGuid() 'Primary Key
    ' The linked keys start at Guid.Empty, unlike the primary key above.
    Me.PupilId = Guid.Empty
    Me.Debtor = Guid.Empty
    Me.Booker = Guid.Empty
    Me.Status = ""
    Me.ApplicationDateTime = Date.Now
    Me.ApplicationRef = ""
    Me.ExamSession = Guid.Empty
    Me.ExamSessionStatus = ""
    Me.ExamSessionDsc = ""
    ' Date.Now is read separately for each date field, in local time, so the three timestamps can
    ' differ by a few ticks.
    Me.StartDate = Date.Now
    Me.EndDate = Date.Now
    Me.DebtorTitle = ""
    Me.DebtorFirstName = ""
    Me.DebtorLastName = ""
    Me.DebtorContactName = ""
    Me.DebtorIndividual = False
    Me.BookerTitle = ""
    Me.BookerFirstName = ""
    Me.BookerLastName = ""
    Me.PupilFirstName = ""
    Me.PupilLastName = ""
  End Sub

End Class
