' Exposes a leave request over a settable LKLeaveRequestModel. It points to a required
' NonWorkingTime Guid, and its response fields are nullable DateTime values.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the LeaveRequest View Model
''' </summary>
Public Interface ILKLeaveRequestViewModel
    Inherits ILKBaseViewModel

    Property LKLeaveRequestModel As LKLeaveRequestModel

    ReadOnly Property NonWorkingTime As Guid

    ReadOnly Property RequestDate As DateTime

    ReadOnly Property Approved As Boolean

    ReadOnly Property ResponseDate As DateTime?

    ReadOnly Property ResponseBy As DateTime?
End Interface
