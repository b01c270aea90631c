' Exposes leave-request information over a settable LKLeaveRequestInfoModel, with short and full
' text plus seven ApplyTo flags.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the LeaveRequestInfo View Model
''' </summary>
Public Interface ILKLeaveRequestInfoViewModel
    Inherits ILKBaseViewModel

    Property LKLeaveRequestInfoModel As LKLeaveRequestInfoModel

    ReadOnly Property LeaveRequestInfoDsc As String

    ReadOnly Property LeaveRequestInfoFull As String

    ''' <summary>
    ''' These flags match ILKLeaveReasonViewModel one for one, and the two lists must be kept in
    ''' step.
    ''' </summary>
    ReadOnly Property ApplyToTuition As Boolean

    ReadOnly Property ApplyToGroupMemberships As Boolean

    ReadOnly Property ApplyToHires As Boolean

    ReadOnly Property ApplyToEvents As Boolean

    ReadOnly Property ApplyToAuditions As Boolean

    ReadOnly Property ApplyToExams As Boolean
    ReadOnly Property ApplyToStudies As Boolean

End Interface
