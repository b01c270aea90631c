''' <summary>
''' Row model holding Title, DescriptionDetail and PriceDetail text for one Language Guid and one
''' ProspectusItem Guid; ID returns ProspectusItemLanguage to satisfy ILKRowBaseModel, alongside the
''' Archive flag.
''' </summary>
Public Class LKProspectusItemLanguageModel
	Inherits Tortenix.Xperios.Core.BaseModel
	Implements ILKRowBaseModel
	Public Property ProspectusItemLanguage As Guid

	Public Property ProspectusItem As Guid
	Public Property [Language] As Guid
	Public Property Title As String
	Public Property DescriptionDetail As String
	Public Property PriceDetail As String
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return ProspectusItemLanguage
		End Get
	End Property
End Class
