' Declares the WCF operations for expense records: fetch one by Guid, get a lookup of
' dtoExpenseLookup, and save one record or a list. Each save needs an UpdateContext alongside the
' ConnectionContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface IExpense

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetExpense(ConnectionKey As ConnectionContext, Expense As Guid) As tblExpense

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function ExpenseLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoExpenseLookup)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateExpense(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblExpense As tblExpense)

    ''' <summary>
    ''' The list form sends several expenses in one request instead of one call per record.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateExpenseList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listExpense As List(Of tblExpense))

End Interface
