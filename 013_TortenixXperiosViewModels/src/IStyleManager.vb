''' <summary>
''' Declares setting a theme by name, with a default name, and reading the current theme.
''' </summary>
Public Interface IStyleManager
    Sub SetStyle(Optional ThemeName As String = "RoyalDark")
    Function GetCurrentTheme() As String
End Interface
