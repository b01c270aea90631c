' WCF service contract for loans: one row fetched by its Guid, a lookup list for pickers, and
' writes of either a single row or a whole list. Every operation takes the ConnectionContext
' first, and both writes also take an UpdateContext. Each operation carries the same three
' attributes.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

''' <summary>
''' Single and list updates are separate operations because WCF does not allow operation overloads.
''' </summary>
<ServiceContract()>
Public Interface ILoan

    ''' <summary>
    ''' The method name becomes the operation name in the wire contract, so renaming it breaks
    ''' existing clients.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetLoan(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal Loan As Guid) As Tortenix.DataObject.Models.tblLoan

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateLoan(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblLoan As Tortenix.DataObject.Models.tblLoan)
    
    ''' <summary>
    ''' Callers receive dtoLoanLookup items wrapped in DataObjectLookupBase.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function LoanLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoLoanLookup)

    ''' <summary>
    ''' This is not marked one-way, so the caller waits for the reply and any service fault reaches
    ''' it, as with UpdateLoan.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateLoanList(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listLoan As List(Of Tortenix.DataObject.Models.tblLoan))

End Interface
