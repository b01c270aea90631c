' Declares a WCF service contract for committees, their members, member types and meetings.
' Committees and member types each have a fetch by Guid, a lookup set and a single-record save.
' Members are read as tblCommitteeMember lists, either by committee or by contact. Meetings are
' read by committee or by member and are saved only as a list.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ICommittee
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCommittee(ByVal ConnectionKey As ConnectionContext, ByVal Committee As Guid) As tblCommittee
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function CommitteeLK(ByVal ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoCommitteeLookup)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCommittee(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCommittee As tblCommittee)
    ''' <summary>
    ''' GetCommitteeMembers and GetCommitteesByContact return the same element type,
    ''' tblCommitteeMember. One row type therefore serves queries keyed by a committee Guid and by a
    ''' contact Guid.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCommitteeMembers(ByVal ConnectionKey As ConnectionContext, ByVal Committee As Guid) As List(Of tblCommitteeMember)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCommitteesByContact(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As List(Of tblCommitteeMember)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetCommitteeMemberType(ByVal ConnectionKey As ConnectionContext, ByVal CommitteeMemberType As Guid) As tblCommitteeMemberType
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function CommitteeMemberTypeLK(ByVal ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoCommitteeMemberTypeLookup)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateCommitteeMemberType(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCommitteeMemberType As tblCommitteeMemberType)
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetMeetingsByCommittee(ByVal ConnectionKey As ConnectionContext, ByVal Committee As Guid) As List(Of tblCommitteeMeeting)
    ''' <summary>
    ''' GetMeetingsByMember takes a ContactID, the same kind of key as GetCommitteesByContact,
    ''' rather than the Guid of a member record.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Function GetMeetingsByMember(ByVal ConnectionKey As ConnectionContext, ByVal ContactID As Guid) As List(Of tblCommitteeMeeting)
    ''' <summary>
    ''' Meetings have no single-record save in this contract. UpdateMeetingList takes the whole List
    ''' of tblCommitteeMeeting together with the UpdateContext.
    ''' </summary>
    <OperationContract()> <DataObject.Operation()> <Manager.DataObject.SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateMeetingList(ByVal ConnectionKey As ConnectionContext, Byval UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCommitteeMeetingList As List(Of tblCommitteeMeeting))
End Interface
