' Minimal serializable venue lookup row: a nullable Guid ID plus a description captioned "Venue"
' for data-bound display.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<DataContract, Serializable>
Public Class dtoEventVenueLookup : Inherits Manager.DataObject.DataObjectLookupRowBase

#Region " Properties "

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember, DisplayName("Venue")>
    Public Property VenueDsc As String

#End Region

End Class
