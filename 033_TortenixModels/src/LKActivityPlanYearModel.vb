' Holds one activity plan year row as plain settable properties. Through ILKRowBaseModel it
' exposes ActivityPlanYear as its ID and Archive as its flag, so code written against that
' interface can handle it.
Imports Tortenix.Core

Public Class LKActivityPlanYearModel
	Inherits BaseModel
	Implements ILKRowBaseModel

#Region "Properties"

	Public Property ActivityPlanYear As Guid
	Public Property ActivityPlan As Guid
	Public Property AcademicYear As Guid
	''' <summary>
	''' Nullable, unlike the other Guid keys here, so a row may hold no rate; ConfirmedDate is
	''' optional in the same way.
	''' </summary>
	Public Property ActivityRate As Guid?
	Public Property Frequency As String
	Public Property Discount As Decimal
	Public Property OrderNo As String
	Public Property Status As String
	Public Property ConfirmedDate As Date?
	Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

#Region "ILKRowModel"
	''' <summary>
	''' Has no setter; it reads ActivityPlanYear, so assigning that key also changes ID.
	''' </summary>
	Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
		Get
			Return ActivityPlanYear
		End Get
	End Property
#End Region

#End Region

End Class
