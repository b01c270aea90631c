' Transfer shape of a pay scale; each property, including Archive, is a data contract member.
Imports Tortenix.Core

Public Class syncPayScaleModel
	Inherits BaseModel

	<Runtime.Serialization.DataMember()>
	Public Property PayScale() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property PayScaleDsc() As String

	<Runtime.Serialization.DataMember()>
	Public Property IsHourlyRate() As Boolean

	<Runtime.Serialization.DataMember()>
	Public Property Archive() As Boolean

End Class
