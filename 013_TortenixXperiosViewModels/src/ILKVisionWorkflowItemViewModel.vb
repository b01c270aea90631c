' View-model contract over a settable LKVisionWorkflowItemModel for one numbered workflow item. It
' exposes the item's type, an optional form or observation link, timing, responsibility, a
' mandatory flag, an optional submitted date and a Single progress value.
Imports Tortenix.Xperios.Models
Public Interface ILKVisionWorkflowItemViewModel
    Inherits ILKBaseViewModel


    Property LKVisionWorkflowItemModel As LKVisionWorkflowItemModel

    ReadOnly Property VisionWorkflow As Guid
    ReadOnly Property VisionWorkflowItemDsc As String
    ReadOnly Property VisionWorkflowItemNo As Integer
    ''' <summary>
    ''' An Integer like VisionWorkflowItemNo above, so the two can be compared directly without
    ''' conversion.
    ''' </summary>
    ReadOnly Property VisionWorkflowItemPredecessor As Integer
    ReadOnly Property VisionWorkflowItemType As Byte
    ReadOnly Property TortenixForm As Guid?
    ReadOnly Property VisionObservation As Guid?
    ReadOnly Property TaskDescription As String
    ReadOnly Property StartDateOffset As Integer
    ReadOnly Property ResponsibilityOf As String
    ReadOnly Property Mandatory As Boolean
    ReadOnly Property Duration As Integer
    ReadOnly Property Submitted As Date?
    Readonly Property Progress As Single

End Interface
