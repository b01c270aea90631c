' Links one event to one activity category through their Guids, as a list entry with its own key.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class EventCategoryRelationshipModel
    Inherits ListBaseModel
    <DataMember> Public Property ActivityCategoryRelationship As Guid = Guid.NewGuid
    <DataMember> Public Property EventID As Guid = Guid.Empty
    <DataMember> Public Property ActivityCategory As Guid = Guid.Empty
    Sub New()
        MyBase.New()
    End Sub
End Class
