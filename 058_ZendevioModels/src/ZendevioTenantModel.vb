' Serializable tenant record whose identifier starts as Guid.Empty and whose name starts as an
' empty string.
Imports System.Runtime.Serialization

Public Class ZendevioTenantModel
    Inherits Tortenix.Xperios.Core.BaseModel

    <DataMember> Public Property ObjectId As Guid = Guid.Empty
    <DataMember> Public Property DisplayName As String = ""


End Class
