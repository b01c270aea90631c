''' <summary>
''' Plain settings holder. None of these properties raise change notification.
''' </summary>
Public Class TortenixConfigViewModel

    Public Property Version As Integer
    Public Property DataFolderDirectory As String
    Public Property ProxyHost As String
    Public Property ProxyPort As Integer
    Public Property ProxyUsername As String
    Public Property ProxyPassword As String
    ' The data server's base address; empty keeps the one the proxies choose.
    Public Property DataServerAddress As String

End Class
