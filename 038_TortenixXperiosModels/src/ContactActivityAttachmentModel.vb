Imports Tortenix.Xperios.Core
Imports System.Runtime.Serialization

Public Class ContactActivityAttachmentModel
  Inherits ListBaseModel

#Region "table members"
''' <summary>
''' NewGuid gives each new attachment its own key unless one is assigned.
''' </summary>
Private _ContactActivityAttachment As System.Guid = System.Guid.NewGuid
  <DataMember()>
  Public Property ContactActivityAttachment() As System.Guid
    Get
      Return Me._ContactActivityAttachment
    End Get
    Set(value As System.Guid)
      Me._ContactActivityAttachment = value
    End Set
  End Property

  Private _AttachmentName As String = ""
  <DataMember()>
  Public Property AttachmentName() As String
    Get
      Return Me._AttachmentName
    End Get
    Set(value As String)
      Me._AttachmentName = value
    End Set
  End Property

  ''' <summary>
  ''' This stays Nothing until file content is loaded. Callers must handle Nothing as well as an
  ''' empty array.
  ''' </summary>
  Private _Attachment As Byte() = Nothing
  <DataMember()>
  Public Property Attachment() As Byte()
    Get
      Return Me._Attachment
    End Get
    Set(value As Byte())
      Me._Attachment = value
    End Set
  End Property
  ' Load state of the attachment bytes that the V5 view models read on demand: _Read once
  ' loaded, _Reading while a load runs, _Modified once edited. Client-side only.
  Public Property Attachment_Modified As Boolean = False
  Public Property Attachment_Read As Boolean = False
  Public Property Attachment_Reading As Boolean = False

  ''' <summary>
  ''' This defaults to Guid.Empty, so the attachment belongs to no activity until the caller sets
  ''' it.
  ''' </summary>
  Private _ContactActivity As System.Guid = System.Guid.Empty
  <DataMember()>
  Public Property ContactActivity() As System.Guid
    Get
      Return Me._ContactActivity
    End Get
    Set(value As System.Guid)
      Me._ContactActivity = value
    End Set
  End Property

  ''' <summary>
  ''' The default "A" equals DispositionEnum.Attachment. Any other string is accepted without a
  ''' check.
  ''' </summary>
  Private _Disposition As String = "A"
  <DataMember()>
  Public Property Disposition() As String
    Get
      Return Me._Disposition
    End Get
    Set(value As String)
      Me._Disposition = value
    End Set
  End Property

  Private _AttachmentType As String = ""
  <DataMember()>
  Public Property AttachmentType() As String
    Get
      Return Me._AttachmentType
    End Get
    Set(value As String)
      Me._AttachmentType = value
    End Set
  End Property
#End Region

#Region "Local Enumerations"
  ''' <summary>
  ''' The codes are String constants rather than an Enum, so Disposition holds the one-letter code
  ''' itself.
  ''' </summary>
  Public Class DispositionEnum
    Public Const Attachment As String = "A"
    Public Const Unline As String = "I"
  End Class

#End Region

#Region "Local fields"
  ''' <summary>
  ''' This field has no DataMember attribute, unlike the table members above.
  ''' </summary>
  Private _NewAttachmentFullFileName As String
  ''' <summary>
  '''  This property allows us to communicate the full file name of a new attachment between the PW layer and the Core.  
  '''  When ACtivities are posted this property is populated. If the property is populated, the system - using the BufferStream - will
  '''  read that file from disk and save into the Attachment field.  The name of the attachment will be provided using the property: AttachmentName.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property NewAttachmentFullFileName() As String
    Get
      Return _NewAttachmentFullFileName
    End Get
    Set(ByVal value As String)
      _NewAttachmentFullFileName = value
    End Set
  End Property
#End Region
End Class
