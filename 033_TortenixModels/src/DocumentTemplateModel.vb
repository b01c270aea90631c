' Represents a document template record card that owns a list of its versions. The constructor
' clears Archive and creates an empty version list, so AddDocumentTemplateVersion can append
' straight away. That method stamps each new version with this template's key and hands it back
' for the caller to fill in. The base overrides report the variation name as the description, the
' table name, and the template key as the record ID.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization


Public Class DocumentTemplateModel

	Inherits Tortenix.Xperios.Core.RecordCardBaseModel


	'*****************************************************************************
	'
	' Data Member
	'
	'*****************************************************************************

	<DataMember()>
	Public Property DocumentTemplate As Guid = Guid.NewGuid
	<DataMember()>
	Public Property DocumentTemplateVariationName As String = ""
	<DataMember()>
	Public Property DocumentTemplateName As String = ""
	<DataMember()>
	Public Property DocumentTemplateDateModified As DateTime = DateTime.Now
	<DataMember()>
	Public Property DocumentTemplateType As Integer = 0
	<DataMember()>
	Public Property DocumentTemplateVersionModels As List(Of DocumentTemplateVersionModel)


	Public Sub New()
		Archive = False
		DocumentTemplateVersionModels = New List(Of DocumentTemplateVersionModel)
	End Sub

	Public Function AddDocumentTemplateVersion() As DocumentTemplateVersionModel

		Dim versions = New DocumentTemplateVersionModel

		' The key is copied when this is called. If DocumentTemplate changes later, versions added
		' earlier still carry the old key.
		versions.DocumentTemplate = DocumentTemplate

		DocumentTemplateVersionModels.Add(versions)

		Return versions

	End Function

	Public Overrides ReadOnly Property RecordTypeDsc As String
		Get
			' Uses the variation name, not DocumentTemplateName, as the record's description.
			Return DocumentTemplateVariationName
		End Get
	End Property

	Public Overrides ReadOnly Property RecordTypeTable As String
		Get
			Return "tblDocumentTemplate"
		End Get
	End Property

	Public Overrides ReadOnly Property RecordUniqueID As Guid
		Get
			Return DocumentTemplate
		End Get
	End Property

End Class
