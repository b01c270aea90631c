Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

''' <summary>
''' Client for the parameterPortal service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class ParameterPortal
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IParameterPortal)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ParameterPortal", "Education"))
    End Function

    Public Function GetParameterPortal() As dtoCacheItem(Of tblParameterPortal)
        Return Client.GetParameterPortal(ConnectionKey)
    End Function

    Public Sub UpdateParameterPortal(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblParameterPortal As Tortenix.DataObject.Models.tblParameterPortal)
        Client.UpdateParameterPortal(ConnectionKey, UpdateContext, tblParameterPortal)
    End Sub

    Public Function GetParameterPortalNoCaching() As Tortenix.DataObject.Models.tblParameterPortal
        Return Client.GetParameterPortalNoCaching(ConnectionKey)
    End Function

    Private Shared ReadOnly m_Cache As New Dictionary(Of Guid, tblParameterPortal)

    ''' <summary>
    ''' The customer's portal parameters, read once per connection and kept until Refresh.
    ''' </summary>
    Public Shared ReadOnly Property tblParameterPortal(ConnectionKey As ConnectionContext) As tblParameterPortal
        Get
            SyncLock m_Cache
                Dim row As tblParameterPortal = Nothing
                If Not m_Cache.TryGetValue(ConnectionKey.ConnectionKey, row) Then
                    Using oActor As New ParameterPortal(ConnectionKey)
                        row = oActor.GetParameterPortalNoCaching()
                    End Using
                    m_Cache(ConnectionKey.ConnectionKey) = row
                End If
                Return row
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Drops the cached row, so the next read fetches it again (after the parameters are saved).
    ''' </summary>
    Public Shared Sub Refresh(ConnectionKey As ConnectionContext)
        SyncLock m_Cache
            m_Cache.Remove(ConnectionKey.ConnectionKey)
        End SyncLock
    End Sub

End Class
