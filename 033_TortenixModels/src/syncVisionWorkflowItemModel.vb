Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionWorkflowItemModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionWorkflowItemModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionWorkflowItem As Guid

    <DataMember()>
    Public Property VisionWorkflow As Guid

    <DataMember()>
    Public Property VisionWorkflowItemDsc As String

    <DataMember()>
    Public Property VisionWorkflowItemNo As Integer

    <DataMember()>
    Public Property VisionWorkflowItemPredecessor As Integer

    <DataMember()>
    Public Property VisionWorkflowItemType As Byte

    <DataMember()>
    Public Property TortenixForm As Guid?

    <DataMember()>
    Public Property VisionObservation As Guid?

    <DataMember()>
    Public Property TaskDescription As String

    <DataMember()>
    Public Property StartDateOffset As Integer

    <DataMember()>
    Public Property ResponsibilityOf As String

    <DataMember()>
    Public Property Mandatory As Boolean

    <DataMember()>
    Public Property Duration As Integer

    <DataMember()>
    Public Property Submitted As DateTime?

    <DataMember()>
    Public Property Progress As Single


End Class
