' Declares the WCF contract for sponsors: read one by Guid, fetch a wrapped lookup, or write one
' or many with an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
<ServiceContract()> _
Public Interface ISponsor

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSponsor(ByVal ConnectionKey As ConnectionContext, ByVal Sponsor As System.Guid) As tblSponsor

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateSponsor(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblSponsor As tblSponsor)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function SponsorLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoSponsorLookup)

    ''' <summary>
    ''' Batch form of UpdateSponsor, carrying every sponsor in a single message instead of one round
    ''' trip each.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
            Sub UpdateSponsorList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listSponsor As List(Of tblSponsor))

End Interface
