Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

''' <summary>
''' Client for the parameterEvent service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class ParameterEvent
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IParameterEvent)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ParameterEvent", "Education"))
    End Function

    Public Function GetParameterEvent() As dtoCacheItem(Of tblParameterEvent)
        Return Client.GetParameterEvent(ConnectionKey)
    End Function

    Public Sub UpdateParameterEvent(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblParameterEvent As Tortenix.DataObject.Models.tblParameterEvent)
        Client.UpdateParameterEvent(ConnectionKey, UpdateContext, tblParameterEvent)
    End Sub

    Public Function GetEventParameterNoCaching() As Tortenix.DataObject.Models.tblParameterEvent
        Return Client.GetEventParameterNoCaching(ConnectionKey)
    End Function

    Private Shared ReadOnly m_Cache As New Dictionary(Of Guid, tblParameterEvent)

    ''' <summary>
    ''' The customer's event parameters, read once per connection and kept until Refresh.
    ''' </summary>
    Public Shared ReadOnly Property tblParameterEvent(ConnectionKey As ConnectionContext) As tblParameterEvent
        Get
            SyncLock m_Cache
                Dim row As tblParameterEvent = Nothing
                If Not m_Cache.TryGetValue(ConnectionKey.ConnectionKey, row) Then
                    Using oActor As New ParameterEvent(ConnectionKey)
                        row = oActor.GetEventParameterNoCaching()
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
