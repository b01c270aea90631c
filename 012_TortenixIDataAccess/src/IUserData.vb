' Reads a wrapUserData for one FunctionKey string and record Guid, and writes the same wrapper
' type back with an UpdateContext, so an edited read result can be passed straight to the update.
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IUserData

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetUserData(ConnectionKey As ConnectionContext,
                 FunctionKey As String,
                 KeyValue As Guid) As wrapUserData

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateUserData(ConnectionKey As ConnectionContext,
                  UpdateContext As UpdateContext,
                  wrapUserData As wrapUserData)

End Interface
