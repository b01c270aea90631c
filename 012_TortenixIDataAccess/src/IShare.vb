' Declares the WCF contract for shares: read by Guid, a lookup wrapped in DataObjectLookupBase,
' and writes that take an UpdateContext for either one entity or a list.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
<ServiceContract()> _
Public Interface IShare

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetShare(ByVal ConnectionKey As ConnectionContext, ByVal Share As System.Guid) As tblShare

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ShareLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoShareLookup)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateShare(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblShare As tblShare)

    ''' <summary>
    ''' Sends the whole list in one request rather than calling UpdateShare once per share.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateShareList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listShare As List(Of tblShare))

End Interface
