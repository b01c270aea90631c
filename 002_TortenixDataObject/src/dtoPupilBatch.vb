' Holds one pupil's row for batch selection: a record id, the first and last name, start and end
' dates, and an IncludeInBatch flag, all exposed as data members for serialization. Unlike the
' other row classes beside it, its setters store straight into the backing fields instead of going
' through the base class's SetDataValue.
Imports System.Runtime.Serialization

<DataContract()> Public Class dtoPupilBatch
  Inherits Tortenix.Manager.DataObject.DataObjectRowBase

  ''' <summary>
  ''' Each new instance gets a fresh Guid, while a deserialized one takes its id from the message,
  ''' because DataContract deserialization skips field initializers.
  ''' </summary>
  Private m_RecordId As Guid = Guid.NewGuid
  Private m_FirstName As String = ""
  Private m_LastName As String = ""
  Private m_StartDate As Date = Date.MinValue
  Private m_EndDate As Date = Date.MinValue
  Private m_IncludeInBatch As Boolean = False

  <DataMember()>
  Public Property RecordId() As Guid
    Get
      Return m_RecordId
    End Get
    Set(ByVal value As Guid)
      m_RecordId = value
    End Set
  End Property

  <DataMember()>
  Public Property FirstName() As String
    Get
      Return m_FirstName
    End Get
    Set(ByVal value As String)
      m_FirstName = value
    End Set
  End Property

  <DataMember()>
  Public Property LastName() As String
    Get
      Return m_LastName
    End Get
    Set(ByVal value As String)
      m_LastName = value
    End Set
  End Property

  <DataMember()>
  Public Property StartDate() As Date
    Get
      Return m_StartDate
    End Get
    Set(ByVal value As Date)
      m_StartDate = value
    End Set
  End Property

  <DataMember()>
  Public Property EndDate() As Date
    Get
      Return m_EndDate
    End Get
    Set(ByVal value As Date)
      m_EndDate = value
    End Set
  End Property

  <DataMember()>
  Public Property IncludeInBatch() As Boolean
    Get
      Return m_IncludeInBatch
    End Get
    Set(ByVal value As Boolean)
      m_IncludeInBatch = value
    End Set
  End Property

End Class
