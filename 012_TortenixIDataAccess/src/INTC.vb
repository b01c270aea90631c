' A WCF service contract for NTC records: a lookup, reading one by Guid through GetNTC or
' CheckNTC, and saving one or a list. Every operation takes a ConnectionContext first, and both
' save operations also need an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface INTC

    ''' <summary>
    ''' Returns dtoNTCLookup items wrapped in DataObjectLookupBase rather than full tblNTC rows.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function NTCLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoNTCLookup)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateNTCList(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listNTC As List(Of Tortenix.DataObject.Models.tblNTC))

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetNTC(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal NTC As Guid) As Tortenix.DataObject.Models.tblNTC

    ''' <summary>
    ''' Has the same parameters and return type as GetNTC, so the two differ only by operation name
    ''' on the wire.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function CheckNTC(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal NTC As Guid) As Tortenix.DataObject.Models.tblNTC

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateNTC(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblNTC As Tortenix.DataObject.Models.tblNTC)

End Interface
