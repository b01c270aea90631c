' Declares a WCF contract for invoice sets: one read by Guid, a lookup over all sets, and a
' single-row save that also takes an UpdateContext.
Option Strict On
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IInvoiceSet

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetInvoiceSet(ConnectionKey As ConnectionContext, ByVal InvoiceSetId As System.Guid) As Tortenix.DataObject.Models.tblInvoiceSet

    ''' <summary>
    ''' Takes no key beyond the connection and returns the shared lookup wrapper holding
    ''' dtoInvoiceSetLookup items.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function InvoiceSetLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of Tortenix.DataObject.dtoInvoiceSetLookup)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateInvoiceSet(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblInvoiceSet As Tortenix.DataObject.Models.tblInvoiceSet)

End Interface
