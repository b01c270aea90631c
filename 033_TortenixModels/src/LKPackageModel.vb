' Lookup row for a package, holding Guid references to a debtor, a pupil and an academic year.
Imports Tortenix.Core

Public Class LKPackageModel
	Inherits BaseModel
	Implements ILKRowBaseModel

	Public Property Package() As Guid

	Public Property PackageDsc() As String

	Public Property Debtor() As Guid

	Public Property PupilID() As Guid

	Public Property AcademicYear() As Guid

	Public Property InvoiceTransID() As Guid?

	Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

	''' <summary>
	''' ID returns Package, so the interface key and the package key are the same value.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return Package
		End Get
	End Property

End Class
