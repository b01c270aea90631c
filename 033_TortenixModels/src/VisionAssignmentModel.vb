' Holds an assignment for a teacher within a period and workflow, with optional partner and
' moderator requests and their responses, and owns the list of its item models.
' AddVisionAssignmentItem builds an item, stamps it with this assignment's key and appends it, so
' items and parent share the same key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core.ListBaseModel
Imports Tortenix.Core

''' <summary>
''' VisionAssignmentModel Class
''' </summary>
''' <remarks>
''' Tasks: 2048
''' </remarks>
Public Class VisionAssignmentModel
    Inherits ListBaseModel

#Region "DataMembers"

    <DataMember>
    Public Property VisionAssignment As Guid

    <DataMember>
    Public Property VisionPeriod As Guid

    <DataMember>
    Public Property VisionWorkflow As Guid

    <DataMember>
    Public Property TeacherID As Guid

    <DataMember>
    Public Property Partner As Guid?

    <DataMember>
    Public Property PartnerRequested As Date?

    <DataMember>
    Public Property PartnerResponseDate As Date?

    <DataMember>
    Public Property PartnerResponse As Byte?

    <DataMember>
    Public Property PartnerResponseNote As String

    <DataMember>
    Public Property Moderator As Guid?

    <DataMember>
    Public Property ModeratorRequested As Date?

    <DataMember>
    Public Property ModeratorResponseDate As Date?

    ''' <summary>
    ''' Unlike PartnerResponse, this is a plain Byte, so it always has a value, and the Nothing
    ''' assigned in the constructor stores 0.
    ''' </summary>
    <DataMember>
    Public Property ModeratorResponse As Byte

    <DataMember>
    Public Property ModeratorResponseNote As String

    <DataMember>
    Public Property VisionAssignmentItemModels As List(Of VisionAssignmentItemModel)

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes any defaults
    ''' </summary>
    Public Sub New()

        VisionAssignment = Guid.NewGuid
        VisionPeriod = Guid.Empty
        VisionWorkflow = Guid.Empty
        TeacherID = Guid.Empty
        Partner = Nothing
        PartnerRequested = Nothing
        PartnerResponseDate = Nothing
        ' As a Byte?, PartnerResponse stays empty here, so an absent response is kept distinct
        ' from any stored value.
        PartnerResponse = Nothing
        PartnerResponseNote = ""
        Moderator = Nothing
        ModeratorRequested = Nothing
        ModeratorResponseDate = Nothing
        ModeratorResponse = Nothing
        ModeratorResponseNote = ""
        VisionAssignmentItemModels = New List(Of VisionAssignmentItemModel)

    End Sub

#End Region

    ''' <summary>
    ''' Adds a new VisionAssignmentItemModel to the VisionAssignmentModel.
    ''' 
    ''' Tasks: 2049
    ''' </summary>
    Public Function AddVisionAssignmentItem() As VisionAssignmentItemModel

        ' The parent key is copied when the item is added, so changing VisionAssignment afterwards
        ' does not update items already in the list.
        Dim mVAssignItemModel As VisionAssignmentItemModel

        ' Create a new VisionAssignmentItemModel
        mVAssignItemModel = New VisionAssignmentItemModel

        ' Add the VisionAssignment to the VisionAssignmentItemModel
        mVAssignItemModel.VisionAssignment = VisionAssignment

        ' Add the new VisionAssignmentItemModel to the VisionAssignmentModel
        VisionAssignmentItemModels.Add(mVAssignItemModel)

        ' Return the new VisionAssignmentItemModel
        Return mVAssignItemModel

    End Function

End Class
