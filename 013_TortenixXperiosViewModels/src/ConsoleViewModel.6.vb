' Downloads a file over HTTP to a local path and, once the whole body is written, adds its blob
' name to WelcomeImageList; any failure is logged with the configured proxy settings instead of
' being raised. The proxy comes from the shared config view model: "bypass" turns the proxy off, a
' host builds an explicit proxy, and an empty host keeps the handler default. Two private helpers
' save the current user as an update and lazily build the getting-started library once.
Imports Tortenix.Xperios.Core.DataEnums
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports HtmlAgilityPack


Partial Public Class ConsoleViewModel
    Inherits BaseViewModel
    Implements IConsoleViewModel, IHelpPopup


#Region "public Methods"

    Public Async Function DownloadFileAsync(serverUri As Uri, saveFilePath As String, blobFileName As String) As Task
        ' UseDefaultCredentials sends the current user's credentials, which lets an authenticating
        ' proxy or server accept the request.
        Dim h = New HttpClientHandler() With {.UseDefaultCredentials = True}
        ' Set the proxy
        If Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost = "bypass" Then
            ' Bypass the proxy - disable the system proxy
            h.Proxy = Nothing
        ElseIf Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost <> "" Then
            h.Proxy = New WebProxy("http://" & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost & ":" & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyPort)
        End If
        Using httpClient As New HttpClient(h)
            Try
                Dim response = Await httpClient.GetAsync(serverUri)

                ' Ensure success status code
                response.EnsureSuccessStatusCode()

                ' Create file stream to save the file
                Using fileStream = New FileStream(saveFilePath, FileMode.Create, FileAccess.Write, FileShare.None)
                    ' Copy content to file
                    Await response.Content.CopyToAsync(fileStream)
                End Using
                ' Reached only after the full copy, so a failed download never adds the name.
                WelcomeImageList.Add(blobFileName)
            Catch ex As Exception
                Dim sExceptionInfo = ex.Message
                If Not ex.InnerException Is Nothing Then sExceptionInfo &= vbCrLf & ex.InnerException.Message
                sExceptionInfo &= vbCrLf & vbCrLf & "Settings"
                ' An empty host prints "Empty"; "bypass" falls to the other branch and prints as
                ' host:port.
                If Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost = "" Then
                    sExceptionInfo &= vbCrLf & "Proxy : Empty"
                Else
                    sExceptionInfo &= vbCrLf & "Proxy : " & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyHost & ":" & Bootstrapper.PlatformHelper.TortenixConfigViewModel.ProxyPort
                End If
                XperiosViewModel.LogError(ex, "GetNextWelcomeImage", "Download of " & blobFileName & sExceptionInfo)
            End Try
        End Using
    End Function

#End Region

#Region "CentralHelp Navigation Methods"

    Private Async Function UpdateUserDetailsAsync() As Task
        Using users As New DataProxy.UserProxy()
            ' The state must be set before the model is passed to UpdateUserModelAsync.
            XperiosViewModel.CurrentUserModel.ObjectState = ObjectStateEnum.Update
            ' Save the User object
            Dim rContext = Await users.UpdateUserModelAsync(XperiosViewModel.CurrentUserModel)
            If Not rContext.Success Then
                DisplayErrorMessage("Update User Details", rContext.ErrorContext, True, Nothing)
            End If
        End Using
    End Function

    Private Async Function LoadLibraryAsync() As Task
        ' Built only on the first call; later calls skip loading, so items load once.
        If LibraryGetStartedViewModel Is Nothing Then
            LibraryGetStartedViewModel = New LibraryViewModel() With {.TrainingContent = True, .TabFilter = "XperiosGetStarted"}
            Await LibraryGetStartedViewModel.LoadLibraryItemsAsync()
            LibraryGetStartedViewModel.MinimalDisplay = True
        End If
    End Function

#End Region

End Class
