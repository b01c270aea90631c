' Declares one WCF operation that stores a tblErrorLog; unlike the update calls elsewhere it takes
' no UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface IErrorLog

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub InsertErrorLog(ConnectionKey As ConnectionContext, tblErrorLog As tblErrorLog)

End Interface
