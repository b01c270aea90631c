' Holds one version of a document template as a list item: its own fresh key, the parent template
' key, a version number and a modified time. It also carries the template image bytes, with flags
' for the image's modified, read and reading state. The parent key stays empty until set, as
' DocumentTemplateModel.AddDocumentTemplateVersion does.
Imports Newtonsoft.Json
Imports System.Runtime.Serialization


Public Class DocumentTemplateVersionModel

	Inherits Tortenix.Xperios.Core.ListBaseModel


	'*****************************************************************************
	'
	' Data Members
	'
	'*****************************************************************************

	<DataMember()>
	Public Property DocumentTemplateVersion As Guid = Guid.NewGuid
	<DataMember()>
	Public Property DocumentTemplate As Guid = Guid.Empty
	<DataMember()>
	Public Property DocumentTemplateVersionNo As Integer = 0
	<DataMember()>
	Public Property DocumentTemplateVersionDateModified As DateTime = DateTime.Now
	''' <summary>
	''' Starts as an empty array rather than Nothing, so length checks work before any image is
	''' loaded.
	''' </summary>
	<DataMember()>
	Public Property DocumentTemplateImage As Byte() = New Byte() {}
	<DataMember()>
	Public Property DocumentTemplateImage_Modified As Boolean = False
	<DataMember()>
	Public Property DocumentTemplateImage_Read As Boolean = False
	<DataMember()>
	Public Property DocumentTemplateImage_Reading As Boolean = False


End Class
