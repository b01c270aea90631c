' Declares a WCF contract that reads one interest-paid record by its TransID and saves either one
' record or a list. Each save also takes an UpdateContext after the ConnectionContext.
Option Strict On
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IInterestPaid

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetInterestPaid(ConnectionKey As ConnectionContext, ByVal TransID As System.Guid) As Tortenix.DataObject.Models.tblInterestPaid

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateInterestPaid(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblInterestPaid As Tortenix.DataObject.Models.tblInterestPaid)

    ''' <summary>
    ''' List form of UpdateInterestPaid, sending every record in one WCF message instead of one call
    ''' per record.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateInterestPaidList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listInterestPaid As List(Of Tortenix.DataObject.Models.tblInterestPaid))

End Interface
