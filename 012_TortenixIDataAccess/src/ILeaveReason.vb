' Declares a WCF contract for leave reasons: one read by Guid, a lookup over all reasons, and
' saves for one reason or a list. Each save also takes an UpdateContext after the
' ConnectionContext.
Option Strict On
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface ILeaveReason

    ''' <summary>
    ''' The parameter named LeaveReason is the Guid key of the row to read.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetLeaveReason(ConnectionKey As ConnectionContext, ByVal LeaveReason As System.Guid) As Tortenix.DataObject.Models.tblLeaveReason

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateLeaveReason(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblLeaveReason As Tortenix.DataObject.Models.tblLeaveReason)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function LeaveReasonLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of Tortenix.DataObject.dtoLeaveReasonLookup)

    ''' <summary>
    ''' List form of UpdateLeaveReason, sending every reason in one message.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateLeaveReasonList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listLeaveReason As List(Of Tortenix.DataObject.Models.tblLeaveReason))

End Interface
