' Gives a read-only view of one recorded event on a contact activity item: its type and time,
' email and client details, and the parent item's Guid.
Imports Tortenix.Xperios.Models

Public Interface ILKContactActivityEventViewModel
	Inherits ILKBaseViewModel

	Overloads Property LKContactActivityEventModel As LKContactActivityEventModel


	ReadOnly Property EventType As String
	ReadOnly Property EventDateTime As Date
	ReadOnly Property Email As String
	ReadOnly Property AdditionalInfo As String
	ReadOnly Property IPAddress As String
	ReadOnly Property DeviceType As String
	ReadOnly Property ContactActivityItem As Guid

End Interface
