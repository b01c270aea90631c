Imports System.IO
Imports System.Net
Imports System.Net.Http

''' <summary>
''' Downloads a file over HTTP to a local path, through the proxy set in the Tortenix
''' configuration (the same rule as ConsoleViewModel.DownloadFileAsync). Errors reach the caller.
''' </summary>
Public Module TortenixHTTPClient

    Public Async Function DownloadFileAsync(URL As String, FileName As String) As Task
        Dim handler = New HttpClientHandler() With {.UseDefaultCredentials = True}
        ' Set the proxy
        If Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost = "bypass" Then
            ' Bypass the proxy - disable the system proxy
            handler.Proxy = Nothing
        ElseIf Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost <> "" Then
            handler.Proxy = New WebProxy("http://" & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost & ":" & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyPort)
        End If
        Using httpClient As New HttpClient(handler)
            Dim response = Await httpClient.GetAsync(URL)
            response.EnsureSuccessStatusCode()
            Using fileStream = New FileStream(FileName, FileMode.Create, FileAccess.Write, FileShare.None)
                Await response.Content.CopyToAsync(fileStream)
            End Using
        End Using
    End Function

End Module
