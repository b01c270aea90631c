''' <summary>
''' Holds one contact activity attachment row as a serializable model with its Guid key, raw bytes,
''' descriptive strings and the Guid of its parent activity. ID and Archive come through
''' ILKRowBaseModel, so code that works on that interface can handle it like the other row models.
''' </summary>
Public Class LKContactActivityAttachmentModel
  Inherits Tortenix.Xperios.Core.BaseModel
  Implements Tortenix.Xperios.Core.ILKRowBaseModel

#Region "Properties"

  <System.Runtime.Serialization.DataMember()>
  Public Property ContactActivityAttachment As Guid

  <System.Runtime.Serialization.DataMember()>
  Public Property AttachmentName As String

  ''' <summary>
  ''' The getter returns the stored array itself, not a copy, so a caller that changes its bytes
  ''' changes this model.
  ''' </summary>
  <System.Runtime.Serialization.DataMember()>
  Public Property Attachment As Byte()

  <System.Runtime.Serialization.DataMember()>
  Public Property ContactActivity As Guid

  <System.Runtime.Serialization.DataMember()>
  Public Property Disposition As String

  <System.Runtime.Serialization.DataMember()>
  Public Property AttachmentType As String

  Public Property Archive As Boolean Implements Tortenix.Xperios.Core.ILKRowBaseModel.Archive

  ''' <summary>
  ''' This is a read-only alias of ContactActivityAttachment, so changing ID means setting that key.
  ''' </summary>
  Public ReadOnly Property ID As Guid Implements Tortenix.Xperios.Core.ILKRowBaseModel.ID
    Get
      Return ContactActivityAttachment
    End Get
  End Property

#End Region

#Region "Constructor"

  Sub New()
    MyBase.New
  End Sub

#End Region

End Class
