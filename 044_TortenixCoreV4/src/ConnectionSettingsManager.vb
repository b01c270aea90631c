Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Tortenix.Connector

''' <summary>
''' Keeps the user's connection settings (proxy, IP phone, last connection) in the user's settings
''' folder: GetSettings loads them into ConnectorSharedData.curConnectionSettings at start-up,
''' SaveSettings writes them back after they are changed.
''' </summary>
Public Class ConnectionSettingsManager

    Private Const SettingsFileName As String = "ConnectionSettings.dat"

    ''' <summary>
    ''' Loads the saved settings; with none saved, or an unreadable file, the defaults are used.
    ''' </summary>
    Public Shared Sub GetSettings()
        Dim Settings As ConnectionSettings = Nothing
        Dim FileName As String = SettingsFile()
        If File.Exists(FileName) Then
            Try
                Using fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                    Dim bf As New BinaryFormatter
                    Settings = CType(bf.Deserialize(fs), ConnectionSettings)
                End Using
            Catch ex As Exception
                Settings = Nothing
            End Try
        End If
        ConnectorSharedData.curConnectionSettings = If(Settings, New ConnectionSettings)
    End Sub

    ''' <summary>
    ''' Writes the current settings to the user's settings folder.
    ''' </summary>
    Public Shared Sub SaveSettings()
        If ConnectorSharedData.curConnectionSettings Is Nothing Then Exit Sub
        Using fs As New FileStream(SettingsFile(), FileMode.Create, FileAccess.Write)
            Dim bf As New BinaryFormatter
            bf.Serialize(fs, ConnectorSharedData.curConnectionSettings)
        End Using
    End Sub

    Private Shared Function SettingsFile() As String
        Return Path.Combine(TortenixUserSettings.GetUserSettingsDirectory(), SettingsFileName)
    End Function

End Class
