' Result model pairing an error number that defaults to 0 with a message that defaults to Nothing.
Imports System.Runtime.Serialization

Public Class RequestConnection_ConfirmConnectionCreationModel
    Inherits Core.ListBaseModel

    <DataMember>
    Public Property ErrorNumber() As Integer = 0

    <DataMember>
    Public Property ErrorMessage() As String = Nothing

End Class
