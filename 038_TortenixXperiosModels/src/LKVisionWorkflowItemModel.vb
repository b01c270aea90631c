' Describes one step of a workflow: its parent VisionWorkflow key, its number and predecessor, a
' type code, and optional links to a form or an observation. It also holds the task text, timing,
' the owner, a mandatory flag, the submission time and progress. ID returns the VisionWorkflowItem
' key to ILKRowBaseModel callers.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LKVisionWorkflowItemModel : Inherits BaseModel : Implements ILKRowBaseModel
    <DataMember>
    Public Property VisionWorkflowItem As Guid

    <DataMember>
    Public Property VisionWorkflow As Guid

    <DataMember>
    Public Property VisionWorkflowItemDsc As String

    <DataMember>
    Public Property VisionWorkflowItemNo As Integer

    ''' <summary>
    ''' The predecessor is an Integer, the same type as VisionWorkflowItemNo, not a Guid key.
    ''' </summary>
    <DataMember>
    Public Property VisionWorkflowItemPredecessor As Integer

    <DataMember>
    Public Property VisionWorkflowItemType As Byte

    ''' <summary>
    ''' TortenixForm, VisionObservation and Submitted are nullable, so Nothing means no value is
    ''' set.
    ''' </summary>
    <DataMember>
    Public Property TortenixForm As Guid?

    <DataMember>
    Public Property VisionObservation As Guid?

    <DataMember>
    Public Property TaskDescription As String

    <DataMember>
    Public Property StartDateOffset As Integer

    <DataMember>
    Public Property ResponsibilityOf As String

    <DataMember>
    Public Property Mandatory As Boolean

    <DataMember>
    Public Property Duration As Integer

    <DataMember>
    Public Property Submitted As DateTime?

    <DataMember>
    Public Property Progress As Single

    Public Property Archive As Boolean Implements ILKRowBaseModel.Archive
    Public ReadOnly Property ID As Guid Implements ILKRowBaseModel.ID
        Get
            Return VisionWorkflowItem
        End Get
    End Property
End Class
