Imports System.Runtime.Serialization


''' <summary>
''' Data object used to hold a row from the pupil path table.
''' </summary>
<DataContract()>
Public Class dtoPupilPath
  Inherits DataObjectArchivableRecordCardRowBase


  ''' <summary>
  ''' The unique identifier of the Pupil Path.
  ''' </summary>
  Public Overrides ReadOnly Property RecordCardID As Guid
    Get
      Return m_PupilPathID
    End Get
  End Property
  Public Overrides ReadOnly Property RecordCardIDColumnName As String
    Get
      Return "PupilPathID"
    End Get
  End Property

  ''' <summary>
  ''' The description of the pupil path.
  ''' </summary>
  Public Overrides ReadOnly Property RecordCardDsc As String
    Get
      ' DateTime.ToString follows the current culture, so the same path can read differently on
      ' different machines. A new path shows the text of Date.MinValue.
      Return StartDate.ToString
    End Get
  End Property


#Region " Member Variable Declarations "

  ''' <summary>
  ''' Each new path gets a fresh key. On deserialization the key comes from the payload, because
  ''' field initializers are not run.
  ''' </summary>
  Private m_PupilPathID As Guid = Guid.NewGuid
  Private m_PupilID As Guid = Guid.Empty
  Private m_StartDate As Date = Date.MinValue
  ''' <summary>
  ''' FinishDate defaults to Date.MinValue. Nothing here checks it against StartDate, so a finish
  ''' before the start is accepted.
  ''' </summary>
  Private m_FinishDate As Date = Date.MinValue
  Private m_Notes As String = ""
  Private m_LeaveReason As Guid = Guid.Empty
  Private m_HireID As Guid = Guid.Empty

#End Region

#Region " Data Property declarations "

  ''' <summary>
  ''' PupilPathID column property
  ''' </summary>
  <DataMember()>
  Public Property PupilPathID() As Guid
    Get
      Return m_PupilPathID
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("PupilPathID", m_PupilPathID, value)
    End Set
  End Property

  ''' <summary>
  ''' PupilID column property
  ''' </summary>
  <DataMember()>
  Public Property PupilID() As Guid
    Get
      Return m_PupilID
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("PupilID", m_PupilID, value)
    End Set
  End Property

  ''' <summary>
  ''' StartDate column property
  ''' </summary>
  <DataMember()>
  Public Property StartDate() As Date
    Get
      Return m_StartDate
    End Get
    Set(value As Date)
      SetDataValue(Of Date)("StartDate", m_StartDate, value)
    End Set
  End Property

  ''' <summary>
  ''' FinishDate column property
  ''' </summary>
  <DataMember()>
  Public Property FinishDate() As Date
    Get
      Return m_FinishDate
    End Get
    Set(value As Date)
      SetDataValue(Of Date)("FinishDate", m_FinishDate, value)
    End Set
  End Property

  ''' <summary>
  ''' Notes column property
  ''' </summary>
  <DataMember()>
  Public Property Notes() As String
    Get
      Return m_Notes
    End Get
    Set(value As String)
      SetDataValue(Of String)("Notes", m_Notes, value)
    End Set
  End Property

  ''' <summary>
  ''' LeaveReason column property
  ''' </summary>
  <DataMember()>
  Public Property LeaveReason() As Guid
    Get
      Return m_LeaveReason
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("LeaveReason", m_LeaveReason, value)
    End Set
  End Property

  ''' <summary>
  ''' HireID column property
  ''' </summary>
  <DataMember()>
  Public Property HireID() As Guid
    Get
      Return m_HireID
    End Get
    Set(value As Guid)
      SetDataValue(Of Guid)("HireID", m_HireID, value)
    End Set
  End Property

#End Region


End Class
