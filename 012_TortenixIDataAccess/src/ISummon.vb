' Declares the summons service contract, with a read by summons Guid, a write that needs an
' UpdateContext, and a list read.
Imports System.ServiceModel
Imports Tortenix
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ISummon

#Region "tblSummon"

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetSummon(ConnectionKey As ConnectionContext,
                             Summon As Guid) As tblSummon

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateSummon(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           tblSummon As tblSummon)

    ''' <summary>
    ''' Returns the summons for one debtor, so the Guid passed here is the debtor's key, not a
    ''' summons key as in GetSummon.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetSummonList(ConnectionKey As ConnectionContext,
                            Debtor As Guid) As List(Of tblSummon)

#End Region

End Interface
