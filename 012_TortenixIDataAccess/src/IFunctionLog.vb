' Declares the WCF contract that saves and reads, per user Guid, a map of String keys to Integer
' counts.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
<ServiceContract()>
Public Interface IFunctionLog

    ''' <summary>
    ''' The wire name UpdateFunctionLogEntries differs from the method name UpdateFunctionLog;
    ''' clients see only the former.
    ''' </summary>
    <OperationContract(Name:="UpdateFunctionLogEntries")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateFunctionLog(ConnectionKey As ConnectionContext, UserID As Guid, FunctionLogEntries As Dictionary(Of String, Integer))

    <OperationContract(Name:="GetFunctionLogEntries")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetFunctionLogEntries(ConnectionKey As ConnectionContext, UserID As Guid) As Dictionary(Of String, Integer)

End Interface
