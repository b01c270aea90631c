' Holds one subsidy lookup row: the base class's nullable Guid ID, a description and an archive
' flag, all serialized as data members.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoSubsidyLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase

    <DataMember>
    Public Overrides Property ID As Nullable(Of Guid)
    <DataMember, DisplayName("Subsidy Description")>
    Public Property SubsidyDsc As String
    <DataMember>
    Public Property Archive As Boolean

End Class
