' A serializable lookup row carrying just a pupil's ID and display name, with ID overriding the
' base row's.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable(), DataContract()>
Public Class dtoPupilLookup1
	Inherits DataObjectLookupRowBase

	<DataMember()> Public Overrides Property ID As Guid?
	<DataMember(), DisplayName("Pupil Name")> Public Property PupilName As String

End Class
