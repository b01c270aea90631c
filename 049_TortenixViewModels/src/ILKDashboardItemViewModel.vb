Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The DashboardItem interface for the associated view model.
''' </summary>
Public Interface ILKDashboardItemViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKDashboardItemModel As LKDashboardItemModel

	''' <summary>
	''' Gets the DashBoardItemDsc value
	''' </summary>
	ReadOnly Property DashBoardItemDsc As String

	''' <summary>
	''' Gets the QueryID value
	''' </summary>
	ReadOnly Property QueryID As Guid

	''' <summary>
	''' Gets the XAxisOperator value
	''' </summary>
	ReadOnly Property XAxisOperator As Integer

	''' <summary>
	''' Gets the XAxisColumn value
	''' </summary>
	ReadOnly Property XAxisColumn As String

	''' <summary>
	''' Gets the YAxisOperator value
	''' </summary>
	ReadOnly Property YAxisOperator As Integer

	''' <summary>
	''' Gets the YAxisColumn value
	''' </summary>
	ReadOnly Property YAxisColumn As String

End Interface
