Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The Hire interface for the associated view model.
''' </summary>
Public Interface ILKHireViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKHireModel As LKHireModel

	''' <summary>
	''' Gets the ApplicationDate value
	''' </summary>
	ReadOnly Property ApplicationDate As DateTime

	''' <summary>
	''' Gets the AcceptedDate value
	''' </summary>
	ReadOnly Property AcceptedDate As DateTime?

	''' <summary>
	''' Gets the CancelledDate value
	''' </summary>
	ReadOnly Property CancelledDate As DateTime?

	''' <summary>
	''' Gets the ServiceType value
	''' </summary>
	ReadOnly Property ServiceType As Guid

	''' <summary>
	''' Gets the HireType value
	''' </summary>
	ReadOnly Property HireType As String

	''' <summary>
	''' Gets the HireNotes value
	''' </summary>
	ReadOnly Property HireNotes As String

	''' <summary>
	''' Gets the AdditionalInformationForm value
	''' </summary>
	ReadOnly Property AdditionalInformationForm As Guid?

	''' <summary>
	''' Gets the AdditionalInformationXML value
	''' </summary>
	ReadOnly Property AdditionalInformationXML As String

	''' <summary>
	''' Gets the ResourceGroup value
	''' </summary>
	ReadOnly Property ResourceGroup As Guid

	''' <summary>
	''' Gets the Quantity value
	''' </summary>
	ReadOnly Property Quantity As Integer

	''' <summary>
	''' Gets the Booker value
	''' </summary>
	ReadOnly Property Booker As Guid?

	''' <summary>
	''' Gets the HirerID value
	''' </summary>
	ReadOnly Property HirerID As Guid

	''' <summary>
	''' Gets the PupilID value
	''' </summary>
	ReadOnly Property PupilID As Guid?

	''' <summary>
	''' Gets the ApplyVAT value
	''' </summary>
	ReadOnly Property ApplyVAT As Boolean

	''' <summary>
	''' Gets the ActivityRate value
	''' </summary>
	ReadOnly Property ActivityRate As Guid?

	''' <summary>
	''' Gets the Status value
	''' </summary>
	ReadOnly Property Status As String

	''' <summary>
	''' Gets the Tags value
	''' </summary>
	ReadOnly Property Tags As String

	''' <summary>
	''' Gets the FirstName value
	''' </summary>
	ReadOnly Property FirstName As String

	''' <summary>
	''' Gets the LastName value
	''' </summary>
	ReadOnly Property LastName As String

	''' <summary>
	''' Gets the BlockAllCommunication value
	''' </summary>
	ReadOnly Property BlockAllCommunication As Boolean

	''' <summary>
	''' Gets the ResourceGroupDsc value
	''' </summary>
	ReadOnly Property ResourceGroupDsc As String

End Interface
