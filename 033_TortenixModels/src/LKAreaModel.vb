' Holds one area row, a key with its description and archive flag; ILKRowBaseModel reads Area as
' ID.
Imports System
Imports Tortenix.Core

Public Class LKAreaModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"

	Public Property Area As Guid
	Public Property AreaDsc As String
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#Region "ILKRowModel"
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return Area
		End Get
	End Property
#End Region

#End Region

End Class
