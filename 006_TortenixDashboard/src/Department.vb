Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.Runtime.CompilerServices
Imports Tortenix.Connector.ConnectorSharedData
Imports Tortenix.IDataAccess

''' <summary>
''' Client for the Department service, plus validation and a cached department lookup.
''' </summary>
Public Class Department
    Inherits DashboardWCFClientBase(Of IDepartment)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub


    ''' <summary>
    ''' This abstract method needs to be overwritten by each Worker Base Class.
    ''' Its purpose is to provide the endpoint infrmation for the service.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Dim EndPoint As New EndpointAddress(DashboardCloudService.getEndpointAddress("Department", "Education"))
        Return EndPoint
    End Function

    ''' <summary>
    ''' Retrieves an instance of Department based on Department Id which is the Primary Key.
    ''' </summary>
    ''' <param name="Department">Department Id</param>
    ''' <returns>Returns an instance of tblDepartment.</returns>
    Public Function GetDepartment(Department As Guid) As tblDepartment

        ' The record is returned as received. Unlike GetDiaryVenue, change tracking is not started
        ' here.
        Dim tblDepartment = client.GetDepartment(ConnectionKey, Department)

        Return tblDepartment

    End Function

    ''' <summary>
    ''' Updates an individual instance of tblDepartment.
    ''' </summary>
    ''' <param name="UpdateContext">The Update Context for the operation.</param>
    ''' <param name="tblDepartment">A tblDepartment instance to be updated.</param>
    Public Sub UpdateDepartment(UpdateContext As UpdateContext, tblDepartment As tblDepartment)

        ' Unchanged records are not sent. If the call throws, AcceptAllChanges is skipped and the
        ' changes stay pending.
        If tblDepartment.HasChanges Then
            client.UpdateDepartment(ConnectionKey, UpdateContext, tblDepartment)
            tblDepartment.AcceptAllChanges()
        End If

    End Sub

    ''' <summary>
    ''' Returns an empty string when valid, otherwise the message to show. A Nothing description
    ''' also fails, because VB treats Nothing = "" as True.
    ''' </summary>
    Public Function ValidateDepartment(tblDepartment As tblDepartment) As String
        If tblDepartment.DepartmentDsc = "" Then Return "Please enter the Department description"
        Return ""
    End Function


    Public Function DepartmentLookup(IncludeArchive As Boolean) As List(Of dtoDepartmentLookup)

        Dim LookupRefreshDate As DateTime = Nothing
        Dim LookupCachePath As String = ""
        Dim rtnVal As DataObjectLookupBase(Of dtoDepartmentLookup) = Nothing
        Dim CoreService As New CoreV4.LookupBase(Of dtoDepartmentLookup)(ConnectionKey)

        ' Outside live, the "Department" cache is tried first. A Nothing result falls through to
        ' the service, and the fresh result is saved back. Live always calls the service.
        If Not isTortenixLive Then rtnVal = CoreService.GetLookupCache("Department")

        If rtnVal Is Nothing Then
            rtnVal = client.DepartmentLK(ConnectionKey)
            If Not isTortenixLive Then CoreService.SaveLookupCache(rtnVal)
        End If

        ' Add a secondary filter
        If IncludeArchive = False Then rtnVal.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.equals, False)

        Return rtnVal.GetFilteredLookupList
    End Function

End Class
