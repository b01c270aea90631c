Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionWorkflowItem as the data proxy's local table holds it; the field names match
''' syncVisionWorkflowItemModel.
''' </summary>
Public Class LKVisionWorkflowItemModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionWorkflowItem As Guid

    Public Property VisionWorkflow As Guid

    Public Property VisionWorkflowItemDsc As String

    Public Property VisionWorkflowItemNo As Integer

    Public Property VisionWorkflowItemPredecessor As Integer

    Public Property VisionWorkflowItemType As Byte

    Public Property TortenixForm As Guid?

    Public Property VisionObservation As Guid?

    Public Property TaskDescription As String

    Public Property StartDateOffset As Integer

    Public Property ResponsibilityOf As String

    Public Property Mandatory As Boolean

    Public Property Duration As Integer

    Public Property Submitted As DateTime?

    Public Property Progress As Single

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionWorkflowItem
        End Get
    End Property

End Class
