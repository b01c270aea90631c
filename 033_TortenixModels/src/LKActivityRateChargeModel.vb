' Holds one activity rate charge row as plain properties. ILKRowBaseModel reads ActivityRateCharge
' as ID, and Archive implements the interface flag directly.
Imports System
Imports Tortenix.Core

Public Class LKActivityRateChargeModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"

	Public Property ActivityRateCharge As Guid
	Public Property ActivityRate As Guid
	Public Property AcademicYear As Guid
	Public Property Charge As Decimal
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive


#Region "ILKRowModel"
	''' <summary>
	''' Read-only alias with no storage of its own, so ID always equals ActivityRateCharge.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return ActivityRateCharge
		End Get
	End Property
#End Region

#End Region

End Class
