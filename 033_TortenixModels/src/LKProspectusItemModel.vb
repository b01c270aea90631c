''' <summary>
''' Row model for a prospectus item under a Prospectus Guid, with form and teacher Guids that are
''' Nothing when unset; ID returns ProspectusItem, so ILKRowBaseModel callers read the key and
''' Archive flag the same way for every row type.
''' </summary>
Public Class LKProspectusItemModel
	Inherits Tortenix.Xperios.Core.BaseModel
	Implements ILKRowBaseModel
	Public Property ProspectusItem As Guid

	Public Property Prospectus As Guid
	Public Property StartDateOption As Byte
	Public Property HireAvailable As Boolean
	Public Property AdditionalInformationForm As Guid?
	Public Property InstrumentInformationForm As Guid?
	Public Property RequestCurrentLevel As Boolean
	Public Property TeacherID As Guid?
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return ProspectusItem
		End Get
	End Property
End Class
