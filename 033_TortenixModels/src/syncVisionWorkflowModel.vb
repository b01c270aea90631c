Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionWorkflowModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionWorkflowModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionWorkflow As Guid

    <DataMember()>
    Public Property VisionWorkflowDsc As String

    <DataMember()>
    Public Property Archive As Boolean


End Class
