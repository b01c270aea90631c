Imports System.Runtime.Serialization
Imports Tortenix.Core

''' <summary>
''' Holds the fields of LKVisionAssignmentItemModel that the data proxy's local table stores, marked with
''' DataMember for transfer during sync.
''' </summary>
Public Class syncVisionAssignmentItemModel
    Inherits BaseModel

    <DataMember()>
    Public Property VisionAssignmentItem As Guid

    <DataMember()>
    Public Property VisionAssignment As Guid

    <DataMember()>
    Public Property VisionWorkflowItem As Guid

    <DataMember()>
    Public Property TortenixFormXML As String

    <DataMember()>
    Public Property Venue As String

    <DataMember()>
    Public Property Complete As Boolean

    <DataMember()>
    Public Property AssignmentDate As DateTime?


End Class
