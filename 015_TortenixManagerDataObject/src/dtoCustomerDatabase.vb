' Holds a summary of one customer's database (number, name, database version, lock and archive
' flags, connection key), all set at once through the constructor and serialised through
' DataMember auto-properties.
Imports System.Runtime.Serialization

<DataContract()> Public Class dtoCustomerDatabase
    ''' <summary>
    ''' There is no parameterless constructor, and DataContractSerializer needs none, because it
    ''' builds instances without calling any constructor.
    ''' </summary>
    Public Sub New(CustomerNo As Integer, CustomerName As String, VersionLocked As Boolean, ConnectionKey As Guid, DatabaseVersion As Integer, Archive As Boolean)
        Me.CustomerNo = CustomerNo
        Me.CustomerName = CustomerName
        Me.VersionLocked = VersionLocked
        Me.ConnectionKey = ConnectionKey
        Me.DatabaseVersion = DatabaseVersion
        Me.Archive = Archive
    End Sub

    <DataMember()> Public Property CustomerNo As Integer
    <DataMember()> Public Property CustomerName As String
    <DataMember()> Public Property DatabaseVersion As Integer
    <DataMember()> Public Property VersionLocked As Boolean
    <DataMember()> Public Property ConnectionKey As Guid
    <DataMember()> Public Property Archive As Boolean
End Class
