' Wraps the cash service. It fetches a tblCash record with tracking started and saves it only when
' it has changes. It also checks the record's name and serves a lookup list that is cached locally
' while ConnectorSharedData.isTortenixLive is False.
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports Tortenix.IDataAccess

Public Class Cash
    Inherits DashboardWCFClientBase(Of ICash)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("Cash", "EducationFinance"))
    End Function

    Public Function GetCash(Cash As Guid) As DataObject.Models.tblCash
        Dim res = Client.GetCash(ConnectionKey, Cash)
        res.StartTrackingAll()
        Return res
    End Function
    Public Sub UpdateCash(UpdateContext As DataObject.UpdateContext, tblCash As DataObject.Models.tblCash)
        If tblCash.HasChanges Then
            Client.UpdateCash(ConnectionKey, UpdateContext, tblCash)
            tblCash.AcceptAllChanges()
        End If
    End Sub
    ''' <summary>
    ''' Returns an empty string when the record passes and the message otherwise; CashName is the
    ''' only field checked.
    ''' </summary>
    Public Function ValidateCash(tblCash As DataObject.Models.tblCash) As String
        If tblCash.CashName = "" Then
            ValidateCash = "Please enter the Cash description"
        Else
            ValidateCash = ""
        End If
    End Function
    ''' <summary>
    ''' Makes a full GetCash service call, including StartTrackingAll, just to read one field.
    ''' </summary>
    Public Function GetCashName(Cash As Guid) As String
        GetCashName = GetCash(Cash).CashName
    End Function
    ''' <summary>
    ''' When isTortenixLive is False, the "Cash" cache is tried first and a service result is saved
    ''' back to it. When it is True, the cache is neither read nor written, so every call goes to
    ''' the service.
    ''' </summary>
    Public Function CashLookup(IncludeArchive As Boolean) As List(Of DataObject.dtoCashLookup)
        Dim LookupData As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoCashLookup) = Nothing
        Dim documentLookupCache As New CoreV4.LookupBase(Of DataObject.dtoCashLookup)(ConnectionKey)
        If ConnectorSharedData.isTortenixLive = False Then
            LookupData = documentLookupCache.GetLookupCache("Cash")
        End If
        If LookupData Is Nothing Then
            LookupData = Client.CashLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then documentLookupCache.SaveLookupCache(LookupData)
        End If
        ' With IncludeArchive False, rows whose Archive is True are filtered out; with True, every
        ' row from LookupData is returned.
        If IncludeArchive = False Then
            LookupData.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.IsEqualTo, False)
        End If
        Return LookupData.GetFilteredLookupList
    End Function
End Class
