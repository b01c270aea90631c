' Serves invoice sets from the remote service in the EducationFinance area. A record is fetched by
' ID with tracking started, checked locally for its required descriptions, and sent back only when
' it has tracked changes. The lookup list comes from a local cache when not live, otherwise from
' the service, and hides archived sets unless asked to include them.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Public Class InvoiceSet
    Inherits DashboardWCFClientBase(Of IDataAccess.IInvoiceSet)

    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("InvoiceSet", "EducationFinance"))
    End Function

    Public Function GetInvoiceSet(ByVal InvoiceSetId As Guid) As DataObject.Models.tblInvoiceSet

        Dim dto As DataObject.Models.tblInvoiceSet = Client.GetInvoiceSet(ConnectionKey, InvoiceSetId)
        dto.StartTrackingAll()

        Return dto
    End Function

    Public Sub UpdateInvoiceSet(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblInvoiceSet As DataObject.Models.tblInvoiceSet)
        'Check Payload
        If tblInvoiceSet.HasChanges = False Then
            Exit Sub
        End If

        Client.UpdateInvoiceSet(ConnectionKey, UpdateContext, tblInvoiceSet)
        tblInvoiceSet.AcceptAllChanges()

    End Sub
    Public Function ValidateInvoiceSet(ByVal tblInvoiceSet As DataObject.Models.tblInvoiceSet) As String
        ' The description is checked before the short description, so when both are blank only the
        ' description message comes back; the success result is returned only when both are
        ' non-blank after trimming.
        If tblInvoiceSet.InvoiceSetDsc.Trim() = "" Then
            Return "Please enter the Invoice Set's description"
        Else
            If tblInvoiceSet.InvoiceSetShortDsc.Trim() = "" Then
                Return "Please enter the Invoice Set's short description"
            Else
                Return ""
            End If
        End If
    End Function

    Public Function InvoiceSetLookup(ByVal IncludeArchive As Boolean) As List(Of DataObject.dtoInvoiceSetLookup)

        Dim LookupListObj As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoInvoiceSetLookup) = Nothing
        Dim Workings As New CoreV4.LookupBase(Of DataObject.dtoInvoiceSetLookup)(ConnectionKey)
        ' When not live, the cache is tried first and refilled from the service on a miss; when
        ' live, the service is called every time and nothing is cached.
        If Tortenix.Connector.ConnectorSharedData.isTortenixLive = False Then LookupListObj = Workings.GetLookupCache("InvoiceSet")
        If LookupListObj Is Nothing Then
            LookupListObj = Client.InvoiceSetLK(ConnectionKey)
            If Tortenix.Connector.ConnectorSharedData.isTortenixLive = False Then Workings.SaveLookupCache(LookupListObj)
        End If
        ' The filter is added after any cache save, and only when archived sets are to be hidden.
        If IncludeArchive = False Then LookupListObj.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        Return LookupListObj.GetFilteredLookupList

    End Function


End Class
