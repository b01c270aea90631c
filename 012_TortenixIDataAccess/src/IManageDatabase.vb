' A WCF service contract for database housekeeping: checking whether a record can be deleted, and
' creating, applying and reversing data anonymisation. Every operation takes a ConnectionContext
' and returns a String.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IManageDatabase

    ''' <summary>
    ''' Takes the record's Guid and the name of its key field as a String, and reports back as a
    ''' String rather than a Boolean.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function CheckDeleteAllowed(ByVal ConnectionKey As ConnectionContext, ID As Guid, KeyFieldName As String) As String

    ''' <summary>
    ''' The only anonymisation call with options: a CutOffDate and IgnoreDebtorBalances.
    ''' AnonyniseData and UnAnonyniseData take only the connection.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function AnonyniseDataCreate(ByVal ConnectionKey As ConnectionContext, CutOffDate As Date, IgnoreDebtorBalances As Boolean) As String

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function AnonyniseData(ByVal ConnectionKey As ConnectionContext) As String

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function UnAnonyniseData(ByVal ConnectionKey As ConnectionContext) As String

End Interface
