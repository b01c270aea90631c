' A repairer lookup row holding only an ID, a contact name and an archive flag.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable(), DataContract()>
Public Class dtoRepairerLookup
	Inherits DataObjectLookupRowBase

	<DataMember()> Public Overrides Property ID As Guid?
	<DataMember()> Public Property ContactName As String 
	<DataMember()> Public Property Archive As Boolean 

End Class
