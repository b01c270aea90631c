' Exposes a leave reason over a settable LKLeaveReasonModel with seven ApplyTo flags.
' ILKLeaveRequestInfoViewModel carries the same seven, so a new area needs a flag on both.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the LeaveReason View Model
''' </summary>
Public Interface ILKLeaveReasonViewModel
    Inherits ILKBaseViewModel

    Property LKLeaveReasonModel As LKLeaveReasonModel

    ReadOnly Property LeaveReasonDsc As String

    ReadOnly Property ApplyToTuition As Boolean

    ReadOnly Property ApplyToGroupMemberships As Boolean

    ReadOnly Property ApplyToHires As Boolean

    ReadOnly Property ApplyToEvents As Boolean

    ReadOnly Property ApplyToAuditions As Boolean

    ReadOnly Property ApplyToExams As Boolean
    ReadOnly Property ApplyToStudies As Boolean
End Interface
