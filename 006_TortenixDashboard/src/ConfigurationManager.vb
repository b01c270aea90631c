' Client wrapper for the Dashboard configuration service. It reads and saves the configuration and
' reports the database version parts for the current connection. It also reports the version parts
' the service requires and reads the running assembly's product version. Database checks go
' through the service, while application version values come from the file version info of the
' executing assembly.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4.Common
Imports Tortenix.Connector


Public Class ConfigurationManager
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IConfigurationManager)

    Private m_isConnected As Boolean

    Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ConfigurationManager", "Dashboard"))
    End Function


    Event ConnectionMade(Success As Boolean, ex As Exception)

    Public Function GetConfiguration() As dtoConfiguration
        Return Client.GetConfiguration(ConnectionKey)
    End Function

    Public Sub UpdateConfiguration(dtoConfiguration As dtoConfiguration)

        ' The service is called only when there are edits, and the edits are accepted only after
        ' the call returns. A call that throws leaves them pending.
        If dtoConfiguration.HasChanges Then
            ' The current user's id is sent along with the configuration.
            Client.UpdateConfiguration(ConnectionKey, CurrenttblUser.UserID, dtoConfiguration)
            dtoConfiguration.AcceptChanges()
        End If

    End Sub

    Public Sub SetLocalCloudSQLConnection()

        ' Passes curConnection, not ConnectionKey, to the service.
        Client.SetLocalCloudSQLConnection(curConnection)

    End Sub

    Public Function GetVersion() As String
        ' Returns the ProductVersion string of the file that holds the executing assembly.
        Return FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).ProductVersion
    End Function

    Public Function GetDatabaseVersion() As dtoDatabaseVersion
        Return Client.GetDatabaseVersion(ConnectionKey)
    End Function

    Public Function GetDatabaseMajor() As Integer
        Return Client.GetDatabaseMajor(ConnectionKey)
    End Function

    Public Function GetDatabaseMinor() As Integer
        Return Client.GetDatabaseMinor(ConnectionKey)
    End Function

    Public Function GetDatabaseRevision() As Integer
        Return Client.GetDatabaseRevision(ConnectionKey)
    End Function

    ''' <summary>
    ''' The required version parts are requested without a connection key, unlike the current
    ''' database version calls above.
    ''' </summary>
    Public Function GetReqDatabaseMajor() As Integer
        Return Client.GetReqDatabaseMajor()
    End Function

    Public Function GetReqDatabaseMinor() As Integer
        Return Client.GetReqDatabaseMinor()
    End Function

    Public Function GetReqDatabaseRevision() As Integer
        Return Client.GetReqDatabaseRevision()
    End Function

    Public Sub GetApplicationVersion(ByRef AppMajor As Integer, ByRef AppMinor As Integer, ByRef AppRevision As Integer)
        AppMajor = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).ProductMinorPart
        AppMinor = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).ProductBuildPart
        AppRevision = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location).ProductPrivatePart
    End Sub

End Class
