' Serializable prospectus-venue link with key, Prospectus and VenueID; unlike
' LKProspectusVenueModel, it carries no Archive flag.
Imports System.Runtime.Serialization

Public Class syncProspectusVenueModel
	Inherits Tortenix.Xperios.Core.BaseModel
	<DataMember()>
	Public Property ProspectusVenue As Guid
	<DataMember()>
	Public Property Prospectus As Guid
	<DataMember()>
	Public Property VenueID As Guid
End Class
