Partial Public Interface IStyleManager
    Function GetCurrentTheme() As String
End Interface
