' Declares the VAT code service contract: a read by Guid, a lookup list, and single and list
' writes, each write paired with an UpdateContext.
Imports System.ServiceModel
Imports Tortenix
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface IVATCode

#Region "tblVatCode"

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetVATCode(ConnectionKey As ConnectionContext,
                             VATCode As Guid) As tblVATCode

    ''' <summary>
    ''' Returns the lookup wrapper over dtoVatCodeLookup rather than tblVATCode rows.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function VATCodeLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoVatCodeLookup)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateVATCode(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           tblVATCode As tblVATCode)

    ''' <summary>
    ''' Sends a list of VAT codes under one UpdateContext, instead of one UpdateVATCode call per
    ''' code.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateVATCodeList(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           tblVATCodes As List(Of tblVATCode))

#End Region

End Interface
