' Carries a document template's key, variation name, name, modified date, type code and archive
' flag, each in a private field behind a property marked DataMember from
' System.Runtime.Serialization. It mirrors LKDocumentTemplateModel's stored properties but has no
' ID and does not implement ILKRowBaseModel.
Imports System.Runtime.Serialization

Public Class syncDocumentTemplateModel
   Inherits Xperios.Core.BaseModel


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

   Private _DocumentTemplateVariationName As String
   <DataMember()> _
   Public Property DocumentTemplateVariationName() As String
      Get
         Return _DocumentTemplateVariationName
      End Get
      Set(value As String)
         _DocumentTemplateVariationName = value
      End Set
   End Property

   Private _DocumentTemplateName As String
   <DataMember()> _
   Public Property DocumentTemplateName() As String
      Get
         Return _DocumentTemplateName
      End Get
      Set(value As String)
         _DocumentTemplateName = value
      End Set
   End Property

   Private _DocumentTemplateDateModified As Date
   ''' <summary>
   ''' The Date value comes back exactly as set; no time zone conversion happens in this class.
   ''' </summary>
   <DataMember()> _
   Public Property DocumentTemplateDateModified() As Date
      Get
         Return _DocumentTemplateDateModified
      End Get
      Set(value As Date)
         _DocumentTemplateDateModified = value
      End Set
   End Property

   Private _DocumentTemplateType As Integer
   <DataMember()> _
   Public Property DocumentTemplateType() As Integer
      Get
         Return _DocumentTemplateType
      End Get
      Set(value As Integer)
         _DocumentTemplateType = value
      End Set
   End Property

   ''' <summary>
   ''' An ordinary property, not an ILKRowBaseModel implementation. This is the only one of the four
   ''' sync classes here that carries an archive flag.
   ''' </summary>
   Private _Archive As Boolean
   <DataMember()> _
   Public Property Archive() As Boolean
      Get
         Return _Archive
      End Get
      Set(value As Boolean)
         _Archive = value
      End Set
   End Property

End Class
