' Declares the WCF contract for gift aid reads, returning only dto types, so the Models namespace
' is not imported. It lists invoices and returns each invoice's lines and payments, in a
' group-member form and a general form keyed by InvoiceID.
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
<ServiceContract()>
Public Interface IGiftAid

    <OperationContract(Name:="GetGroupMemberInvoiceLinesAndPaymentsByInvoiceID")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetGroupMemberInvoiceLinesAndPaymentsByInvoiceID(ConnectionKey As ConnectionContext, InvoiceID As Guid) As List(Of dtoGiftAidInvoiceLine)

    ''' <summary>
    ''' Takes two separate date ranges, one for invoice dates and one for GA registration dates,
    ''' plus a GroupMembershipOnly flag.
    ''' </summary>
    <OperationContract(Name:="GetGroupMemberInvoiceList")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetGroupMemberInvoiceList(ConnectionKey As ConnectionContext, GroupMembershipOnly As Boolean, InvoicefromDate As Date, InvoiceToDate As Date, GARegisteredFromDate As Date, GARegisteredToDate As Date) As List(Of dtoGiftAidInvoice)


    <OperationContract(Name:="GetInvoiceLinesAndPaymentsByInvoiceID")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetInvoiceLinesAndPaymentsByInvoiceID(ConnectionKey As ConnectionContext, InvoiceID As Guid) As List(Of dtoGiftAidInvoiceLine)

End Interface
