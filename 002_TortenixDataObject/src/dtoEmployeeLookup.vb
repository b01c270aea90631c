' Serializable employee lookup row whose display name is derived from the first and last names and
' is not transferred itself.
Imports System.Runtime.Serialization
Imports Tortenix.Manager.DataObject

<Serializable>
<DataContract>
Public Class dtoEmployeeLookup
    Inherits DataObjectLookupRowBase
    <DataMember> Public Overrides Property ID As Guid?
    <DataMember> Public Property Title As String
    <DataMember> Public Property FirstName As String
    <DataMember> Public Property LastName As String
    <DataMember> Public Property Archive As Boolean
    Public ReadOnly Property EmployeeName As String
        Get
            ' Title is left out: FirstName "Ann" and LastName "Lee" give "Ann Lee".
            Return String.Format("{0} {1}", FirstName, LastName)
        End Get
    End Property
End Class
