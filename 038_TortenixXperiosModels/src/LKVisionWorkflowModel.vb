' Holds a workflow header with only a key and a description. ID returns VisionWorkflow, the same
' property name that LKVisionWorkflowItemModel carries.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKVisionWorkflowModel : Inherits BaseModel : Implements ILKRowBaseModel
    <DataMember>
    Public Property VisionWorkflow As Guid

    <DataMember>
    Public Property VisionWorkflowDsc As String

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionWorkflow
        End Get
    End Property
End Class
