' Carries the same email template fields as LKEmailTemplateModel, each marked DataMember, but has
' no ID property and does not implement ILKRowBaseModel.
Imports System.Runtime.Serialization
Imports Newtonsoft.Json

Public Class syncEmailTemplateModel
  Inherits Tortenix.Xperios.Core.BaseModel

  <DataMember()> Public Property EmailTemplate() As Guid
  <DataMember()> Public Property EmailTemplateDsc() As String
  <DataMember()> Public Property EmailTemplateHTML() As String
  <DataMember()> Public Property EmailTemplatePlain() As String
  <DataMember()> Public Property Archive() As Boolean

End Class
