' Declares the WCF operations for documents and their versions. Documents can be listed by integer
' type codes, listed by path and type, found by name and variation, or grouped by name. Versions
' can be listed, counted and fetched as raw bytes, and changes are saved through update calls.
' Every operation takes a ConnectionContext first, and each write also takes an UpdateContext, so
' a caller needs both before saving. All members carry the same three attributes, which keeps them
' uniform for whatever reads Operation and SvcErrorHandlerBehaviour.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

''' <summary>
''' Only members marked OperationContract are exposed to clients, and WCF requires operation names
''' within one contract to be unique, so an overload of any member here would need its own Name on
''' the attribute.
''' </summary>
<ServiceContract()>
Public Interface IDocumentManager


    ''' <summary>
    ''' Types is an array, so one call can ask for several integer type codes at once rather than
    ''' one request per code.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetDocuments(ConnectionKey As ConnectionContext, Types() As Integer) As List(Of tblDocument)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetVersions(ConnectionKey As ConnectionContext, DocumentID As Guid) As List(Of tblDocumentVersion)

    ''' <summary>
    ''' The image is keyed by a version Guid, not a document Guid, so a caller normally picks a
    ''' version first, for example from GetVersions, and then asks for its bytes.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetDocumentImage(ConnectionKey As ConnectionContext, DocumentVersionID As Guid) As Byte()

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetLatestVersionNo(ConnectionKey As ConnectionContext, DocumentID As Guid) As Integer

    ''' <summary>
    ''' Unlike GetDocumentImage, this is keyed by document and variation names rather than by a
    ''' version Guid, and it also returns the content as a Byte array.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetDefinitionImage(ConnectionKey As ConnectionContext, DocumentName As String, VariationName As String) As Byte()

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetDocument(ConnectionKey As ConnectionContext, DocumentName As String, VariationName As String) As tblDocument

    ''' <summary>
    ''' Returns dtoDocument rather than tblDocument, so this listing carries a different shape from
    ''' GetDocuments and GetDocumentVariations.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetDocumentsByPathAndType(ConnectionKey As ConnectionContext, Path As String, Type As Integer) As List(Of dtoDocument)

    ''' <summary>
    ''' Takes a whole tblDocument and hands back a tblDocument, instead of taking a document Guid as
    ''' GetVersions does.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetDocumentVersions(ConnectionKey As ConnectionContext, tblDocument As tblDocument) As tblDocument

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetDocumentVariations(ConnectionKey As ConnectionContext, DocumentName As String) As List(Of tblDocument)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetDocumentPaths(ConnectionKey As ConnectionContext) As List(Of String)

    ''' <summary>
    ''' Takes a list so several documents can be saved in one request; a Sub operation is still
    ''' request-reply by default in WCF, so the caller waits for it to finish and can receive a
    ''' fault.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateDocuments(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblDocuments As List(Of tblDocument))

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Sub UpdateDocumentVersion(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblDocumentVersion As tblDocumentVersion)

    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function DocumentLK(ConnectionKey As ConnectionContext) As Tortenix.Manager.DataObject.DataObjectLookupBase(Of dtoDocumentLookup)

    ''' <summary>
    ''' Returns the whole tblDocumentVersion, whereas GetLatestVersionNo, with the same parameters,
    ''' returns only an Integer.
    ''' </summary>
    <OperationContract()>
    <Tortenix.DataObject.Operation()>
    <Tortenix.Manager.DataObject.SvcErrorHandlerBehaviour()>
    Function GetLatestDocumentVersion(ConnectionKey As ConnectionContext, DocumentID As Guid) As tblDocumentVersion

End Interface
