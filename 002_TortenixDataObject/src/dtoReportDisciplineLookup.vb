' A lookup row for a report discipline: an overridden ID, its description, and an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable(), DataContract()>
Public Class dtoReportDisciplineLookup
	Inherits DataObjectLookupRowBase

	<DataMember()> Public Overrides Property ID As Guid?
	<DataMember(), DisplayName("Discipline Description")> Public Property DisciplineDsc As String
	<DataMember()> Public Property Archive As Boolean

End Class
