' Records one opening of a library item by a contact, with the time and a Byte rating from 0 to
' 255. This class defines no GetCreateSQLite.
Imports System.Runtime.Serialization
Imports Tortenix.Xperios.Core

Public Class LibraryItemLogModel
    Inherits ListBaseModel

    <DataMember> Public Property LibraryItemLog As Guid = Guid.NewGuid
    <DataMember> Public Property LibraryItem As Guid = Guid.Empty
    <DataMember> Public Property ContactID As Guid = Guid.Empty
    <DataMember> Public Property OpenDateTime As DateTime = Date.Now
    <DataMember> Public Property Rating As Byte = 0

End Class
