' Wraps the Education contract-rate service for the dashboard. It fetches and saves single
' tblContractRate records, checks a record before it is saved, and builds the contract-rate lookup
' list. Records from GetContractRate have tracking started, and UpdateContractRate only calls the
' service when that tracking reports changes.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Imports Tortenix.IDataAccess
Imports Tortenix.Insight

Public Class ContractRate
    Inherits DashboardWCFClientBase(Of IContractRate)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ContractRate", "Education"))
    End Function

    ''' <summary>
    ''' StartTrackingAll is called before the record is handed back, so later edits can be seen by
    ''' the HasChanges check in UpdateContractRate.
    ''' </summary>
    Public Function GetContractRate(ByVal ContractRate As Guid) As Tortenix.DataObject.Models.tblContractRate
        Dim o = Client.GetContractRate(ConnectionKey, ContractRate)
        o.StartTrackingAll()
        Return o
    End Function

    Public Sub UpdateContractRate(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblContractRate As tblContractRate)
        If tblContractRate.HasChanges Then
            Client.UpdateContractRate(ConnectionKey, UpdateContext, tblContractRate)
            ' Changes are accepted only after the service call returns. If the call throws, the
            ' record stays marked as changed and can be sent again.
            tblContractRate.AcceptAllChanges()
        End If
    End Sub

    Public Function GetContractRateDsc(ByVal ContractRate As Guid) As String
        Return GetContractRate(ContractRate).ContractRateDsc
    End Function

    ''' <summary>
    ''' Returns "" when the record is valid, otherwise the message to show. In Visual Basic a
    ''' Nothing description also equals "", so it fails too.
    ''' </summary>
    Public Function ValidateContactRate(ByVal tblContactRate As tblContractRate) As String
        If tblContactRate.ContractRateDsc = "" Then
            Return "Please enter the contract rate description"
        Else
            Return ""
        End If

    End Function

    Public Function ContractRateLookup(ByVal IncludeArchive As Boolean) As List(Of Tortenix.DataObject.dtoContractRateLookup)
        Dim lkContractRate As DataObjectLookupBase(Of dtoContractRateLookup) = Nothing
        Dim DAL As LookupBase(Of dtoContractRateLookup) = New LookupBase(Of dtoContractRateLookup)(ConnectionKey)

        ' The local cache is consulted only when isTortenixLive is False; when it is True, every
        ' call goes to the service.
        If Connector.ConnectorSharedData.isTortenixLive = False Then lkContractRate = DAL.GetLookupCache("ContractRate")

        If lkContractRate Is Nothing Then
            lkContractRate = Client.ContractRateLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then DAL.SaveLookupCache(lkContractRate)
        End If

        If IncludeArchive = False Then
            ' With IncludeArchive False, only rows whose Archive column equals False are returned
            ' by GetFilteredLookupList.
            lkContractRate.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.isEqualTo, False)
        End If

        Return lkContractRate.GetFilteredLookupList()

    End Function

End Class
