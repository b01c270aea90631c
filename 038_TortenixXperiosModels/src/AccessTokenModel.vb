''' <summary>
''' Carries a customer number together with its encrypted customer key.
''' </summary>
Public Class AccessTokenModel


    Public Sub New()

    End Sub

    Public Property CustomerNo As Integer
    Public Property EncryptedCustomerKey As String

End Class
