''' <summary>
''' Row model whose ID returns the Prospectus Guid for ILKRowBaseModel, with a description,
''' ServiceType Guid, Publish flag and Archive flag.
''' </summary>
Public Class LKProspectusModel
	Inherits Tortenix.Xperios.Core.BaseModel
	Implements ILKRowBaseModel
	Public Property Prospectus As Guid

	Public Property ProspectusDsc As String
	Public Property ServiceType As Guid
	Public Property Publish As Boolean
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return Prospectus
		End Get
	End Property
End Class
