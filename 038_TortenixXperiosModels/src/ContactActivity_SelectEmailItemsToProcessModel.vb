' Carries one item identifier, which defaults to a fresh random Guid for each instance.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class ContactActivity_SelectEmailItemsToProcessModel
    Inherits ListBaseModel

    <DataMember> Public Property ContactActivityItem As Guid = Guid.NewGuid

End Class
