' Serializable lookup row for a resource location, holding only its nullable Guid key, a labelled
' description and an archive flag.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable> <DataContract()>
Public Class dtoResourceLocationLookup
    Inherits DataObjectLookupRowBase

    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> <DisplayName("Resource Location Description")> Public Property ResourceLocationDsc As String

    <DataMember> Public Property Archive As Boolean
End Class
