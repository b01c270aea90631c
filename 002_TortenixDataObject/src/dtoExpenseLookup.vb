' Serializable expense lookup row holding an ID, an expense description and an archive flag.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoExpenseLookup
    Inherits DataObjectLookupRowBase
    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> Public Property ExpenseDsc As String
    <DataMember> Public Property Archive As Boolean
End Class
