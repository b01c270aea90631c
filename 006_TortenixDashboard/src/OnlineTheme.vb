''' <summary>
''' A theme of the online portal, of which tblParameterPortal.OnlineTheme holds the one in use.
''' The portal parameters form keeps a list of them (OnlineThemes) that nothing fills or reads yet.
''' </summary>
Public Class OnlineTheme
End Class
