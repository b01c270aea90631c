' Declares a WCF contract for group membership seen from the pupil side: three reads keyed by
' PupilID and one single-row update that also takes an UpdateContext. Its GetGroupMember returns a
' list, unlike the one-row operation of the same name in IGroup.
Imports System.ServiceModel
Imports Tortenix.DataObject

<ServiceContract()>
Public Interface IGroupMember

    <OperationContract(),
  DataObject.Operation(),
  Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetGroupMember(ConnectionKey As ConnectionContext, ByVal PupilID As System.Guid) As List(Of Tortenix.DataObject.Models.tblGroupMember)

    <OperationContract(),
    DataObject.Operation(),
    Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateGroupMember(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGroupMember As Tortenix.DataObject.Models.tblGroupMember)

    ''' <summary>
    ''' Returns summary DTOs rather than tblGroupMember models, so no operation here saves them
    ''' back.
    ''' </summary>
    <OperationContract(),
      DataObject.Operation(),
      Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetPupilGroupSummary(ConnectionKey As ConnectionContext, ByVal PupilID As Guid) As List(Of Tortenix.DataObject.dtoPupilGroupSummary)

    <OperationContract(), _
   DataObject.Operation(), _
   Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()> _
    Function GetPupilGroup(ConnectionKey As ConnectionContext, ByVal PupilID As Guid) As List(Of Tortenix.DataObject.Models.tblGroupMember)

End Interface
