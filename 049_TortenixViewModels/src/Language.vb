''' <summary>
''' Gets display text by key from EnsembleViewModel.GetTextString, passing Fallback on unchanged.
''' </summary>
Module Language

    Public Function GetLanguageString(Key As String, Fallback As String) As String
        Return EnsembleViewModel.GetTextString(Key, Fallback)
    End Function

End Module
