' Declares the WCF service contract for schools. Schools can be read by Guid, DfES number, name or
' debtor account number, and written singly, as a list or through two operations that take no
' school entity. Every operation starts with a ConnectionContext, and the Update and Clear
' operations also take an UpdateContext.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
<ServiceContract()> _
Public Interface ISchool

    ''' <summary>
    ''' Single-school write; UpdateSchoolList sends many schools in one request.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateSchool(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblSchool As tblSchool)

    ''' <summary>
    ''' Takes no school ID or entity, so which records it clears is decided wholly by the service.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub ClearSLAAgreed(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSchool(ByVal ConnectionKey As ConnectionContext, ByVal School As Guid) As tblSchool

    ''' <summary>
    ''' Looks a school up by a string number rather than its Guid, so callers holding only that
    ''' external number need no prior ID lookup.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSchoolByDFESNo(ByVal ConnectionKey As ConnectionContext, ByVal DFESNo As String) As tblSchool

    ''' <summary>
    ''' SchoolType is nullable, so Nothing is a valid argument. CompareValue is typed Object, so its
    ''' runtime type must be one the data contract serializer can resolve, such as a primitive, or
    ''' the call fails during serialization.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function SchoolLK(ByVal ConnectionKey As ConnectionContext, ByVal SchoolType As System.Nullable(Of Guid), ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As List(Of dtoSchoolLookup)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
            Sub UpdateSchoolList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblSchools As List(Of tblSchool))

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSchoolExtract( _
                                ByVal ConnectionKey As ConnectionContext, _
                                ByVal dtoExtractSchoolParameters As dtoExtractSchoolParameters _
                                ) As dtoExtactResult

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function CheckSchool(ByVal ConnectionKey As ConnectionContext, ByVal School As Guid) As tblSchool

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSchoolByName(ByVal ConnectionKey As ConnectionContext, ByVal SchoolName As String) As tblSchool

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSchoolByDebtorAccountNo(ByVal ConnectionKey As ConnectionContext, ByVal AccountNo As String) As tblSchool

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSchoolsWithProspectus(ByVal ConnectionKey As ConnectionContext, ByVal DisplayTown As Boolean) As List(Of dtoLiveVenueLookup)
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
            Function GetSchoolWithContactsByDFENumber(ByVal ConnectionKey As ConnectionContext, ByVal DFENumber As String) As tblSchool


    ''' <summary>
    ''' Unlike the Update operations it takes no UpdateContext. Its result comes back as a String
    ''' whose format the contract does not fix.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function TransferSchools(ByVal ConnectionKey As ConnectionContext, ByVal FromSchoolID As Guid, ByVal ToSchoolID As Guid) As String


    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSchoolWithContactAndDebtor(ByVal ConnectionKey As ConnectionContext, ByVal School As Guid) As tblSchool
End Interface
