' WCF service contract for the education parameter row, selected only by the ConnectionContext
' passed to every operation. Clients choose between the cached read and the uncached read. They
' write the row back through the update, which also takes an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IParameterEducation

    ''' <summary>
    ''' The cached read wraps the row in dtoCacheItem, while GetParameterEducationNoCaching returns
    ''' the bare tblParameterEducation row.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetParameterEducation(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext) As dtoCacheItem(Of tblParameterEducation)

    ''' <summary>
    ''' The caller passes the complete row, since no narrower update is offered, and waits for the
    ''' reply because the operation is not one-way.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateParameterEducation(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblParameterEducation As Tortenix.DataObject.Models.tblParameterEducation)

    ''' <summary>
    ''' The fully qualified return type names the same model class that the cached read wraps in
    ''' dtoCacheItem.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetParameterEducationNoCaching(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext) As Tortenix.DataObject.Models.tblParameterEducation
End Interface
