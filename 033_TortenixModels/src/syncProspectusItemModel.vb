' Serializable counterpart of LKProspectusItemModel with the same fields, each marked DataMember,
' but without ILKRowBaseModel or an ID property, so Archive here is a plain flag.
Imports System.Runtime.Serialization

Public Class syncProspectusItemModel
	Inherits Tortenix.Xperios.Core.BaseModel
	<DataMember()>
	Public Property ProspectusItem As Guid
	<DataMember()>
	Public Property Prospectus As Guid
	<DataMember()>
	Public Property StartDateOption As Byte
	<DataMember()>
	Public Property HireAvailable As Boolean
	<DataMember()>
	Public Property AdditionalInformationForm As Guid?
	<DataMember()>
	Public Property InstrumentInformationForm As Guid?
	<DataMember()>
	Public Property RequestCurrentLevel As Boolean
	<DataMember()>
	Public Property TeacherID As Guid?
	<DataMember()>
	Public Property Archive As Boolean
End Class
