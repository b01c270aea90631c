' Declares a WCF contract for group waiting-list entries, which can be read by pupil or by group
' and saved either one at a time or as a list. Every operation takes a ConnectionContext first,
' and both updates also take an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IGroupWaitingList

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGroupWaitingListByPupil(ConnectionKey As ConnectionContext, ByVal PupilID As Guid) As List(Of Tortenix.DataObject.Models.tblGroupWaitingList)

    ''' <summary>
    ''' List form of UpdateGroupWaiting; its parameter has the same name but carries many entries in
    ''' one message.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGroupWaitingList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGroupWaitingList As List(Of Tortenix.DataObject.Models.tblGroupWaitingList))

    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Sub UpdateGroupWaiting(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGroupWaitingList As Tortenix.DataObject.Models.tblGroupWaitingList)

    ''' <summary>
    ''' IncludeSatisfiedItems lets the caller widen this per-group read; the per-pupil read has no
    ''' such flag.
    ''' </summary>
    <OperationContract(), _
    DataObject.Operation(), _
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetGroupWaitingForGroup(ConnectionKey As ConnectionContext, GroupID As Guid, IncludeSatisfiedItems As Boolean) As List(Of Tortenix.DataObject.Models.tblGroupWaitingList)

End Interface
