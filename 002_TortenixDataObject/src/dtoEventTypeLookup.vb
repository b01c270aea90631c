' Serializable lookup row that names an event type and has an archive flag. DisplayName supplies
' the "Event Type" caption for data-bound grids.
Imports System.ComponentModel
Imports System.Runtime.Serialization

<DataContract, Serializable>
Public Class dtoEventTypeLookup : Inherits Manager.DataObject.DataObjectLookupRowBase

#Region " Properties "

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember, DisplayName("Event Type")>
    Public Property EventType As String

    <DataMember>
    Public Property Archive As Boolean

#End Region

End Class
