' Pairs a QueryID with a UserID under its own per-instance generated key, with both references
' starting as Guid.Empty.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class QueryFavouriteModel
    Inherits ListBaseModel

    <DataMember()>
    Public Property QueryFavourite As System.Guid = System.Guid.NewGuid

    <DataMember()>
    Public Property QueryID As System.Guid = System.Guid.Empty

    <DataMember()>
    Public Property UserID As System.Guid = System.Guid.Empty

End Class
