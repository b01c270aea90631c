' A WCF service contract for recording, expiring, counting and listing current users, keyed by a
' machine ID string. Each operation takes only a ConnectionContext plus plain values.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface ILicense

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetCurrentUsersCount(ByVal ConnectionKey As ConnectionContext) As Integer

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateCurrentUser(ByVal ConnectionKey As ConnectionContext, ByVal MachineID As String, ByVal UserLogonID As String)

    ''' <summary>
    ''' Takes only MachineID, not the logon ID, so an expiry is identified by machine alone.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub CurrentUserExpire(ByVal ConnectionKey As ConnectionContext, ByVal MachineID As String)

    ''' <summary>
    ''' Returns dtoCurrentUserInfo entries, while GetCurrentUsersCount returns only an Integer.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetCurrentUsers(ByVal ConnectionKey As ConnectionContext) As List(Of Tortenix.DataObject.dtoCurrentUserInfo)

End Interface
