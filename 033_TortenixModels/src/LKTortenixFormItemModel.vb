' Lookup row for one item on a form, linked to its parent form by the TortenixForm Guid; ID
' returns the item's own key.
Imports Tortenix.Core

Public Class LKTortenixFormItemModel
	Inherits BaseModel
	Implements ILKRowBaseModel

	Public Property TortenixFormItem() As Guid

	Public Property TortenixForm() As Guid

	Public Property TortenixFormItemType() As Byte

	''' <summary>
	''' As a Byte, the position cannot exceed 255.
	''' </summary>
	Public Property SequenceNo() As Byte

	Public Property Label() As String

	Public Property SubLabel() As String

	Public Property MinValue() As Integer

	Public Property MaxValue() As Integer

	''' <summary>
	''' Stored only as text; nothing in this class applies it.
	''' </summary>
	Public Property ValidRegex() As String

	Public Property ValidFormula() As String

	Public Property MaxChar() As Integer

	Public Property MinChar() As Integer

	Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return TortenixFormItem
		End Get
	End Property

End Class
