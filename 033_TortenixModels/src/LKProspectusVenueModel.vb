''' <summary>
''' Row model pairing a Prospectus Guid with a VenueID; ID returns ProspectusVenue, so
''' ILKRowBaseModel code sees its key.
''' </summary>
Public Class LKProspectusVenueModel
	Inherits Tortenix.Xperios.Core.BaseModel
	Implements ILKRowBaseModel
	Public Property ProspectusVenue As Guid

	Public Property Prospectus As Guid
	Public Property VenueID As Guid
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return ProspectusVenue
		End Get
	End Property
End Class
