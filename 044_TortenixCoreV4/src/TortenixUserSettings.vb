''' <summary>
''' Where the program keeps the current user's own files (mail settings, local caches).
''' </summary>
Public Class TortenixUserSettings

    ''' <summary>
    ''' The user's Tortenix folder under the roaming application data folder, created when missing.
    ''' </summary>
    Public Shared Function GetUserSettingsDirectory() As String
        Dim sDir As New IO.DirectoryInfo(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Tortenix"))
        If Not sDir.Exists Then sDir.Create()
        Return sDir.FullName
    End Function

End Class
