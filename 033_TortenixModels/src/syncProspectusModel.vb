' Serializable counterpart of LKProspectusModel carrying the same five fields as DataMember
' properties, without the ILKRowBaseModel ID.
Imports System.Runtime.Serialization

Public Class syncProspectusModel
	Inherits Tortenix.Xperios.Core.BaseModel
	<DataMember()>
	Public Property Prospectus As Guid
	<DataMember()>
	Public Property ProspectusDsc As String
	<DataMember()>
	Public Property ServiceType As Guid
	<DataMember()>
	Public Property Publish As Boolean
	<DataMember()>
	Public Property Archive As Boolean
End Class
