' A WCF service contract for reading ledger codes by their own key or by an activity rate,
' fetching a lookup of ledger codes, and saving one code or a list. Every operation takes a
' ConnectionContext first, and both save operations also need an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface ILedgerCode

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetLedgerCode(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal LedgerCodeId As Guid) As Tortenix.DataObject.Models.tblLedgerCode

    ''' <summary>
    ''' Returns a single tblLedgerCode for an activity rate Guid rather than a list.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetLedgerCodeByActivityRate(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal ActivityRate As Guid) As Tortenix.DataObject.Models.tblLedgerCode

    ''' <summary>
    ''' Returns a DataObjectLookupBase wrapping dtoLedgerCodeLookup items rather than full
    ''' tblLedgerCode rows.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function LedgerCodeLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoLedgerCodeLookup)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateLedgerCode(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblLedgerCode As Tortenix.DataObject.Models.tblLedgerCode)

    ''' <summary>
    ''' The list form of UpdateLedgerCode, so several codes travel in one message.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateLedgerCodeList(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listLedgerCode As List(Of Tortenix.DataObject.Models.tblLedgerCode))

End Interface
