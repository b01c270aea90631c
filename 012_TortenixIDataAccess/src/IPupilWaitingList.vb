' Declares WCF operations on pupil waiting-list entries. They read entries by pupil or by a venue
' contact, and save either one entry or a list of entries. Each call takes a ConnectionContext,
' and each save also takes an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IPupilWaitingList

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetPupilWaitingListByPupil(ConnectionKey As ConnectionContext, PupilID As Guid) As List(Of tblPupilWaitingList)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdatePupilWaiting(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblPupilWaiting As tblPupilWaitingList)

''' <summary>
''' OwnerType is a plain String, so caller and service must agree on its values.
''' </summary>
<OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetPupilWaitingForVenueContactID(ConnectionKey As ConnectionContext, OwnerType As String, VenueContactID As Guid, IncludeSatisfiedItems As Boolean) As List(Of tblPupilWaitingList)

<OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdatePupilWaitingList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblPupilWaitingList As List(Of tblPupilWaitingList))

End Interface
