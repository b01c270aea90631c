Imports System.Data
Imports System.Runtime.Serialization

''' <summary>
''' A SQL command as it is sent to the SQL manager service: its text, type, timeout and parameters,
''' never its connection.
''' </summary>
<DataContract()> Public Class dtoSqlCommandObject

    <DataMember()>
    Public Property Commandtext As String

    <DataMember()>
    Public Property Commandtype As CommandType = CommandType.Text

    <DataMember()>
    Public Property CommandTimeout As Integer

    <DataMember()>
    Public Property SQLParameters As dtoTortenixSqlParameter()

End Class

''' <summary>
''' One parameter of a dtoSqlCommandObject: name, value and direction.
''' </summary>
<DataContract()> Public Class dtoTortenixSqlParameter

    <DataMember()>
    Public Property ParameterName As String

    <DataMember()>
    Public Property Value As Object

    <DataMember()>
    Public Property Direction As ParameterDirection = ParameterDirection.Input

End Class
