' A serializable lookup row for a register key, holding its description, its character, a Present
' flag, a colour name alongside a hex colour value, and an archive flag. It has no logic and only
' carries values between layers.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable(), DataContract()>
Public Class dtoRegisterKeyLookup
	Inherits DataObjectLookupRowBase

	<DataMember()> Public Overrides Property ID As Guid?
	<DataMember(), DisplayName("Register Key Description")> Public Property RegisterKeyDsc As String
	<DataMember(), DisplayName("Register Key Character")> Public Property RegisterKeyChar As String
	<DataMember()> Public Property Present As Boolean
	<DataMember(), DisplayName("Colour")> Public Property Colour As String
	<DataMember(), DisplayName("Colour Hex")> Public Property ColourHex As String
	<DataMember()> Public Property Archive As Boolean
End Class
