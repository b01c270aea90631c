Imports Newtonsoft.Json
Imports System.Runtime.Serialization

''' <summary>
''' List row for one study enrolment of a contact. It carries the payer (Debtor) and pupil names
''' alongside the study details.
''' </summary>
Public Class StudyMember_SelectByContactModel
  Inherits Global.Tortenix.Xperios.Core.ListBaseModel


  Public Sub New()

' Only StudyMember gets a fresh non-empty ID. PupilId, Debtor and Study start as Guid.Empty and
' stay that way until set.
_StudyMember = Guid.NewGuid
_PupilId = Guid.Empty
_Debtor = Guid.Empty
' Status, StudyStatus and ApplicationRef start as empty strings. String methods such as Trim or
' Length can be used on a fresh row without a check for Nothing.
_Status = ""
_ApplicationRef = ""
_Study = Guid.Empty
_StudyStatus = ""
_StudyDsc = ""
' StartDate and EndDate are not nullable, so a default row carries the local time of
' construction rather than "no date". Each reads DateTime.Now separately, so the two may differ
' by a few ticks.
_StartDate = DateTime.Now
_EndDate = DateTime.Now
' The debtor's title, first name, last name and contact name all start empty. Joining them on an
' unfilled row yields blank text rather than failing.
_DebtorTitle = ""
_DebtorFirstName = ""
_DebtorLastName = ""
_DebtorContactName = ""
' DebtorIndividual defaults to False, so a row not filled from data reads as not an individual.
_DebtorIndividual = False
' The pupil's names start empty, like the debtor's, so a fresh row has no Nothing strings.
_PupilFirstName = ""
_PupilLastName = ""

  End Sub

  ''' <summary>
  ''' Gets or Sets StudyMember
  ''' </summary>
  ''' <value>StudyMember</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property StudyMember As Guid
    Set(value As Guid)
  _StudyMember = value
    End Set
    Get
      Return _StudyMember
    End Get
  End Property
  Private _StudyMember As Guid

  ''' <summary>
  ''' Gets or Sets PupilId
  ''' </summary>
  ''' <value>PupilId</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property PupilId As Guid
    Set(value As Guid)
  _PupilId = value
    End Set
    Get
      Return _PupilId
    End Get
  End Property
  Private _PupilId As Guid

  ''' <summary>
  ''' Gets or Sets Debtor
  ''' </summary>
  ''' <value>Debtor</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property Debtor As Guid
    Set(value As Guid)
  _Debtor = value
    End Set
    Get
      Return _Debtor
    End Get
  End Property
  Private _Debtor As Guid

  ''' <summary>
  ''' Gets or Sets Status
  ''' </summary>
  ''' <value>Status</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property Status As String
    Set(value As String)
  _Status = value
    End Set
    Get
      Return _Status
    End Get
  End Property
  Private _Status As String

  ''' <summary>
  ''' Gets or Sets ApplicationRef
  ''' </summary>
  ''' <value>ApplicationRef</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property ApplicationRef As String
    Set(value As String)
  _ApplicationRef = value
    End Set
    Get
      Return _ApplicationRef
    End Get
  End Property
  Private _ApplicationRef As String

  ''' <summary>
  ''' Gets or Sets Study
  ''' </summary>
  ''' <value>Study</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property Study As Guid
    Set(value As Guid)
  _Study = value
    End Set
    Get
      Return _Study
    End Get
  End Property
  Private _Study As Guid

  ''' <summary>
  ''' Gets or Sets StudyStatus
  ''' </summary>
  ''' <value>StudyStatus</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property StudyStatus As String
    Set(value As String)
  _StudyStatus = value
    End Set
    Get
      Return _StudyStatus
    End Get
  End Property
  Private _StudyStatus As String

  ''' <summary>
  ''' Gets or Sets StudyDsc
  ''' </summary>
  ''' <value>StudyDsc</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property StudyDsc As String
    Set(value As String)
  _StudyDsc = value
    End Set
    Get
      Return _StudyDsc
    End Get
  End Property
  Private _StudyDsc As String

  ''' <summary>
  ''' Gets or Sets StartDate
  ''' </summary>
  ''' <value>StartDate</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property StartDate As Date
    Set(value As Date)
  _StartDate = value
    End Set
    Get
      Return _StartDate
    End Get
  End Property
  Private _StartDate As Date

  ''' <summary>
  ''' Gets or Sets EndDate
  ''' </summary>
  ''' <value>EndDate</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property EndDate As Date
    Set(value As Date)
  _EndDate = value
    End Set
    Get
      Return _EndDate
    End Get
  End Property
  Private _EndDate As Date

  ''' <summary>
  ''' Gets or Sets DebtorTitle
  ''' </summary>
  ''' <value>DebtorTitle</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property DebtorTitle As String
    Set(value As String)
  _DebtorTitle = value
    End Set
    Get
      Return _DebtorTitle
    End Get
  End Property
  Private _DebtorTitle As String

  ''' <summary>
  ''' Gets or Sets DebtorFirstName
  ''' </summary>
  ''' <value>DebtorFirstName</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property DebtorFirstName As String
    Set(value As String)
  _DebtorFirstName = value
    End Set
    Get
      Return _DebtorFirstName
    End Get
  End Property
  Private _DebtorFirstName As String

  ''' <summary>
  ''' Gets or Sets DebtorLastName
  ''' </summary>
  ''' <value>DebtorLastName</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property DebtorLastName As String
    Set(value As String)
  _DebtorLastName = value
    End Set
    Get
      Return _DebtorLastName
    End Get
  End Property
  Private _DebtorLastName As String

  ''' <summary>
  ''' Gets or Sets DebtorContactName
  ''' </summary>
  ''' <value>DebtorContactName</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property DebtorContactName As String
    Set(value As String)
  _DebtorContactName = value
    End Set
    Get
      Return _DebtorContactName
    End Get
  End Property
  Private _DebtorContactName As String

  ''' <summary>
  ''' Gets or Sets DebtorIndividual
  ''' </summary>
  ''' <value>DebtorIndividual</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property DebtorIndividual As Boolean
    Set(value As Boolean)
  _DebtorIndividual = value
    End Set
    Get
      Return _DebtorIndividual
    End Get
  End Property
  Private _DebtorIndividual As Boolean

  ''' <summary>
  ''' Gets or Sets PupilFirstName
  ''' </summary>
  ''' <value>PupilFirstName</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property PupilFirstName As String
    Set(value As String)
  _PupilFirstName = value
    End Set
    Get
      Return _PupilFirstName
    End Get
  End Property
  Private _PupilFirstName As String

  ''' <summary>
  ''' Gets or Sets PupilLastName
  ''' </summary>
  ''' <value>PupilLastName</value>
  ''' <returns>Current value</returns>
  <DataMember()> Public Property PupilLastName As String
    Set(value As String)
  _PupilLastName = value
    End Set
    Get
      Return _PupilLastName
    End Get
  End Property
  Private _PupilLastName As String

End Class
