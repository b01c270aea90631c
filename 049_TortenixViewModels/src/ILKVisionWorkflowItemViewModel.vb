' Read-only view of one step of a vision workflow: its number, a predecessor number, a Byte type
' code, optional form and observation links, task details with a start offset and a duration, and
' progress figures. Only the model is settable.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

#Region " ILKVisionWorkflowItemViewModel "

Public Interface ILKVisionWorkflowItemViewModel
    Inherits ILKBaseViewModel

#Region " Properties "

    Property LKVisionWorkflowItemModel As LKVisionWorkflowItemModel

    Overloads ReadOnly Property VisionWorkflow As System.Guid
    Overloads ReadOnly Property VisionWorkflowItemDsc As String
    Overloads ReadOnly Property VisionWorkflowItemNo As Integer
    ''' <summary>
    ''' The predecessor is an Integer, the same type as VisionWorkflowItemNo, not a Guid key like
    ''' the other links.
    ''' </summary>
    Overloads ReadOnly Property VisionWorkflowItemPredecessor As Integer
    Overloads ReadOnly Property VisionWorkflowItemType As Byte
    Overloads ReadOnly Property TortenixForm As System.Guid?
    Overloads ReadOnly Property VisionObservation As System.Guid?

    Overloads ReadOnly Property TaskDescription As String
    Overloads ReadOnly Property StartDateOffset As Integer
    Overloads ReadOnly Property ResponsibilityOf As String
    Overloads ReadOnly Property Mandatory As Boolean
    Overloads ReadOnly Property Duration As Integer

    Overloads ReadOnly Property Submitted As Date?
    Overloads ReadOnly Property Progress As Single

#End Region


End Interface

#End Region
