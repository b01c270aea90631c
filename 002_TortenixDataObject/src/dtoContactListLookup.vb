' Serializable data-contract row for a contact-list lookup: a nullable Guid key, a name and an
' Archive flag that defaults to False.
Imports System.Runtime.Serialization

#Region "Classification"

<Serializable>
<DataContract>
Public Class dtoContactListLookup
    Inherits Manager.DataObject.DataObjectLookupRowBase
   <DataMember>
    Public Overrides Property ID() As Guid?
   <DataMember>
    Public Property ContactListName() As String
   <DataMember>
   Public Property Archive As Boolean

End Class

#End Region
