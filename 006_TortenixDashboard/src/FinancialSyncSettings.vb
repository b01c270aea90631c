' Holds database, connection, proxy and sync-batch settings and stores them as XML in
' FinanceSyncService.xml under the application's base directory. GetSettings deserializes the file
' into a temporary instance and copies every public property onto the current object, so callers
' keep their own reference. When the file is missing, it writes the current values out instead,
' creating the file from the defaults. Both methods wrap any failure in a new Exception carrying
' the original message and stack trace.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Reflection

<Serializable()>
Public Class FinancialSyncSettings
    Public Sub New()
    End Sub
    ''' <summary>
    ''' These initial values remain when the XML omits an element, and they are what the first
    ''' SaveSettings writes.
    ''' </summary>
    Public Property isCloudDatabase As Boolean = False
    Public Property SQLServerName As String = ""
    Public Property SQLDatabaseName As String = ""
    Public Property SQLLogin As String = ""
    Public Property SQLPassword As String = ""
    Public Property SQLEncrytedPassword As String = ""
    Public Property ConnectionID As String = ""
    Public Property ConnectionPassword As String = ""
    Public Property ConnectionEncrytedPassword As String = ""
    Public Property ManagerServer As String = ""
    Public Property ProxyPassword As String = ""
    Public Property ProxyEncrytedPassword As String = ""
    Public Property ProxyPortNo As Integer = 0
    Public Property ProxyServer As String = ""
    Public Property ProxyUsername As String = ""
    Public Property SyncFileLocation As String = ""

    Public Property SyncCustomerBatch As String = ""
    Public Property SyncUninvoicedBatch As String = ""
    Public Property SyncInvoicedBatch As String = ""
    Public Property SyncCreditBatch As String = ""

    ''' <summary>
    ''' Get the sync settings from the xml files
    ''' </summary>
    Public Sub GetSettings()
        Try
            Dim mySyncSettings As New FinancialSyncSettings()
            Dim myConfig = AppDomain.CurrentDomain.BaseDirectory + "FinanceSyncService.xml"
            Dim myConfigFile As New FileInfo(myConfig)

            If myConfigFile.Exists Then
                Dim xmlSerializer As XmlSerializer
                Using configFileStream As New FileStream(myConfig, FileMode.Open)
                    xmlSerializer = New XmlSerializer(GetType(FinancialSyncSettings))
                    ' The reader refuses DTDs and has no resolver, so a document that declares a
                    ' DTD fails to load and ends in the catch below.
                    mySyncSettings = CType(xmlSerializer.Deserialize(XmlReader.Create(configFileStream, New XmlReaderSettings With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing})), FinancialSyncSettings)
                    configFileStream.Flush()
                    configFileStream.Close()
                End Using

                ' Reflection covers every public property, so a property added to the class is
                ' loaded with no change here, as long as it has a setter; SetValue throws on a
                ' read-only one.
                For Each pInfo As PropertyInfo In GetType(FinancialSyncSettings).GetProperties()
                    ' Set the value of the property in the current object 
                    ' to the value of the property in the object from the config
                    pInfo.SetValue(Me, pInfo.GetValue(mySyncSettings, Nothing), Nothing)
                Next
            Else
                SaveSettings()
            End If

        Catch ex As System.Exception
            Throw New System.Exception(String.Format("Error Reading TortenixConnection.config:{0} - {1}", ex.Message, ex.StackTrace))
        End Try
    End Sub

    Public Sub SaveSettings()
        Dim myConfig As String = AppDomain.CurrentDomain.BaseDirectory + "FinanceSyncService.xml"
        Try
            Using memStrm As New MemoryStream
                ' Passing False overwrites any existing file. Unicode writes UTF-16 with a
                ' byte-order mark, which XmlReader detects when GetSettings loads it.
                Using myStreamWriter As New StreamWriter(myConfig, False, System.Text.Encoding.Unicode)
                    Dim myXMLSerializer As New XmlSerializer(GetType(FinancialSyncSettings))
                    myXMLSerializer.Serialize(myStreamWriter, Me)
                    myStreamWriter.Flush()
                    myStreamWriter.Close()
                End Using
            End Using

        Catch ex As System.Exception
            Throw New System.Exception(String.Format("Error Saving TortenixConnection.config:{0} - {1}", ex.Message, ex.StackTrace))
        End Try
    End Sub

End Class
