Imports System.ComponentModel
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.Enums
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.DataObject
Imports System.Runtime.CompilerServices
Imports Tortenix.DataObject.tvps
Imports Tortenix.Connector.ConnectorSharedData

''' <summary>
''' Client for the debtor billing adjustment service. Every call passes the ConnectionKey that was
''' given to the constructor.
''' </summary>
Public Class DebtorBillingAdjustment
    Inherits DashboardWCFClientBase(Of IDebtorBillingAdjustment)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    ''' <summary>
    ''' This abstract method needs to be overwritten by each Worker Base Class.
    ''' Its purpose is to provide the endpoint infrmation for the service.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As EndpointAddress
        ' The address is looked up by the service name "DebtorBillingAdjustment" under
        ' "EducationFinance".
        Dim EndPoint As New EndpointAddress(DashboardCloudService.getEndpointAddress("DebtorBillingAdjustment", "EducationFinance"))
        Return EndPoint
    End Function

    ''' <summary>
    ''' Retrieves a list of Debtor Adjustments based on Debtor Id.
    ''' </summary>
    ''' <param name="Debtor">Debtor Id</param>
    ''' <returns>Returns a BindingList of tblDebtorBillingAdjustment.</returns>
    Public Function GetDebtorBillingAdjustment(Debtor As Guid) As BindingList(Of tblDebtorBillingAdjustment)

        Dim detailList = New BindingList(Of tblDebtorBillingAdjustment)

        ' ToList materialises the service result, and the BindingList wraps it for data binding. A
        ' Nothing result throws here instead of giving an empty list.
        detailList = New BindingList(Of tblDebtorBillingAdjustment)(client.GetDebtorBillingAdjustments(ConnectionKey, Debtor).ToList)

        Return detailList

    End Function

    ''' <summary>
    ''' Updates an individual instance of tblDebtorBillingAdjustment.
    ''' </summary>
    ''' <param name="UpdateContext">The Update Context for the operation.</param>
    ''' <param name="tblDebtorBillingAdjustment">A tblDebtorBillingAdjustment instance to be updated.</param>
    Public Sub UpdateDebtorBillingAdjustment(UpdateContext As UpdateContext, tblDebtorBillingAdjustment As tblDebtorBillingAdjustment)

        ' Unchanged records make no service call. Changes are accepted only after the update
        ' returns, so if the call throws they stay pending and a retry sends them again.
        If tblDebtorBillingAdjustment.HasChanges Then
            client.UpdateDebtorBillingAdjustment(ConnectionKey, UpdateContext, tblDebtorBillingAdjustment)
            tblDebtorBillingAdjustment.AcceptAllChanges()
        End If


    End Sub

    ''' <summary>
    ''' Updates a batch of tblDebtorBillingAdjustments.
    ''' </summary>
    ''' <param name="UpdateContext">The Update Context for the operation.</param>
    ''' <param name="tblDebtorBillingAdjustmentlist">A list of tblDebtorBillingAdjustments to be updated or inserted.</param>
    Public Sub UpdateDebtorBillingAdjustments(UpdateContext As UpdateContext, tblDebtorBillingAdjustmentlist As List(Of tblDebtorBillingAdjustment))

        ' Only changed rows are sent. An empty list, or one with no changes, makes no service
        ' call.
        Dim tblDebtorBillingAdjustmentChanges As List(Of tblDebtorBillingAdjustment) = (From O In tblDebtorBillingAdjustmentlist Where O.HasChanges).ToList

        If (tblDebtorBillingAdjustmentChanges.Count > 0) Then
            client.UpdateDebtorBillingAdjustments(ConnectionKey, UpdateContext, tblDebtorBillingAdjustmentChanges)
            ' Changes are accepted on the full input list, not just the rows that were sent, and
            ' only after the batch call returns.
            tblDebtorBillingAdjustmentlist.AcceptAllChanges()
        End If

    End Sub

End Class
