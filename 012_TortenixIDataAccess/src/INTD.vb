' A WCF service contract for NTD records: reading one by Guid through GetNTD or CheckNTD, fetching
' a lookup, and saving one or a list. Every operation takes a ConnectionContext first, and both
' save operations also need an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface INTD

    ''' <summary>
    ''' The key is passed as ContactID, a Guid, while CheckNTD names the same kind of argument NTD.
    ''' Both return tblNTD.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetNTD(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal ContactID As System.Guid) As Tortenix.DataObject.Models.tblNTD

    ''' <summary>
    ''' Returns dtoNTDLookup items wrapped in DataObjectLookupBase rather than tblNTD rows.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function NTDLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoNTDLookup)
    
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateNTD(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblNTD As Tortenix.DataObject.Models.tblNTD)
    
    ''' <summary>
    ''' The list form of UpdateNTD, so several records travel in one message.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateNTDList(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblNTDs As List(Of Tortenix.DataObject.Models.tblNTD))

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function CheckNTD(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal NTD As System.Guid) As Tortenix.DataObject.Models.tblNTD

End Interface
