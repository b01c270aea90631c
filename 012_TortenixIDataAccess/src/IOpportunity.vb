' A WCF service contract for opportunity records: reading one by Guid, fetching a lookup, running
' an extract, and saving one or a list. Every operation takes a ConnectionContext first, and both
' save operations also need an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IOpportunity

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetOpportunity(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal Opportunity As Guid) As Tortenix.DataObject.Models.tblOpportunity

    ''' <summary>
    ''' Returns dtoOpportunityLookup items wrapped in DataObjectLookupBase rather than full
    ''' tblOpportunity rows.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function OpportunityLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoOpportunityLookup)

    ''' <summary>
    ''' The extract criteria arrive as one dtoExtractOpportunityParameters object, and the result
    ''' comes back as a dtoExtactResult rather than a list of opportunities.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetOpportunityExtract(ByVal ConnectionKey As ConnectionContext, ByVal dtoExtractOpportunityParameters As dtoExtractOpportunityParameters) As dtoExtactResult

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateOpportunity(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblOpportunity As Tortenix.DataObject.Models.tblOpportunity)

    ''' <summary>
    ''' The list form of UpdateOpportunity, so several records travel in one message.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateOpportunityList(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal listOpportunity As List(Of Tortenix.DataObject.Models.tblOpportunity))

End Interface
