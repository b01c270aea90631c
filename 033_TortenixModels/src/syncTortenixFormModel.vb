' Transfer shape of a form, sending its description, CSS text and Archive flag as data contract
' members.
Imports Tortenix.Core

Public Class syncTortenixFormModel
	Inherits BaseModel

	<Runtime.Serialization.DataMember()>
	Public Property TortenixForm() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property TortenixFormDsc() As String

	<Runtime.Serialization.DataMember()>
	Public Property TortenixFormCSS() As String

	<Runtime.Serialization.DataMember()>
	Public Property Archive() As Boolean

End Class
