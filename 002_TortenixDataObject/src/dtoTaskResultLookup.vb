' Holds one task result lookup row for the base lookup class: ID, description, two colour strings
' and an archive flag, each serialized as a data member.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoTaskResultLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Nullable(Of Guid)
    <DataMember, DisplayName("Task Result Description")>
    Public Property TaskResultDsc As String
    <DataMember, DisplayName("Colour")>
    Public Property Colour As String
    <DataMember, DisplayName("Colour")>
    Public Property ColourHex As String
    <DataMember>
    Public Property Archive As Boolean

End Class
