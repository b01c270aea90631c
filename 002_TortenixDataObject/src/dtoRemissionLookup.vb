' A serializable lookup row for a remission, holding its description, type, category, a decimal
' value, and online and archive flags. It has no behaviour, and every property is a data contract
' member.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable(), DataContract()>
Public Class dtoRemissionLookup
	Inherits DataObjectLookupRowBase

	<DataMember()> Public Overrides Property ID As Guid?
	<DataMember(), DisplayName("Remission Description")> Public Property RemissionDsc As String
	<DataMember(), DisplayName("Remission Type")> Public Property RemissionType As String
	<DataMember(), DisplayName("Remission Category")> Public Property RemissionCat As String
	<DataMember()> Public Property RemissionValue As Decimal
	<DataMember()> Public Property AvailableOnline As Boolean
	<DataMember()> Public Property Archive As Boolean

End Class
