' Client-side wrapper for the school type service that fetches, saves and validates school type
' records and builds the school type lookup list. Outside the live release the lookup is served
' from a local cache. In the live release it always comes from the service. Either way, archived
' rows can then be filtered out.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Public Class SchoolType
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.ISchoolType)
    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("SchoolType", "Education"))
    End Function
    Public Function GetSchoolType(SchoolType As System.Guid) As DataObject.Models.tblSchoolType

        GetSchoolType = Client.GetSchoolType(ConnectionKey, SchoolType)

    End Function
    Public Sub UpdateSchoolType(UpdateContext As DataObject.UpdateContext, tblSchoolType As DataObject.Models.tblSchoolType)

        If tblSchoolType.HasChanges Then
            Client.UpdateSchoolType(ConnectionKey, UpdateContext, tblSchoolType)
        End If
        ' We need to accept all changes on the object, so if we save again, no change is detected
        tblSchoolType.AcceptAllChanges()

    End Sub
    Public Function GetSchoolTypeDsc(SchoolType As System.Guid) As String

        ' Fetches the full record and returns only its description, so each call costs one service
        ' round trip.
        GetSchoolTypeDsc = GetSchoolType(SchoolType).SchoolTypeDsc

    End Function
    Public Function ValidateSchoolType(tblSchoolType As DataObject.Models.tblSchoolType) As String

        ' Only an empty description is rejected. A description made only of spaces passes, because
        ' it is not trimmed.
        If tblSchoolType.SchoolTypeDsc = "" Then
            Return "Please enter the school type description"
        End If


        Return ""
    End Function
    Public Function SchoolTypeLookup(ByVal IncludeArchive As Boolean) As List(Of DataObject.dtoSchoolTypeLookup)
        Dim SchoolTypeList As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoSchoolTypeLookup) = Nothing
        Dim LookupBase As New CoreV4.LookupBase(Of DataObject.dtoSchoolTypeLookup)(ConnectionKey)
        ' Outside the live release the cache is tried first under the key "SchoolType". In the
        ' live release the variable stays Nothing, so the service is always called.
        If Not Connector.ConnectorSharedData.isTortenixLive Then SchoolTypeList = LookupBase.GetLookupCache("SchoolType")
        If SchoolTypeList Is Nothing Then
            SchoolTypeList = Client.SchoolTypeLK(ConnectionKey)
            ' A freshly fetched list is stored for later calls, but only outside the live release.
            If Not Connector.ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(SchoolTypeList)
        End If
        If Not IncludeArchive Then
            ' Rows whose Archive column is True are removed, and GetFilteredLookupList returns
            ' only the rows that pass the filters.
            SchoolTypeList.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If
        SchoolTypeLookup = SchoolTypeList.GetFilteredLookupList
    End Function

End Class
