' Wraps the database update service: minor and major script updates, database registration and
' population, and finding the next database version. ValidateApplicationVersion compares the
' application version with the database version read through ConfigurationManager. It refuses only
' when the database is ahead of the application and neither zero fallback applies.
Imports System.Runtime.CompilerServices
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.DataObject
Imports Tortenix.Insight

Public Class DatabaseUpdate
    Inherits DashboardWCFClientBase(Of IDatabaseUpdate)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        ' Unlike the other clients, this endpoint is requested with an empty second argument.
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("DatabaseUpdate", ""))
    End Function


#Region "Main Database Updates"

    Public Function ProcessMinorUpdate(ByVal ClientScriptPath As String, ByVal isTest As Boolean, ByVal IncludeIndexes As Boolean) As DatabaseUpdateResult
        Return Client.ProcessMinorUpdate(ConnectionKey, ClientScriptPath, isTest, IncludeIndexes)
    End Function

    Public Function ProcessMajorUpdate(ByVal ClientScriptPath As String, ByVal isTest As Boolean, ByVal updateMajor As Integer, ByVal updateMinor As Integer, ByVal updateRevision As Integer) As DatabaseUpdateResult
        Return Client.ProcessMajorUpdate(ConnectionKey, ClientScriptPath, isTest, updateMajor, updateMinor, updateRevision)
    End Function

    Public Function RegisterDatabase(ByVal isTest As Boolean) As DatabaseUpdateResult
        Return Client.RegisterDatabase(ConnectionKey, isTest)
    End Function

    Public Function PopulateDatabase(ByVal UpdateContext As Tortenix.DataObject.UpdateContext) As DatabaseUpdateResult
        Return Client.PopulateDatabase(ConnectionKey, UpdateContext)
    End Function

    Public Function ValidateApplicationVersion(ByRef AppMajor As Integer, ByRef AppMinor As Integer, ByRef AppRevision As Integer, ByRef dtoDatabaseVersion As dtoDatabaseVersion) As Boolean
        ' The ConfigurationManager is disposed once both versions have been read into the ByRef
        ' parameters, which callers receive back.
        Using ConfigurationManager As New ConfigurationManager(ConnectionKey)
            dtoDatabaseVersion = ConfigurationManager.GetDatabaseVersion()
            ConfigurationManager.GetApplicationVersion(AppMajor, AppMinor, AppRevision)
        End Using

        ' Only major and minor are compared; revision matters only in the all-zero check. For
        ' example, app 4.2.7 against database 4.2.1 passes here.
        If dtoDatabaseVersion.DatabaseMajor = AppMajor And dtoDatabaseVersion.DatabaseMinor = AppMinor Then
            Return True
        ElseIf AppMajor > dtoDatabaseVersion.DatabaseMajor OrElse (AppMajor = dtoDatabaseVersion.DatabaseMajor AndAlso AppMinor > dtoDatabaseVersion.DatabaseMinor) Then
            Return True
        ElseIf dtoDatabaseVersion.DatabaseVersion = 0 Then 'No version returned so assume ok
            Return True
        ElseIf AppMajor = 0 AndAlso AppMinor = 0 AndAlso AppRevision = 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function GetNextDatabaseVersion(ByVal ClientScriptPath As String, ByVal IsTest As Boolean, ByVal CustomerNo As Integer, ByRef DatabaseMajor As Integer, ByRef DatabaseMinor As Integer, ByRef DatabaseRevision As Integer) As Boolean

        ' ConnectionKey is not passed. The version numbers go in ByRef to the service call.
        Return Client.GetNextDatabaseVersion(ClientScriptPath, IsTest, CustomerNo, DatabaseMajor, DatabaseMinor, DatabaseRevision)

    End Function

    Private Delegate Function dGetDatabaseObject(ByVal isTest As Boolean, ByVal ScriptType As String, ByVal DatabaseMajor As Integer, DatabaseMinor As Integer, ByVal DatabaseRevision As Integer) As DatabaseObject()
    Private Delegate Function dGetDatabaseUpdateScript(ByVal isTest As Boolean, ByVal ScriptType As String, ByVal DatabaseMajor As Integer, DatabaseMinor As Integer, ByVal DatabaseRevision As Integer) As String()
#End Region

End Class
