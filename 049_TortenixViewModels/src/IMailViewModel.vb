''' <summary>
''' Contract for any view model that carries one settable user email address string.
''' </summary>
Public Interface IMailViewModel

#Region " Properties "

    Property UserEmail As String

#End Region

End Interface
