''' <summary>
''' Holds a document template's key, names, modified date, type code and archive flag, each in a
''' private field behind a plain get/set property. ILKRowBaseModel callers reach the row through
''' Archive and through ID, which reads the DocumentTemplate key on each call.
''' </summary>
Public Class LKDocumentTemplateModel
   Inherits Xperios.Core.BaseModel
   Implements ILKRowBaseModel


   Private _DocumentTemplate As Guid
   ''' <summary>
   ''' Stored key of the template; ID returns this value, so assigning here also changes the row's
   ''' ID.
   ''' </summary>
   Public Property DocumentTemplate() As Guid
      Get
         Return _DocumentTemplate
      End Get
      Set(value As Guid)
         _DocumentTemplate = value
      End Set
   End Property

   Private _DocumentTemplateVariationName As String
   Public Property DocumentTemplateVariationName() As String
      Get
         Return _DocumentTemplateVariationName
      End Get
      Set(value As String)
         _DocumentTemplateVariationName = value
      End Set
   End Property

   Private _DocumentTemplateName As String
   Public Property DocumentTemplateName() As String
      Get
         Return _DocumentTemplateName
      End Get
      Set(value As String)
         _DocumentTemplateName = value
      End Set
   End Property

   Private _DocumentTemplateDateModified As Date
   Public Property DocumentTemplateDateModified() As Date
      Get
         Return _DocumentTemplateDateModified
      End Get
      Set(value As Date)
         _DocumentTemplateDateModified = value
      End Set
   End Property

   Private _DocumentTemplateType As Integer
   ''' <summary>
   ''' Stored as a plain Integer with no range check; any value a caller sets comes back unchanged.
   ''' </summary>
   Public Property DocumentTemplateType() As Integer
      Get
         Return _DocumentTemplateType
      End Get
      Set(value As Integer)
         _DocumentTemplateType = value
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

   ''' <summary>
   ''' Read-only and kept in no field of its own. For example, once DocumentTemplate is set to a new
   ''' Guid, ID returns that same Guid.
   ''' </summary>
   Public ReadOnly Property ID() As Guid Implements ILKRowBaseModel.ID
      Get
         Return DocumentTemplate
      End Get
   End Property

End Class
