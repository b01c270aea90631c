' A relationship type lookup row that implements ISortableLookup. ID serves as the interface's
' RecordID, while RecordDsc and Position fill its other members, so the row can be handled through
' that interface along with an archive flag and an online flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable(), DataContract()>
Public Class dtoRelationshipTypeLookup
	Inherits DataObjectLookupRowBase
	Implements ISortableLookup

	Public Overrides Property ID As Guid? Implements ISortableLookup.RecordID
	<DataMember(), DisplayName("Relationship Type Description")> Public Property RecordDsc As String Implements ISortableLookup.RecordDsc
	<DataMember()> Public Property Archive As Boolean
	<DataMember()> Public Property Position As Short Implements ISortableLookup.Position
	<DataMember(), DisplayName("Available Online")> Public Property AvailableOnline As Boolean

End Class
