Imports Tortenix.CoreV4
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports System.ServiceModel

''' <summary>
''' Client for the resource service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class Resource
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IResource)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("Resource", "Education"))
    End Function

    Public Sub UpdateResource(ByVal UpdateContext As UpdateContext, ByVal tblResource As tblResource)
        Client.UpdateResource(ConnectionKey, UpdateContext, tblResource)
    End Sub

    Public Function GetResource(ByVal Resource As System.Guid) As tblResource
        Return Client.GetResource(ConnectionKey, Resource)
    End Function

    Public Function GetResourceByRefID_SerialNo(ByVal SerialNo As String, ByVal RefID As String) As tblResource
        Return Client.GetResourceByRefID_SerialNo(ConnectionKey, SerialNo, RefID)
    End Function

    Public Function GetResourceExtract(ByVal dtoExtractResourceParameters As dtoExtractResourceParameters) As dtoExtactResult
        Return Client.GetResourceExtract(ConnectionKey, dtoExtractResourceParameters)
    End Function

    Public Function ResourceLookup(ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As List(Of dtoResourceLookup)
        Return Client.ResourceLookup(ConnectionKey, IncludeArchive, CompareColumnName, CompareValue)
    End Function

    ''' <summary>
    ''' Returns an empty string when valid, otherwise the message to show. A resource is found by
    ''' its Ref ID or its Serial No (as the imports and the hire screens do), so one of them is needed.
    ''' </summary>
    Public Function ValidateResource(tblResource As tblResource) As String
        If Trim(tblResource.RefID) = "" AndAlso Trim(tblResource.SerialNo) = "" Then Return "Please enter the Resource's Ref ID or Serial No"
        Return ""
    End Function

End Class
