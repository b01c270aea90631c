Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

''' <summary>
''' Client for the parameterFinance service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class ParameterFinance
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IParameterFinance)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ParameterFinance", "Finance"))
    End Function

    Public Function GetParameterFinance() As dtoCacheItem(Of tblParameterFinance)
        Return Client.GetParameterFinance(ConnectionKey)
    End Function

    Public Sub UpdateParameterFinance(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblParameterFinance As Tortenix.DataObject.Models.tblParameterFinance)
        Client.UpdateParameterFinance(ConnectionKey, UpdateContext, tblParameterFinance)
    End Sub

    ''' <summary>
    ''' Saves the customer's finance parameters; the cached row is dropped, so the next read
    ''' fetches what was saved.
    ''' </summary>
    Public Shared Sub UpdateParameterFinance(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblParameterFinance As Tortenix.DataObject.Models.tblParameterFinance)
        Using oActor As New ParameterFinance(ConnectionKey)
            oActor.UpdateParameterFinance(UpdateContext, tblParameterFinance)
        End Using
        Refresh(ConnectionKey)
    End Sub

    Public Function GetParameterFinanceNoCaching() As Tortenix.DataObject.Models.tblParameterFinance
        Return Client.GetParameterFinanceNoCaching(ConnectionKey)
    End Function

    Private Shared ReadOnly m_Cache As New Dictionary(Of Guid, tblParameterFinance)

    ''' <summary>
    ''' The customer's finance parameters, read once per connection and kept until Refresh.
    ''' </summary>
    Public Shared ReadOnly Property tblParameterFinance(ConnectionKey As ConnectionContext) As tblParameterFinance
        Get
            SyncLock m_Cache
                Dim row As tblParameterFinance = Nothing
                If Not m_Cache.TryGetValue(ConnectionKey.ConnectionKey, row) Then
                    Using oActor As New ParameterFinance(ConnectionKey)
                        row = oActor.GetParameterFinanceNoCaching()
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
