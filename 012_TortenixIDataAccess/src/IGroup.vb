' Declares the WCF contract for groups and their members: reads of one group by Guid or by name,
' lists by billing type or of groups available online, member reads, a lookup, an extract, and
' saves for single rows or whole lists. Each operation takes a ConnectionContext first, and each
' Sub also takes an UpdateContext, so no save can be sent without one.
Option Strict On
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IGroup

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGroup(ConnectionKey As ConnectionContext, ByVal GroupID As System.Guid) As Tortenix.DataObject.Models.tblGroup

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GroupLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of Tortenix.DataObject.dtoGroupLookup)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGroup(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGroup As Tortenix.DataObject.Models.tblGroup)

    ''' <summary>
    ''' Takes one tblGroupMember despite the plural name. UpdateGroupMembersList is the form that
    ''' sends many members in one call.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGroupMembers(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGroupMember As Tortenix.DataObject.Models.tblGroupMember)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGroupList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listGroup As List(Of Tortenix.DataObject.Models.tblGroup))

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGroupMembersList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listGroup As List(Of Tortenix.DataObject.Models.tblGroupMember))

    ''' <summary>
    ''' Returns dtoExtactResult, the same result type that IGovernor1.GetGovernorExtract uses.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGroupExtract(ConnectionKey As ConnectionContext, dtoExtractGroupParameters As Tortenix.DataObject.dtoExtractGroupParameters) As Tortenix.DataObject.dtoExtactResult

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGroupMembers(ConnectionKey As ConnectionContext, ByVal GroupID As System.Guid) As List(Of Tortenix.DataObject.Models.tblGroupMember)

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGroupsByBillingType(ConnectionKey As ConnectionContext, ByVal BillingType As Guid) As List(Of Tortenix.DataObject.Models.tblGroup)

    ''' <summary>
    ''' Looks a group up by its name string instead of its Guid, and the signature returns one
    ''' tblGroup, not a list.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGroupByName(ConnectionKey As ConnectionContext, ByVal GroupName As String) As Tortenix.DataObject.Models.tblGroup

    ''' <summary>
    ''' Has identical parameters to UpdateGroup, so the contract cannot tell the two apart; the
    ''' operation name is the only way a client chooses between them.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGroupWithoutAudit(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGroup As Tortenix.DataObject.Models.tblGroup)

    ''' <summary>
    ''' Takes a member Guid and returns one row. IGroupMember.GetGroupMember instead takes a PupilID
    ''' and returns a list; the names can coincide because each contract has its own operations.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGroupMember(ConnectionKey As ConnectionContext, ByVal GroupMember As System.Guid) As Tortenix.DataObject.Models.tblGroupMember

    ''' <summary>
    ''' Takes no filter and returns dtoLiveVenueLookup items rather than tblGroup models.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGroupsAvailableOnline(ConnectionKey As ConnectionContext) As List(Of Tortenix.DataObject.dtoLiveVenueLookup)

End Interface
