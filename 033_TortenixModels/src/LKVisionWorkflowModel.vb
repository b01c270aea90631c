Imports Tortenix.Core

''' <summary>
''' Lookup row of VisionWorkflow as the data proxy's local table holds it; the field names match
''' syncVisionWorkflowModel.
''' </summary>
Public Class LKVisionWorkflowModel
    Inherits BaseModel
    Implements ILKRowBaseModel


    Public Property VisionWorkflow As Guid

    Public Property VisionWorkflowDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive

    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionWorkflow
        End Get
    End Property

End Class
