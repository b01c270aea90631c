Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The ErrorLog interface for the associated view model.
''' </summary>
Public Interface ILKErrorLogViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKErrorLogModel As LKErrorLogModel

	''' <summary>
	''' Gets the ErrorLogDsc value
	''' </summary>
	ReadOnly Property ErrorLogDsc As String

	''' <summary>
	''' Gets the Message value
	''' </summary>
	ReadOnly Property Message As String

	''' <summary>
	''' Gets the StaceTrace value
	''' </summary>
	ReadOnly Property StaceTrace As String

	''' <summary>
	''' Gets the MethodName value
	''' </summary>
	ReadOnly Property MethodName As String

	''' <summary>
	''' Gets the AdditionalInformation value
	''' </summary>
	ReadOnly Property AdditionalInformation As String

	''' <summary>
	''' Gets the DateTimeStamp value
	''' </summary>
	ReadOnly Property DateTimeStamp As DateTime

	''' <summary>
	''' Gets the UserID value
	''' </summary>
	ReadOnly Property UserID As Guid?

	''' <summary>
	''' Gets the FirstName value
	''' </summary>
	ReadOnly Property FirstName As String

	''' <summary>
	''' Gets the LastName value
	''' </summary>
	ReadOnly Property LastName As String

End Interface
