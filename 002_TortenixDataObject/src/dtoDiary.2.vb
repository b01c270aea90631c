' Data-contract classes for a live diary entry, with shared venue, room, activity plan and task
' fields defined once in an abstract base.
Imports System.Runtime.Serialization
Imports Tortenix.DataObject.Models

<DataContract>
Public Class dtoLiveDiary : Inherits dtoLiveDiaryBase
    <DataMember>
    Public Property PupilCount As Integer
    <DataMember>
    Public Property DataEntryCompleted As Boolean
End Class

<DataContract>
Public MustInherit Class dtoLiveDiaryBase
    <DataMember>
    Public Property tblDiaryVenue As tblDiaryVenue
    <DataMember>
    Public Property VenueDsc As String
    <DataMember>
    Public Property VenueID As Guid
    <DataMember>
    Public Property VenueRoomDsc As String
    <DataMember>
    Public Property ActivityPlanDsc As String
    <DataMember>
    Public Property ActivityPlan As Guid
    ''' <summary>
    ''' Nullable, so a diary entry may have no task result.
    ''' </summary>
    <DataMember>
    Public Property TaskResult As Guid?
    <DataMember>
    Public Property HasMakeup As Boolean
End Class
