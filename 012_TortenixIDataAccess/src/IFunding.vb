' Declares the WCF contract for funding records. It reads one tblFunding by Guid, saves one or a
' list under an UpdateContext, and returns a dtoFundingLookup set. No Name is set on any
' operation, so wire names equal method names.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
<ServiceContract()>
Public Interface IFunding

#Region "Funding CRUD"

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetFunding(ConnectionKey As ConnectionContext, Funding As Guid) As tblFunding

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateFunding(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblFunding As Models.tblFunding)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function FundingLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoFundingLookup)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateFundingList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listFunding As List(Of tblFunding))

    ''' <summary>
    ''' Returns a bare Guid rather than a tblFunding, so a caller who wants the record needs a
    ''' second call.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetFundingByVenueContactID(ConnectionKey As ConnectionContext, VenueContactID As Guid) As Guid

#End Region

End Interface
