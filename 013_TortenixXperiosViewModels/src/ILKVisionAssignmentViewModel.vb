' View-model contract over a settable LKVisionAssignmentModel, tying a teacher to a vision period
' and workflow, with optional partner and moderator.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionAssignmentViewModel
    Inherits ILKBaseViewModel


    Property LKVisionAssignmentModel As LKVisionAssignmentModel

    ReadOnly Property VisionPeriod As Guid
    ReadOnly Property VisionWorkflow As Guid
    ReadOnly Property TeacherID As Guid
    ReadOnly Property Partner As Guid?
    ReadOnly Property PartnerRequested As Date?
    ReadOnly Property PartnerResponseDate As Date?
    ''' <summary>
    ''' A non-nullable Byte, so it always holds 0 to 255, even while PartnerResponseDate is Nothing.
    ''' ModeratorResponse behaves the same way.
    ''' </summary>
    ReadOnly Property PartnerResponse As Byte
    ReadOnly Property PartnerResponseNote As String
    ReadOnly Property Moderator As Guid?
    ReadOnly Property ModeratorRequested As Date?
    ReadOnly Property ModeratorResponseDate As Date?
    ReadOnly Property ModeratorResponse As Byte
    ReadOnly Property ModeratorResponseNote As String

End Interface
