' Declares the WCF service contract for SMS traffic: the sent-message log, delivery notifications
' and replies. Reads cover a log window by user and dates, the latest reply and delivery
' notification times, new replies for a user, and a capped list of recent replies. Writes take
' lists of log models or dtoSMSDeliveryNotification and dtoSMSReply items under an update context.
' GetSyncLease takes a machine id string and answers with a Boolean.
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface ISMSLog
    ''' <summary>
    ''' Both FromDate and ToDate are required, so every call asks for a bounded window of log rows
    ''' for one user.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetSMSLog(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UserID As Guid, ByVal FromDate As Date, ByVal ToDate As Date) As List(Of DataObject.Models.tblSMSLog)

    ''' <summary>
    ''' Despite the singular name, it takes a list of log models and writes them together.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateSMSLog(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal tblSMSLog As List(Of DataObject.Models.tblSMSLog))

    ''' <summary>
    ''' Returns a non-nullable Date, so the contract has no null value to signal that no reply
    ''' exists.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetLatestSMSReplyDateTime(ByVal ConnectionKey As DataObject.ConnectionContext) As Date

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetLatestSMSDeliveryNotificationDateTime(ByVal ConnectionKey As DataObject.ConnectionContext) As Date

    ''' <summary>
    ''' Takes delivery notifications as dtoSMSDeliveryNotification items rather than table models,
    ''' and writes them under an update context.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateSMSLogDeliveryNotifications(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal dtoSMSDeliveryNotifications As List(Of Manager.DataObject.dtoSMSDeliveryNotification))

    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Sub UpdateSMSReplies(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, ByVal dtoSMSReplys As List(Of Manager.DataObject.dtoSMSReply))

    ''' <summary>
    ''' Keyed only by a MachineId string, with a Boolean result and no duration or release operation
    ''' anywhere in this contract.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetSyncLease(ByVal ConnectionKey As DataObject.ConnectionContext, MachineId As String) As Boolean

    ''' <summary>
    ''' The only read in this contract that also takes an update context, alongside the user id
    ''' whose replies are returned.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetNewSMSReplies(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal UpdateContext As DataObject.UpdateContext, UserId As Guid) As List(Of DataObject.Models.tblSMSReply)

    ''' <summary>
    ''' NumberOfResults is the only bound on this read, which has no user or date filter.
    ''' </summary>
    <OperationContract()> _
    <OperationAttribute()> _
    <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()> _
    Function GetLatestSMSReplies(ByVal ConnectionKey As DataObject.ConnectionContext, NumberOfResults As Integer) As List(Of DataObject.Models.tblSMSReply)

End Interface
