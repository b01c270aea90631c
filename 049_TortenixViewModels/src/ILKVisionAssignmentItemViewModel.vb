' Read-only view of one item of a vision assignment: it joins the assignment to a workflow item by
' Guid keys and carries form XML, venue text, a completion flag and an optional date.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVisionAssignmentItemViewModel "

Public Interface ILKVisionAssignmentItemViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionAssignmentItemModel As LKVisionAssignmentItemModel

    Overloads ReadOnly Property VisionAssignment As System.Guid
    Overloads ReadOnly Property VisionWorkflowItem As System.Guid
    Overloads ReadOnly Property TortenixFormXML As String
    Overloads ReadOnly Property Venue As String
    Overloads ReadOnly Property Complete As Boolean
    Overloads ReadOnly Property AssignmentDate As Date?

#End Region


End Interface

#End Region
