' Gives a read-only view of one hire assignment linking a resource to a hire. It carries the pupil
' and debtor names, communication-block flags and the resource descriptions, and only the model
' can be set.
Imports Tortenix.Xperios.Models

Public Interface ILKHireAssignmentViewModel
	Inherits ILKBaseViewModel

	Overloads Property LKHireAssignmentModel As LKHireAssignmentModel


	''' <summary>
	''' All four milestone dates are nullable, so any stage can be unset; the types impose no order
	''' between them.
	''' </summary>
	ReadOnly Property DateAssigned As Date?
	ReadOnly Property DateProvided As Date?
	ReadOnly Property DateReturnDue As Date?
	ReadOnly Property DateReturned As Date?
	''' <summary>
	''' PupilID is optional, while HireID and ResourceID are non-nullable Guids and always hold some
	''' value.
	''' </summary>
	ReadOnly Property PupilID As Guid?
	ReadOnly Property HireID As Guid
	ReadOnly Property ResourceID As Guid
	ReadOnly Property FirstName As String
	ReadOnly Property LastName As String
	ReadOnly Property BlockAllCommunication As Boolean
	ReadOnly Property Individual As Boolean
	ReadOnly Property DebtorFirstName As String
	ReadOnly Property DebtorLastName As String
	ReadOnly Property DebtorContactName As String
	ReadOnly Property DebtorBlockAllCommunication As Boolean
	ReadOnly Property ResourceDsc As String
	ReadOnly Property RefID As String
	ReadOnly Property ResourceGroupDsc As String
	ReadOnly Property ResourceCategoryType As String

End Interface
