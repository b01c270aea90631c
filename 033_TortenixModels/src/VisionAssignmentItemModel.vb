' Describes one serializable item of an assignment, linked to its parent assignment and to a
' workflow item, and carrying form XML, a venue, a completion flag and an optional date.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core.ListBaseModel
Imports Tortenix.Core

''' <summary>
''' VisionAssignmentItemModel Class
''' </summary>
''' <remarks>
''' Tasks: 2046
''' </remarks>
Public Class VisionAssignmentItemModel
    Inherits ListBaseModel

#Region "DataMembers"

    <DataMember>
    Public Property VisionAssignmentItem As Guid

    <DataMember>
    Public Property VisionAssignment As Guid

    <DataMember>
    Public Property VisionWorkflowItem As Guid

    <DataMember>
    Public Property TortenixFormXML As String

    <DataMember>
    Public Property TortenixFormXML_Modified As Boolean

    <DataMember>
    Public Property TortenixFormXML_Read As Boolean

    <DataMember>
    Public Property TortenixFormXML_Reading As Boolean

    <DataMember>
    Public Property Venue As String

    <DataMember>
    Public Property Complete As Boolean

    <DataMember>
    Public Property AssignmentDate As Date?

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes any defaults
    ''' </summary>
    Public Sub New()

        ' Only the item's own key is generated here; the parent and workflow links start as
        ' Guid.Empty and are left to the caller, as AddVisionAssignmentItem in
        ' VisionAssignmentModel does for the parent.
        VisionAssignmentItem = Guid.NewGuid
        VisionAssignment = Guid.Empty
        VisionWorkflowItem = Guid.Empty
        TortenixFormXML = ""
        TortenixFormXML_Modified = False
        TortenixFormXML_Read = False
        TortenixFormXML_Reading = False
        Venue = ""
        Complete = False
        ' Because AssignmentDate is nullable, Nothing here means no date rather than the minimum
        ' Date.
        AssignmentDate = Nothing

    End Sub

#End Region

End Class
