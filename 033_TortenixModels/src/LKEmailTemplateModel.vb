''' <summary>
''' Holds one email template row with HTML and plain-text bodies, and exposes its EmailTemplate Guid
''' as the ID that ILKRowBaseModel requires.
''' </summary>
Public Class LKEmailTemplateModel
  Inherits Tortenix.Xperios.Core.BaseModel
  Implements ILKRowBaseModel

  Public Property EmailTemplate() As Guid
  Public Property EmailTemplateDsc() As String
  Public Property EmailTemplateHTML() As String
  Public Property EmailTemplatePlain() As String
  Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

  Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
    Get
      Return EmailTemplate
    End Get
  End Property
End Class
