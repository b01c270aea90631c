' Applies a named theme; calling SetStyle with no argument selects "Dark".
Partial Public Interface IStyleManager

  Sub SetStyle(Optional ThemeName As String = "Dark")

End Interface
