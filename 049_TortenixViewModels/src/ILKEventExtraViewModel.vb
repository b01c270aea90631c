Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The EventExtra interface for the associated view model.
''' </summary>
Public Interface ILKEventExtraViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKEventExtraModel As LKEventExtraModel

	''' <summary>
	''' Gets the EventExtraDsc value
	''' </summary>
	ReadOnly Property EventExtraDsc As String

	''' <summary>
	''' Gets the EventExtraInfo value
	''' </summary>
	ReadOnly Property EventExtraInfo As String

	''' <summary>
	''' Gets the EventID value
	''' </summary>
	ReadOnly Property EventID As Guid

	''' <summary>
	''' Gets the EventExtraTags value
	''' </summary>
	ReadOnly Property EventExtraTags As String

	''' <summary>
	''' Gets the EventExtraFee value
	''' </summary>
	ReadOnly Property EventExtraFee As Decimal

	''' <summary>
	''' Gets the LedgerCode value
	''' </summary>
	ReadOnly Property LedgerCode As Guid

	''' <summary>
	''' Gets the VATCode value
	''' </summary>
	ReadOnly Property VATCode As Guid?

	''' <summary>
	''' Gets the SelectionGroup value
	''' </summary>
	ReadOnly Property SelectionGroup As Integer

	''' <summary>
	''' Gets the Capacity value
	''' </summary>
	ReadOnly Property Capacity As Integer

	''' <summary>
	''' Gets the Position value
	''' </summary>
	ReadOnly Property Position As Integer

End Interface
