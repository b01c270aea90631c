' Result model like the creation one, except ErrorNumber is nullable and starts as Nothing, not 0.
Imports System.Runtime.Serialization

Public Class RequestConnection_ConfirmConnectionModel
    Inherits Core.ListBaseModel

    <DataMember>
    Public Property ErrorNumber() As Integer? = Nothing

    <DataMember>
    Public Property ErrorMessage() As String = Nothing

End Class
