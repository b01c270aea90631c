' Declares the subsidy service contract: a single read by Guid, a lookup list, and single-row or
' list writes that each take an UpdateContext alongside the ConnectionContext.
Imports System.ServiceModel
Imports Tortenix
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ISubsidy

#Region "tblSubsidy"

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetSubsidy(ConnectionKey As ConnectionContext,
                             Subsidy As Guid) As tblSubsidy

    ''' <summary>
    ''' Returns the shared DataObjectLookupBase wrapper over dtoSubsidyLookup rather than full
    ''' tblSubsidy rows.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function SubsidyLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoSubsidyLookup)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateSubsidy(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           tblSubsidy As tblSubsidy)

    ''' <summary>
    ''' Sends every changed subsidy under one UpdateContext in one call, instead of one
    ''' UpdateSubsidy call per row.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateSubsidyList(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           listSubsidy As List(Of tblSubsidy))

#End Region

End Interface
