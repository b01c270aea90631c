' Declares the WCF contract to read a tblCurrentUser by UserID and to save one under an
' UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface ICurrentUser

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetCurrentUser(ByVal ConnectionKey As ConnectionContext, ByVal UserID As Guid) As tblCurrentUser

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateCurrentUser(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblCurrentUser As tblCurrentUser)

End Interface
