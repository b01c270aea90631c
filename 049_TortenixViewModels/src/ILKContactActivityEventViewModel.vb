' Declares a view model for one event recorded against a contact activity item. It holds the event
' type, time, email, extra information, IP address and device, keyed to the item by a required
' Guid.
Imports Tortenix.Models
Imports Tortenix.Core.ViewModels
Public Interface ILKContactActivityEventViewModel
  Inherits ILKBaseViewModel

#Region " proxied properties "
  Property LKContactActivityEventModel As LKContactActivityEventModel

  ReadOnly Property EventType As String
  ReadOnly Property EventDateTime As Date
  ReadOnly Property Email As String
  ReadOnly Property AdditionalInfo As String
  ReadOnly Property IPAddress As String
  ReadOnly Property DeviceType As String
  ReadOnly Property ContactActivityItem As Guid
#End Region
End Interface
