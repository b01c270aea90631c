' Holds one activity rate row with three descriptive strings. It implements ILKRowBaseModel by
' returning ActivityRate as ID and by binding Archive to the interface flag.
Imports System
Imports Tortenix.Core

Public Class LKActivityRateModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"

	Public Property ActivityRate As Guid
	Public Property ActivityRateDsc As String
	Public Property ActivityRateType As String
	Public Property ActivityRateChargeBasis As String
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#Region "ILKRowModel"
	''' <summary>
	''' Read-only alias, so ID and ActivityRate can never hold different values.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return ActivityRate
		End Get
	End Property
#End Region

#End Region

End Class
