' Declares a WCF contract that reads one interest-received record by its TransID and saves either
' one record or a list. Each save also takes an UpdateContext after the ConnectionContext.
Option Strict On
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IInterestReceived

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetInterestReceived(ConnectionKey As ConnectionContext, ByVal TransID As System.Guid) As Tortenix.DataObject.Models.tblInterestReceived

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateInterestReceived(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblInterestReceived As Tortenix.DataObject.Models.tblInterestReceived)

    ''' <summary>
    ''' List form of UpdateInterestReceived, sending every record in one WCF message instead of one
    ''' call per record.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateInterestReceivedList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listInterestReceived As List(Of Tortenix.DataObject.Models.tblInterestReceived))

End Interface
