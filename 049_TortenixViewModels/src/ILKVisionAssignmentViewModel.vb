' Read-only view of one vision assignment of a teacher within a period and a workflow. A partner
' and a moderator are each tracked by key, request date, response date, a Byte response code and a
' note.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVisionAssignmentViewModel "

Public Interface ILKVisionAssignmentViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionAssignmentModel As LKVisionAssignmentModel

    Overloads ReadOnly Property VisionPeriod As System.Guid
    Overloads ReadOnly Property VisionWorkflow As System.Guid
    Overloads ReadOnly Property TeacherID As System.Guid
    Overloads ReadOnly Property Partner As System.Guid?
    Overloads ReadOnly Property PartnerRequested As Date?
    Overloads ReadOnly Property PartnerResponseDate As Date?
    ''' <summary>
    ''' Each response is a Byte, which cannot be Nothing, so it still reads as a number even when no
    ''' response date is set.
    ''' </summary>
    Overloads ReadOnly Property PartnerResponse As Byte
    Overloads ReadOnly Property PartnerResponseNote As String
    Overloads ReadOnly Property Moderator As System.Guid?
    Overloads ReadOnly Property ModeratorRequested As Date?
    Overloads ReadOnly Property ModeratorResponseDate As Date?
    Overloads ReadOnly Property ModeratorResponse As Byte
    Overloads ReadOnly Property ModeratorResponseNote As String

#End Region


End Interface

#End Region
