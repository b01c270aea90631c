' Links one event to one activity category. The link gets its own new Guid, and both ends stay
' Guid.Empty until a caller assigns them.
Imports System.Runtime.Serialization
Imports Tortenix.Core

Public Class EventCategoryRelationshipModel
    Inherits ListBaseModel
    <DataMember()> Public Property ActivityCategoryRelationship As Guid
    <DataMember()> Public Property EventID As Guid
    <DataMember()> Public Property ActivityCategory As Guid

    Public Sub New()
        ActivityCategoryRelationship = Guid.NewGuid
        EventID = Guid.Empty
        ActivityCategory = Guid.Empty
    End Sub
End Class
