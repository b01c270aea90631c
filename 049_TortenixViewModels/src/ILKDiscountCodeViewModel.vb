Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The DiscountCode interface for the associated view model.
''' </summary>
Public Interface ILKDiscountCodeViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDiscountCodeModel As LKDiscountCodeModel

	''' <summary>
	''' Gets the DiscountCode value
	''' </summary>
	ReadOnly Property DiscountCode As String

	''' <summary>
	''' Gets the DiscountCodeDsc value
	''' </summary>
	ReadOnly Property DiscountCodeDsc As String

	''' <summary>
	''' Gets the DiscountCodeType value
	''' </summary>
	ReadOnly Property DiscountCodeType As String

	''' <summary>
	''' Gets the DiscountCodeValue value
	''' </summary>
	ReadOnly Property DiscountCodeValue As Decimal

	''' <summary>
	''' Gets the NoOfUses value
	''' </summary>
	ReadOnly Property NoOfUses As Integer

	''' <summary>
	''' Gets the NoUsed value
	''' </summary>
	ReadOnly Property NoUsed As Integer

	''' <summary>
	''' Gets the Email value
	''' </summary>
	ReadOnly Property Email As String

	''' <summary>
	''' Gets the ServiceType value
	''' </summary>
	ReadOnly Property ServiceType As Guid?

	''' <summary>
	''' Gets the ActivitySection value
	''' </summary>
	ReadOnly Property ActivitySection As Guid?

	''' <summary>
	''' Gets the ActivityLevel value
	''' </summary>
	ReadOnly Property ActivityLevel As Guid?

	''' <summary>
	''' Gets the Audition value
	''' </summary>
	ReadOnly Property Audition As Guid?

	''' <summary>
	''' Gets the ExamSession value
	''' </summary>
	ReadOnly Property ExamSession As Guid?

	''' <summary>
	''' Gets the EventID value
	''' </summary>
	ReadOnly Property EventID As Guid?

End Interface
