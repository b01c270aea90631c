' Holds an extra's identifier, its Capacity and a nullable ExtraCount, which stays Nothing rather
' than zero when unset.
Imports System.Runtime.Serialization

Public Class EventExtra_SelectAvailabilityModel
    Inherits Tortenix.Xperios.Core.ListBaseModel

    <DataMember>
    Public Property [EventExtra] As System.Guid = System.Guid.NewGuid
    <DataMember>
    Public Property [Capacity] As Integer = 0
    <DataMember>
    Public Property [ExtraCount] As Integer? = Nothing


End Class
