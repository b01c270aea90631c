' Stands in for the program's REST data server (the API service behind 024 BaseProxy, 054
' TortenixBaseProxy and the 039/057 proxies), which can't be had. Start:
'   mono DataServer.exe --urls http://127.0.0.1:5000/api/ [--data <folder>] [--master-key <key>[,<key>...]]
' Options left out come from DataServer.exe.config (appSettings Urls, DataFolder, MasterAPIKey).
Imports System.Configuration

Public Module Program

    Public Sub Main(args As String())
        Dim Urls = GetOption(args, "--urls", "Urls")
        Dim DataFolder = GetOption(args, "--data", "DataFolder")
        Dim MasterKey = GetOption(args, "--master-key", "MasterAPIKey")
        Using Server As New DataServer(Urls, DataFolder, MasterKey)
            Server.Start()
            Console.WriteLine($"Data server listening on {Urls}, data in {IO.Path.GetFullPath(DataFolder)}")
            Threading.Thread.Sleep(Threading.Timeout.Infinite)
        End Using
    End Sub

    Private Function GetOption(args As String(), Name As String, SettingName As String) As String
        Dim i = Array.IndexOf(args, Name)
        If i >= 0 AndAlso i + 1 < args.Length Then Return args(i + 1)
        Dim Value = ConfigurationManager.AppSettings(SettingName)
        If String.IsNullOrEmpty(Value) Then Throw New ArgumentException($"Give {Name} or the setting {SettingName}")
        Return Value
    End Function

End Module
