' Holds one prospectus lookup row: a nullable ID, a description with a display caption, and an
' Archive flag, all serialized.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoProspectusLookup
    Inherits DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Guid?

    <DataMember>
    <DisplayName("Prospectus Description")>
    Public Property ProspectusDsc As String

    <DataMember>
    Public Property Archive As Boolean

End Class
