' Lookup row for a form, carrying its description and CSS text; ID returns the TortenixForm key to
' ILKRowBaseModel consumers.
Imports Tortenix.Core

Public Class LKTortenixFormModel
	Inherits BaseModel
	Implements ILKRowBaseModel

	Public Property TortenixForm() As Guid

	Public Property TortenixFormDsc() As String

	Public Property TortenixFormCSS() As String

	Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return TortenixForm
		End Get
	End Property

End Class
