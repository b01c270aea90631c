' Carries the logon, machine, name, email and ID of the current user as public serialized fields.
' UserID defaults to Guid.Empty.
Imports System.ServiceModel
Imports System.Runtime.Serialization

<DataContract()> _
Public Class dtoCurrentUserInfo

    Public Sub New()

    End Sub

    <DataMember()> _
    Public UserLogonID As String

    <DataMember()> _
    Public MachineID As String

    <DataMember()> _
    Public UserName As String

    <DataMember()> _
    Public UserEmailAddress As String

    <DataMember()> _
    Public UserID As Guid


End Class
