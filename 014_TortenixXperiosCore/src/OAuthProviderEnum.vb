''' <summary>
''' Stored in IOAuthentication.OAuthProvider to say which provider a sign-in uses.
''' </summary>
Public Enum OAuthProviderEnum
    Zendevio
    Microsoft365
    ' DatabaseManagerViewModel names the Microsoft 365 sign-in MS365.
    MS365 = Microsoft365
    Gmail
    X
    Facebook
    LinkedIn
End Enum
