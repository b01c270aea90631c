' Holds one share lookup row: ID, description and archive flag, all data members; with no
' DisplayName attributes, metadata readers show the property names.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoShareLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Nullable(Of Guid)
    <DataMember>
    Public Property ShareDsc As String
    <DataMember>
    Public Property Archive As Boolean

End Class
