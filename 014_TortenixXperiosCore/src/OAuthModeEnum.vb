''' <summary>
''' Names three OAuth modes, which take the default values 0, 1 and 2.
''' </summary>
Public Enum OAuthModeEnum
    WPF
    Localhost
    WebServer
End Enum
