''' <summary>
''' Holds one stored version of a document template: its own key, the parent template key, a version
''' number, a modified date, the template image bytes and an archive flag. ILKRowBaseModel callers
''' use Archive and an ID that always reads DocumentTemplateVersion.
''' </summary>
Public Class LKDocumentTemplateVersionModel
   Inherits Xperios.Core.BaseModel
   Implements ILKRowBaseModel

   Private _DocumentTemplateVersion As Guid
   Public Property DocumentTemplateVersion() As Guid
      Get
         Return _DocumentTemplateVersion
      End Get
      Set(value As Guid)
         _DocumentTemplateVersion = value
      End Set
   End Property

   Private _DocumentTemplate As Guid
   ''' <summary>
   ''' Has the same name and Guid type as the key of LKDocumentTemplateModel; nothing in this class
   ''' checks that it matches an existing template.
   ''' </summary>
   Public Property DocumentTemplate() As Guid
      Get
         Return _DocumentTemplate
      End Get
      Set(value As Guid)
         _DocumentTemplate = value
      End Set
   End Property

   Private _DocumentTemplateVersionNo As Integer
   Public Property DocumentTemplateVersionNo() As Integer
      Get
         Return _DocumentTemplateVersionNo
      End Get
      Set(value As Integer)
         _DocumentTemplateVersionNo = value
      End Set
   End Property

   Private _DocumentTemplateVersionDateModified As Date
   Public Property DocumentTemplateVersionDateModified() As Date
      Get
         Return _DocumentTemplateVersionDateModified
      End Get
      Set(value As Date)
         _DocumentTemplateVersionDateModified = value
      End Set
   End Property

   Private _DocumentTemplateImage As Byte()
   ''' <summary>
   ''' The getter returns the stored array itself and the setter keeps the caller's array, so
   ''' changing its bytes afterwards changes this model's image too.
   ''' </summary>
   Public Property DocumentTemplateImage() As Byte()
      Get
         Return _DocumentTemplateImage
      End Get
      Set(value As Byte())
         _DocumentTemplateImage = value
      End Set
   End Property

   Private _Archive As Boolean
   Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive
      Get
         Return _Archive
      End Get
      Set(value As Boolean)
         _Archive = value
      End Set
   End Property

   Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
      Get
         Return DocumentTemplateVersion
      End Get
   End Property

End Class
