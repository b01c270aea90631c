' Carries the genre row's fields, Archive included, marked with DataMember for data contract
' serialization, and has no ID interface.
Imports Tortenix.Core
Imports System.Runtime.Serialization

Public Class syncGenreModel
    Inherits BaseModel

    <DataMember> Public Property Genre() As System.Guid
    <DataMember> Public Property GenreDsc() As String
    <DataMember> Public Property Archive() As Boolean
    <DataMember> Public Property Position() As Int32

End Class
