' Carries a template version's key, parent template key, version number, modified date and image
' bytes, each behind a property marked DataMember from System.Runtime.Serialization. It matches
' LKDocumentTemplateVersionModel without its Archive flag or ID.
Imports System.Runtime.Serialization

Public Class syncDocumentTemplateVersionModel
   Inherits Xperios.Core.BaseModel


   Private _DocumentTemplateVersion As Guid
   <DataMember()> _
   Public Property DocumentTemplateVersion() As Guid
      Get
         Return _DocumentTemplateVersion
      End Get
      Set(value As Guid)
         _DocumentTemplateVersion = value
      End Set
   End Property

   Private _DocumentTemplate As Guid
   <DataMember()> _
   Public Property DocumentTemplate() As Guid
      Get
         Return _DocumentTemplate
      End Get
      Set(value As Guid)
         _DocumentTemplate = value
      End Set
   End Property

   Private _DocumentTemplateVersionNo As Integer
   <DataMember()> _
   Public Property DocumentTemplateVersionNo() As Integer
      Get
         Return _DocumentTemplateVersionNo
      End Get
      Set(value As Integer)
         _DocumentTemplateVersionNo = value
      End Set
   End Property

   Private _DocumentTemplateVersionDateModified As Date
   <DataMember()> _
   Public Property DocumentTemplateVersionDateModified() As Date
      Get
         Return _DocumentTemplateVersionDateModified
      End Get
      Set(value As Date)
         _DocumentTemplateVersionDateModified = value
      End Set
   End Property

   ''' <summary>
   ''' The byte array is held by reference: the getter hands out the stored array and the setter
   ''' keeps the caller's one, so both sides share the same bytes after an assignment.
   ''' </summary>
   Private _DocumentTemplateImage As Byte()
   <DataMember()> _
   Public Property DocumentTemplateImage() As Byte()
      Get
         Return _DocumentTemplateImage
      End Get
      Set(value As Byte())
         _DocumentTemplateImage = value
      End Set
   End Property

End Class
