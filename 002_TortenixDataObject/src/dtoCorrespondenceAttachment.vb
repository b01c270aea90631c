' Holds one file attached to a correspondence note. It stores its own identifier, the owning
' note's CorrespondenceID, the raw bytes, a name and an integer type, each set through the
' inherited SetDataValue and serialized as a data contract member.
Imports System.Runtime.Serialization

Imports Tortenix.Manager.DataObject

<DataContract()>
Public Class dtoCorrespondenceAttachment : Inherits DataObjectRowBase

#Region "Constructor"
  Public Sub New()
    ' A new attachment gets a fresh identifier but an empty CorrespondenceID, so it belongs to no
    ' note until that property is set.
    m_CorrespondenceAttachmentID = Guid.NewGuid
    m_CorrespondenceID = Guid.Empty
    m_Attachment = Nothing
    m_AttachmentName = ""
    m_AttachmentType = 0
  End Sub
#End Region

#Region "Internal Variables"
  Private m_CorrespondenceAttachmentID As Guid
  Private m_CorrespondenceID As Guid
  Private m_Attachment() As Byte
  Private m_AttachmentName As String
  Private m_AttachmentType As Integer
#End Region

#Region "Data Object Properties"
  <DataMember()>
  Public Property CorrespondenceAttachmentID As Guid
    Get
      Return m_CorrespondenceAttachmentID
    End Get
    Set(value As Guid)
      SetDataValue("CorrespondenceAttachmentID", m_CorrespondenceAttachmentID, value)
    End Set
  End Property

  <DataMember()>
  Public Property CorrespondenceID As Guid
    Get
      Return m_CorrespondenceID
    End Get
    Set(value As Guid)
      SetDataValue("CorrespondenceID", m_CorrespondenceID, value)
    End Set
  End Property

  ''' <summary>
  ''' Returns the stored array itself, so editing its bytes changes this object without
  ''' SetDataValue; the array is Nothing until assigned.
  ''' </summary>
  <DataMember()>
  Public Property Attachment As Byte()
    Get
      Return m_Attachment
    End Get
    Set(value As Byte())
      SetDataValue("Attachment", m_Attachment, value)
    End Set
  End Property

  <DataMember()>
  Public Property AttachmentName As String
    Get
      Return m_AttachmentName
    End Get
    Set(value As String)
      SetDataValue("AttachmentName", m_AttachmentName, value)
    End Set
  End Property

  <DataMember()> _
  Public Property AttachmentType As Integer
    Get
      Return m_AttachmentType
    End Get
    Set(value As Integer)
      SetDataValue("AttachmentType", m_AttachmentType, value)
    End Set
  End Property
#End Region

End Class
