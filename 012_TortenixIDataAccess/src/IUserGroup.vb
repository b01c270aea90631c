' Declares the user group service contract: a read by Guid, a lookup list and a single-row write.
Imports System.ServiceModel
Imports Tortenix
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface IUserGroup

#Region "tblUserGroup"

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetUserGroup(ConnectionKey As ConnectionContext,
                             UserGroup As Guid) As tblUserGroup

    ''' <summary>
    ''' Returns the DataObjectLookupBase wrapper over dtoUserGroupLookup, not full tblUserGroup
    ''' rows.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function UserGroupLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoUserGroupLookup)

    ''' <summary>
    ''' There is no list update in this contract, so each group is saved in its own call.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateUserGroup(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           tblUserGroup As tblUserGroup)

#End Region


End Interface
