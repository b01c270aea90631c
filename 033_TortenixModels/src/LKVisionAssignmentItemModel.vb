Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionAssignmentItem as the data proxy's local table holds it; the field names match
''' syncVisionAssignmentItemModel.
''' </summary>
Public Class LKVisionAssignmentItemModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionAssignmentItem As Guid

    Public Property VisionAssignment As Guid

    Public Property VisionWorkflowItem As Guid

    Public Property TortenixFormXML As String

    Public Property Venue As String

    Public Property Complete As Boolean

    Public Property AssignmentDate As DateTime?

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionAssignmentItem
        End Get
    End Property

End Class
