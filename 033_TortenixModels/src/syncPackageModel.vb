' Transfer shape of a package, with each property marked as a data contract member so a serializer
' includes it.
Imports Tortenix.Core

Public Class syncPackageModel
	Inherits BaseModel

	<Runtime.Serialization.DataMember()>
	Public Property Package() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property PackageDsc() As String

	<Runtime.Serialization.DataMember()>
	Public Property Debtor() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property PupilID() As Guid

	<Runtime.Serialization.DataMember()>
	Public Property AcademicYear() As Guid

	''' <summary>
	''' Nullable, so it may hold no invoice value.
	''' </summary>
	<Runtime.Serialization.DataMember()>
	Public Property InvoiceTransID() As Guid?

End Class
