' Declares the WCF contract for gov disclosure document types. It reads one
' tblGovDisclosureDocType by Guid, returns a dtoGovDisclosureDocTypeLookup set, and saves one
' record or a list under an UpdateContext. No operation sets a Name, so renaming a method changes
' its wire name.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
<ServiceContract()>
Public Interface IGovDisclosureDocType

#Region "Gov Disclosure DocType CRUD"

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetGovDisclosureDocType(ConnectionKey As ConnectionContext, GovDisclosureDocType As Guid) As tblGovDisclosureDocType

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GovDisclosureDocTypeLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoGovDisclosureDocTypeLookup)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateGovDisclosureDocType(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblGovDisclosureDocType As Models.tblGovDisclosureDocType)

    ''' <summary>
    ''' Saves the whole list in one call under a single UpdateContext rather than one call per
    ''' record.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateGovDisclosureDocTypeList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listGovDisclosureDocType As List(Of tblGovDisclosureDocType))
#End Region

End Interface
