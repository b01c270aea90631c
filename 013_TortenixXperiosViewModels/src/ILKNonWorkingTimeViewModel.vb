' Exposes a span of non-working time over a settable LKNonWorkingTimeModel. AcademicYear, FromDate
' and ToDate are required, while ContactID, ServiceType and LeaveType are optional.
' ILKLeaveRequestViewModel points to it through its NonWorkingTime Guid.
Imports Tortenix.Xperios.Models

''' <summary>
''' Interface for the Non-Working Time View Model
''' </summary>
Public Interface ILKNonWorkingTimeViewModel
    Inherits ILKBaseViewModel

    Property LKNonWorkingTimeModel As LKNonWorkingTimeModel

    ReadOnly Property ContactID As Guid?

    ReadOnly Property ServiceType As Guid?

    ReadOnly Property AcademicYear As Guid

    ReadOnly Property FromDate As Date

    ReadOnly Property ToDate As Date

    ReadOnly Property LeaveType As Guid?

    ReadOnly Property Description As String

    ReadOnly Property Approved As Boolean

End Interface
