' Holds one pay scale row for a lookup: a nullable ID, a description with a display caption, and
' an Archive flag, all serialized.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoPayScaleLookup
    Inherits DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember>
    <DisplayName("Pay Scale Description")>
    Public Property PayScaleDsc As String

    <DataMember>
    Public Property Archive As Boolean

End Class
