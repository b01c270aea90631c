' A WCF service contract for online tuition records and their lines, and for online applications.
' It reads a tuition record by its own Guid, or finds its Guid from a payment Guid. It saves a
' tuition record, a single line, a list of records, or an application. Every operation takes a
' ConnectionContext first, and each save also needs an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IOnlineTuition

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetOnlineTuition(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal OnlineTuitionID As Guid) As Tortenix.DataObject.Models.tblOnlineTuition

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateOnlineTuition(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblOnlineTuition As Tortenix.DataObject.Models.tblOnlineTuition)

    ''' <summary>
    ''' Saves one tblOnlineTuitionLine on its own, so a line can be written without resending its
    ''' parent tblOnlineTuition.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateOnlineTuitionLine(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblOnlineTuitionLine As Tortenix.DataObject.Models.tblOnlineTuitionLine)

    ''' <summary>
    ''' Maps a PaymentID to an online tuition Guid. A client can pass the result to GetOnlineTuition
    ''' to fetch the full record.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetOnlineTuitionID(ByVal ConnectionKey As ConnectionContext, ByVal PaymentID As Guid) As Guid

    ''' <summary>
    ''' The list form of UpdateOnlineTuition, so several records travel in one message.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateOnlineTuitionList(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listOnlineTuition As List(Of Tortenix.DataObject.Models.tblOnlineTuition))

    ''' <summary>
    ''' Saves a tblOnlineApplication through the same ConnectionContext and UpdateContext pattern as
    ''' the tuition saves.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateOnlineApplication(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblOnlineApplication As tblOnlineApplication)

End Interface
