' View-model contract over a settable LKVisionAssignmentItemModel, linking an assignment to a
' workflow item with form XML text, venue, completion flag and an optional assignment date.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionAssignmentItemViewModel
    Inherits ILKBaseViewModel


    Property LKVisionAssignmentItemModel As LKVisionAssignmentItemModel

    ReadOnly Property VisionAssignment As Guid
    ReadOnly Property VisionWorkflowItem As Guid
    ReadOnly Property TortenixFormXML As String
    ReadOnly Property Venue As String
    ReadOnly Property Complete As Boolean
    ReadOnly Property AssignmentDate As Date?


End Interface
