' Reads sync settings by deserializing an XML config file found beside the running assembly; the
' serializer fills ExternalSyncSettings' four string properties from matching element names.
Imports System.IO
Imports System.Xml.Serialization

Public Class ExternalSyncSettingsManager

    Public Function GetSettings() As ExternalSyncSettings
        Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim startPath As String = System.IO.Path.GetDirectoryName(a.Location)
        Dim settings As New ExternalSyncSettings()

        Dim settingsPath As String = startPath & "\Tortenix.ExternalSync.config"
        ' FileMode.Open throws if the file is missing, so callers get an exception, never default
        ' settings.
        Using configStream As New FileStream(settingsPath, FileMode.Open)
            Dim configXML As New XmlSerializer(GetType(ExternalSyncSettings))
            Return configXML.Deserialize(configStream)
        End Using

    End Function
End Class

Public Class ExternalSyncSettings
    Public Property SyncCreditBatch As String
    Public Property FileLocation As String
    Public Property SyncInvoicedBatch As String
    Public Property SyncUninvoicedBatch As String
End Class
