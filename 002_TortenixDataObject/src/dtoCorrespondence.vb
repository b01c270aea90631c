' Represents one correspondence note and owns a collection of its attachment rows, and the two are
' serialized together through a data contract. Scalar properties route their setters through the
' inherited SetDataValue, while the attachment collection is swapped by plain assignment. The
' constructor gives each new note a fresh identifier and empty defaults so it can be filled in and
' saved.
Imports System.Runtime.Serialization

Imports Tortenix.Manager.DataObject

''' <summary>
''' KnownType lets the serializer recognize dtoCorrespondenceAttachment items inside the attachment
''' collection.
''' </summary>
<DataContract(),
 KnownType(GetType(dtoCorrespondenceAttachment))>
Public Class dtoCorrespondence : Inherits DataObjectRowBase

#Region "Constructor"
  ''' <summary>
  ''' Fields are assigned directly here, so these starting values do not go through SetDataValue.
  ''' </summary>
  Public Sub New()
    m_CorrespondenceID = Guid.NewGuid
    m_UserID = Guid.Empty
    ' Assigning Nothing to a Date field yields Date.MinValue, not a null date.
    m_DateStamp = Nothing
    m_Notes = ""
    m_ContactID = Guid.Empty
    m_Annotation = ""
    m_NoteType = 0
    ' This flag and the collection are independent; nothing here sets Attachments from the
    ' collection's contents.
    m_Attachments = False
    m_dtoCorrespondenceAttachmentList = New DataObjectCollection(Of dtoCorrespondenceAttachment)
  End Sub
#End Region

#Region "Internal Variables"
  Private m_CorrespondenceID As Guid
  Private m_UserID As Guid
  Private m_DateStamp As Date
  Private m_Notes As String
  Private m_ContactID As Guid
  Private m_Annotation As String
  Private m_NoteType As Short
  Private m_Attachments As Boolean
  Private m_dtoCorrespondenceAttachmentList As New DataObjectCollection(Of dtoCorrespondenceAttachment)
#End Region

#Region "External Properties"
  <DataMember()>
  Public Property CorrespondenceID As Guid
    Get
      Return m_CorrespondenceID
    End Get
    Set(value As Guid)
      SetDataValue("CorrespondenceID", m_CorrespondenceID, value)
    End Set
  End Property

  <DataMember()>
  Public Property UserID As Guid
    Get
      Return m_UserID
    End Get
    Set(value As Guid)
      SetDataValue("UserID", m_UserID, value)
    End Set
  End Property

  <DataMember()>
  Public Property DateStamp As Date
    Get
      Return m_DateStamp
    End Get
    Set(value As Date)
      SetDataValue("DateStamp", m_DateStamp, value)
    End Set
  End Property

  <DataMember()>
  Public Property Notes As String
    Get
      Return m_Notes
    End Get
    Set(value As String)
      SetDataValue("Notes", m_Notes, value)
    End Set
  End Property

  <DataMember()>
  Public Property ContactID As Guid
    Get
      Return m_ContactID
    End Get
    Set(value As Guid)
      SetDataValue("ContactID", m_ContactID, value)
    End Set
  End Property

  <DataMember()>
  Public Property Annotation As String
    Get
      Return m_Annotation
    End Get
    Set(value As String)
      SetDataValue("Annotation", m_Annotation, value)
    End Set
  End Property

  <DataMember()>
  Public Property NoteType As Short
    Get
      Return m_NoteType
    End Get
    Set(value As Short)
      SetDataValue("NoteType", m_NoteType, value)
    End Set
  End Property

  <DataMember()>
  Public Property Attachments As Boolean
    Get
      Return m_Attachments
    End Get
    Set(value As Boolean)
      SetDataValue("Attachments", m_Attachments, value)
    End Set
  End Property

  <DataMember()>
  Public Property dtoCorrespondenceAttachmentList As Manager.DataObject.DataObjectCollection(Of dtoCorrespondenceAttachment)
    Get
      Return m_dtoCorrespondenceAttachmentList
    End Get
    Set(value As Manager.DataObject.DataObjectCollection(Of dtoCorrespondenceAttachment))
      ' Replaces the collection reference without SetDataValue and accepts Nothing, after which
      ' callers reading the list must check for it.
      m_dtoCorrespondenceAttachmentList = value
    End Set
  End Property
#End Region

End Class
