' Lookup row for a pay scale, with a flag for hourly rates.
Imports Tortenix.Core

Public Class LKPayScaleModel
	Inherits BaseModel
	Implements ILKRowBaseModel

	Public Property PayScale() As Guid

	Public Property PayScaleDsc() As String

	Public Property IsHourlyRate() As Boolean

	Public Property Archive() As Boolean Implements ILKRowBaseModel.Archive

	''' <summary>
	''' ID returns PayScale, which gives the interface its key.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return PayScale
		End Get
	End Property

End Class
