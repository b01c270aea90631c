' Exposes a leave type over a settable LKLeaveTypeModel, holding text, a ColourHex string, an Icon
' string and two Boolean settings.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the LeaveType View Model
''' </summary>
Public Interface ILKLeaveTypeViewModel
    Inherits ILKBaseViewModel

    Property LKLeaveTypeModel As LKLeaveTypeModel

    ReadOnly Property LeaveTypeDsc As String

    ReadOnly Property ColourHex As String

    ReadOnly Property Icon As String

    ReadOnly Property TakeFromAllowance As Boolean

    ReadOnly Property NeedsApproval As Boolean

End Interface
