' Fetches and saves a single returned receipt through a WCF service, each call passing the
' ConnectionKey held by the base class. The service address comes from the shared cloud lookup for
' the Education area.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.Models.tblReturnedReceipt
Imports System.ServiceModel
Imports Tortenix.Connector
Imports Tortenix.Core
Imports Tortenix.Insight
Imports Tortenix.CoreV4
Imports Tortenix.DataObject


Public Class ReturnedReceipt
    Inherits DashboardWCFClientBase(Of IDataAccess.IReturnedReceipt)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ReturnedReceipt", "Education"))
    End Function

    Public Function GetReturnedReceipt(ByVal ReturnedReceipt As Guid) As tblReturnedReceipt
        Dim tblReturnedReceipt As tblReturnedReceipt
        tblReturnedReceipt = Client.GetReturnedReceipt(ConnectionKey, ReturnedReceipt)
        Return tblReturnedReceipt
    End Function
    Public Sub UpdateReturnedReceipt(ByVal UpdateContext As UpdateContext, tblReturnedReceipt As tblReturnedReceipt)
        ' The record is sent only when it has changes, but AcceptAllChanges runs either way once
        ' no exception is thrown.
        If tblReturnedReceipt.HasChanges Then Client.UpdateReturnedReceipt(ConnectionKey, UpdateContext, tblReturnedReceipt)
        tblReturnedReceipt.AcceptAllChanges()
    End Sub


End Class
