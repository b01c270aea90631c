' Declares the task result service contract: a read by Guid, two lookup lists, single and list
' writes, and a transfer between two task results. Reads need only the ConnectionContext, while
' every write also takes an UpdateContext.
Imports System.ServiceModel
Imports Tortenix
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ITaskResult

#Region "tblTaskResult"

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetTaskResult(ConnectionKey As ConnectionContext,
                           TaskResult As Guid) As tblTaskResult

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function TaskResultLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoTaskResultLookup)

    ''' <summary>
    ''' Shares TaskResultLK's return type, so a caller can bind either result in the same way.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function AvailableOnlineTaskResultLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoTaskResultLookup)

    ''' <summary>
    ''' The parameter is named dtoTaskResult, but its type is tblTaskResult, the same row type the
    ''' list update takes.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateTaskResult(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           dtoTaskResult As tblTaskResult)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateTaskResultList(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           listTaskResult As List(Of tblTaskResult))

    ''' <summary>
    ''' Takes only the source and target Guids plus an UpdateContext, with no entity payload, so
    ''' what moves between the two is decided on the service side.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub TransferTaskResult(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           TransferFrom As Guid,
                           TransferTo As Guid)

#End Region

End Interface
