Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

''' <summary>
''' Client for the parameterEducation service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class ParameterEducation
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IParameterEducation)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ParameterEducation", "Education"))
    End Function

    Public Function GetParameterEducation() As dtoCacheItem(Of tblParameterEducation)
        Return Client.GetParameterEducation(ConnectionKey)
    End Function

    Public Sub UpdateParameterEducation(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblParameterEducation As Tortenix.DataObject.Models.tblParameterEducation)
        Client.UpdateParameterEducation(ConnectionKey, UpdateContext, tblParameterEducation)
    End Sub

    Public Function GetParameterEducationNoCaching() As Tortenix.DataObject.Models.tblParameterEducation
        Return Client.GetParameterEducationNoCaching(ConnectionKey)
    End Function

    Private Shared ReadOnly m_Cache As New Dictionary(Of Guid, tblParameterEducation)

    ''' <summary>
    ''' The customer's education parameters, read once per connection and kept until Refresh.
    ''' </summary>
    Public Shared ReadOnly Property tblParameterEducation(ConnectionKey As ConnectionContext) As tblParameterEducation
        Get
            SyncLock m_Cache
                Dim row As tblParameterEducation = Nothing
                If Not m_Cache.TryGetValue(ConnectionKey.ConnectionKey, row) Then
                    Using oActor As New ParameterEducation(ConnectionKey)
                        row = oActor.GetParameterEducationNoCaching()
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
