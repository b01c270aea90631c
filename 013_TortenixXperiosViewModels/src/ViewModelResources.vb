''' <summary>
''' The replies view models give to commands, in the user's language (XperiosLanguage).
''' </summary>
Public Module ViewModelResources

    Public ReadOnly Property CommandSuccess As String
        Get
            Return XperiosLanguage.GetLanguageString("CommandSuccess", "Command completed")
        End Get
    End Property

    Public Function GetMissingParameter() As String
        Return XperiosLanguage.GetLanguageString("MissingParameter", "The command came without its parameter")
    End Function

End Module
