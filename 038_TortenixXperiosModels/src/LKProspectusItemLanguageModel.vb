' Holds one language-specific title and detail text for a prospectus item, linking the item and
' the language by Guid. ILKRowBaseModel reads the row's own ProspectusItemLanguage key as ID.
Imports System
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKProspectusItemLanguageModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties with Integrated Browsable Attributes"
	<DataMember>
	Public Property ProspectusItemLanguage As Guid

	<DataMember>
	Public Property ProspectusItem As Guid

	<DataMember>
	Public Property Language As Guid

	<DataMember>
	Public Property Title As String

	<DataMember>
	Public Property DescriptionDetail As String

	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	''' <summary>
	''' Read-only alias of ProspectusItemLanguage.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return Me.ProspectusItemLanguage
		End Get
	End Property

#End Region

End Class
