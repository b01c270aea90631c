Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports System.ServiceModel


''' <summary>
''' Register key contract. Each interface marked ServiceContract is exposed as its own WCF contract.
''' By default the interface name and each method name make up the action clients call, so renaming
''' either breaks existing proxies. Parameter names also become the element names in the message,
''' and a renamed parameter is no longer filled by an older client. TransferRegisterKey takes
''' TransferFrom and TransferTo as two Guids in a row. A call with the two reversed compiles and
''' moves the data the wrong way, so pass them by name where direction matters.
''' </summary>
<ServiceContract()>
Public Interface IRegisterKey

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblRegisterKey record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="RegisterKey">The unique RegisterKey ID (by default this is a GUID)</param>
    ''' <returns>tblRegisterKey object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetRegisterKey(ByVal ConnectionKey As ConnectionContext, ByVal RegisterKey As System.Guid) As tblRegisterKey

    ''' <summary>
    ''' Returns all tblRegisterKey records in the table
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of dtoRegisterKeyLookup objects for all tblRegisterKeys in the table</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function RegisterKeyLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoRegisterKeyLookup)

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblRegisterKey in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblRegisterKey">A tblRegisterKey object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateRegisterKey(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblRegisterKey As tblRegisterKey)

    ''' <summary>
    ''' Updates a group of tblRegisterKeys in a single transaction.
    ''' </summary>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="tblRegisterKeys">List of tblRegisterKey objects</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateRegisterKeyList(ByVal ConnectionKey As ConnectionContext, _
                             ByVal UpdateContext As UpdateContext, _
                             ByVal tblRegisterKeys As List(Of tblRegisterKey))


#End Region

#Region "Other Functions"

    ''' <summary>
    ''' Transfer content of one register key record to a different register key record (supplied by the caller)
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="TransferFrom">The ID of the register key record to transfer data from</param>
    ''' <param name="TransferTo">The ID of the register key record to transfer data to</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub TransferRegisterKey(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal TransferFrom As System.Guid, ByVal TransferTo As System.Guid)

#End Region

End Interface

''' <summary>
''' Relationship type contract, with one get and one update and no lookup or list operations. The
''' update's parameter is named tblArea although it carries a tblRelationshipType. That name is part
''' of the message, so changing it needs every client rebuilt.
''' </summary>
<ServiceContract()>
Public Interface IRelationshipType

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblRelationshipType record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="RelationshipType">The unique RelationshipType ID (by default this is a GUID)</param>
    ''' <returns>tblRelationshipType object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetRelationshipType(ByVal ConnectionKey As ConnectionContext, ByVal RelationshipType As System.Guid) As tblRelationshipType

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblRelationshipType in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblArea">A tblRelationshipType object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateRelationshipType(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblArea As tblRelationshipType)

#End Region

End Interface

''' <summary>
''' Fee remission contract. RemissionLK has no filter and returns every row on each call, so
''' fetching a single remission should go through GetRemission.
''' </summary>
<ServiceContract()>
Public Interface IRemission

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblRemission record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="Remission">The unique Remission ID (by default this is a GUID)</param>
    ''' <returns>tblRemission object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetRemission(ByVal ConnectionKey As ConnectionContext, ByVal Remission As System.Guid) As tblRemission

    ''' <summary>
    ''' Returns all tblRemission records in the table
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of dtoRemissionLookup objects for all tblRemissions in the table</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function RemissionLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoRemissionLookup)

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblRemission in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblRemission">A tblRemission object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateRemission(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblRemission As tblRemission)

    ''' <summary>
    ''' Updates a group of tblRemissions in a single transaction.
    ''' </summary>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="tblRemissions">List of tblRemission objects</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateRemissionList(ByVal ConnectionKey As ConnectionContext, _
                             ByVal UpdateContext As UpdateContext, _
                             ByVal tblRemissions As List(Of tblRemission))


#End Region

End Interface

''' <summary>
''' Report comment contract. The list update's parameter is named listReportComment, and that name
''' is part of the message.
''' </summary>
<ServiceContract()>
Public Interface IReportComment

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblReportComment record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="ReportComment">The unique ReportComment ID (by default this is a GUID)</param>
    ''' <returns>tblReportComment object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetReportComment(ByVal ConnectionKey As ConnectionContext, ByVal ReportComment As System.Guid) As tblReportComment

    ''' <summary>
    ''' Returns all tblReportComment records in the table
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of dtoReportCommentLookup objects for all tblReportComments in the table</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ReportCommentLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoReportCommentLookup)

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblReportComment in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblReportComment">A tblReportComment object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateReportComment(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblReportComment As tblReportComment)

    ''' <summary>
    ''' Updates a group of tblReportComments in a single transaction.
    ''' </summary>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="listReportComment">List of tblReportComment objects</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateReportCommentList(ByVal ConnectionKey As ConnectionContext, _
                             ByVal UpdateContext As UpdateContext, _
                             ByVal listReportComment As List(Of tblReportComment))


#End Region

End Interface

''' <summary>
''' Report comment category contract. The list update's parameter is named
''' listReportCommentCategory, and that name is part of the message.
''' </summary>
<ServiceContract()>
Public Interface IReportCommentCategory

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblReportCommentCategory record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="ReportCommentCategory">The unique ReportCommentCategory ID (by default this is a GUID)</param>
    ''' <returns>tblReportCommentCategory object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetReportCommentCategory(ByVal ConnectionKey As ConnectionContext, ByVal ReportCommentCategory As System.Guid) As tblReportCommentCategory

    ''' <summary>
    ''' Returns all tblReportCommentCategory records in the table
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of dtoReportCommentCategoryLookup objects for all tblReportCommentCategorys in the table</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ReportCommentCategoryLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoReportCommentCategoryLookup)

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblReportCommentCategory in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblReportCommentCategory">A tblReportCommentCategory object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateReportCommentCategory(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblReportCommentCategory As tblReportCommentCategory)

    ''' <summary>
    ''' Updates a group of tblReportCommentCategorys in a single transaction.
    ''' </summary>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="listReportCommentCategory">List of tblReportCommentCategory objects</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateReportCommentCategoryList(ByVal ConnectionKey As ConnectionContext, _
                             ByVal UpdateContext As UpdateContext, _
                             ByVal listReportCommentCategory As List(Of tblReportCommentCategory))


#End Region

End Interface

''' <summary>
''' Report discipline contract. Its operations are named GetDiscipline, DisciplineLK,
''' UpdateDiscipline and UpdateDisciplineList without the Report prefix of the types they carry.
''' These names are what clients call.
''' </summary>
<ServiceContract()>
Public Interface IReportDiscipline

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblReportDiscipline record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="Discipline">The unique Discipline ID (by default this is a GUID)</param>
    ''' <returns>tblReportDiscipline object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetDiscipline(ByVal ConnectionKey As ConnectionContext, ByVal Discipline As System.Guid) As tblReportDiscipline

    ''' <summary>
    ''' Returns all tblReportDiscipline records in the table
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of dtoReportDisciplineLookup objects for all tblReportDisciplines in the table</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function DisciplineLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoReportDisciplineLookup)

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblReportDiscipline in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblReportDiscipline">A tblReportDiscipline object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateDiscipline(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblReportDiscipline As tblReportDiscipline)

    ''' <summary>
    ''' Updates a group of tblReportDisciplines in a single transaction.
    ''' </summary>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="listDiscipline">List of tblReportDiscipline objects</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateDisciplineList(ByVal ConnectionKey As ConnectionContext, _
                             ByVal UpdateContext As UpdateContext, _
                             ByVal listDiscipline As List(Of tblReportDiscipline))


#End Region

End Interface

''' <summary>
''' Report level contract. ReportLevelLK has no filter and returns every row on each call.
''' </summary>
<ServiceContract()>
Public Interface IReportLevel

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblReportLevel record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="ReportLevel">The unique ReportLevel ID (by default this is a GUID)</param>
    ''' <returns>tblReportLevel object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetReportLevel(ByVal ConnectionKey As ConnectionContext, ByVal ReportLevel As System.Guid) As tblReportLevel

    ''' <summary>
    ''' Returns all tblReportLevel records in the table
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of dtoReportLevelLookup objects for all tblReportLevels in the table</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ReportLevelLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoReportLevelLookup)

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblReportLevel in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblReportLevel">A tblReportLevel object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateReportLevel(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblReportLevel As tblReportLevel)

    ''' <summary>
    ''' Updates a group of tblReportLevels in a single transaction.
    ''' </summary>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="listReportLevel">List of tblReportLevel objects</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateReportLevelList(ByVal ConnectionKey As ConnectionContext, _
                             ByVal UpdateContext As UpdateContext, _
                             ByVal listReportLevel As List(Of tblReportLevel))


#End Region

End Interface

''' <summary>
''' Pupil progress report contract for the teacher and line manager views. OptionType and
''' FilterOption are Char, and their accepted values are not defined here, so check the
''' implementation before sending a new value. With the default serializer a Char travels as its
''' numeric code, not as a letter, which matters to any caller not built on WCF. Unlike the table
''' contracts, none of these operations take an UpdateContext. None of the operations is marked
''' one-way, so even for the Subs the caller waits for the reply and any fault comes back on the
''' same call.
''' </summary>
<ServiceContract()>
Public Interface IReportMaster

#Region "Get Functions"

    ''' <summary>
    ''' Returns the report master index for the user and filter options provided.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>dtoReportMasterIndex object for the parameters provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetReportMasterIndex(ByVal ConnectionKey As ConnectionContext, ByVal UserID As System.Guid, OptionType As Char, ProvisionPeriod As System.Guid?, FilterOption As Char, TeacherID As System.Guid?) As dtoReportMasterIndex

    ''' <summary>
    ''' TeacherID and PupilProvisionID are not nullable here, unlike the Guid? filters of
    ''' GetReportMasterIndex, so both must be supplied.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetReportMasterTechniques(ByVal ConnectionKey As ConnectionContext, ByVal TeacherID As System.Guid, ByVal PupilProvisionID As System.Guid) As dtoReportMasterTechniques

    ''' <summary>
    ''' CommentCategoryID is a Guid? and may be sent as Nothing. UserID and PupilProvisionID are
    ''' required.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetReportMasterComment(ByVal ConnectionKey As ConnectionContext, ByVal UserID As System.Guid, OptionType As Char, ByVal PupilProvisionID As System.Guid, ByVal CommentCategoryID As System.Guid?) As dtoReportMasterComment

    ''' <summary>
    ''' Read view of one pupil provision's report. UserID and OptionType are required, as for the
    ''' index.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetReportMasterViewReport(ByVal ConnectionKey As ConnectionContext, ByVal UserID As System.Guid, OptionType As Char, ByVal PupilProvisionID As System.Guid) As dtoReportMasterViewReport

    ''' <summary>
    ''' ProvisionPeriod is optional and may be Nothing, while LineManagerID is required.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetReportMasterTeachers(ByVal ConnectionKey As ConnectionContext, ByVal LineManagerID As System.Guid, ByVal ProvisionPeriod As System.Guid?) As dtoReportMasterTeachers

    ''' <summary>
    ''' The pupil's level records arrive split into two lists of the same type. The split between
    ''' PupilLevelListNew and PupilLevelListExisting is the only way the service learns which
    ''' records are new. The contract does not check that a record sits in the right list. Because
    ''' both lists have the same type, passing them in the wrong order still compiles.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdatePupilTechniques(ByVal ConnectionKey As ConnectionContext, ByVal PupilLevelListNew As List(Of tblReportPupilProvisionLevel), ByVal PupilLevelListExisting As List(Of tblReportPupilProvisionLevel))

    ''' <summary>
    ''' Comment is a plain String and may arrive as Nothing or empty. The contract does not say how
    ''' the service treats either case. OptionType is passed as in the other report master
    ''' operations.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdatePupilComment(ByVal ConnectionKey As ConnectionContext, ByVal OptionType As Char, ByVal PupilProvisionID As System.Guid, ByVal Comment As String)

    ''' <summary>
    ''' Teacher step of the submit, authorise and return flow, handing the report for one pupil
    ''' provision to the line manager. SubmitReport, AuthoriseReport and ReturnReport all take the
    ''' same TeacherID and PupilProvisionID pair.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub SubmitReport(ByVal ConnectionKey As ConnectionContext, ByVal TeacherID As System.Guid, ByVal PupilProvisionID As System.Guid)

    ''' <summary>
    ''' Line manager step of the flow that accepts a submitted report. The parameter is still named
    ''' TeacherID here, and the name stays because parameter names are part of the message.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub AuthoriseReport(ByVal ConnectionKey As ConnectionContext, ByVal TeacherID As System.Guid, ByVal PupilProvisionID As System.Guid)

    ''' <summary>
    ''' Line manager step of the submit, authorise and return flow that sends a submitted report
    ''' back. ManagerAnnotation is the only free text in the flow, and its String type allows
    ''' Nothing.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub ReturnReport(ByVal ConnectionKey As ConnectionContext, ByVal TeacherID As System.Guid, ByVal PupilProvisionID As System.Guid, ByVal ManagerAnnotation As String)

    ''' <summary>
    ''' The lower-case start of isLineManager is part of the operation name clients call. Renaming
    ''' it to match the other operations changes its action and breaks existing proxies.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function isLineManager(ByVal ConnectionKey As ConnectionContext, ByVal TeacherID As System.Guid) As Boolean


#End Region


End Interface

''' <summary>
''' Report technique contract. ReportTechniqueLK has no filter and returns every row on each call.
''' </summary>
<ServiceContract()>
Public Interface IReportTechnique

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblReportTechnique record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="ReportTechnique">The unique ReportTechnique ID (by default this is a GUID)</param>
    ''' <returns>tblReportTechnique object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetReportTechnique(ByVal ConnectionKey As ConnectionContext, ByVal ReportTechnique As System.Guid) As tblReportTechnique

    ''' <summary>
    ''' Returns all tblReportTechnique records in the table
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of dtoReportTechniqueLookup objects for all tblReportTechniques in the table</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ReportTechniqueLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoReportTechniqueLookup)

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblReportTechnique in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblReportTechnique">A tblReportTechnique object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateReportTechnique(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblReportTechnique As tblReportTechnique)

    ''' <summary>
    ''' Updates a group of tblReportTechniques in a single transaction.
    ''' </summary>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="listReportTechnique">List of tblReportTechnique objects</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateReportTechniqueList(ByVal ConnectionKey As ConnectionContext, _
                             ByVal UpdateContext As UpdateContext, _
                             ByVal listReportTechnique As List(Of tblReportTechnique))


#End Region
End Interface

''' <summary>
''' Report technique category contract. ReportTechniqueCategoryLK has no filter and returns every
''' row on each call.
''' </summary>
<ServiceContract()>
Public Interface IReportTechniqueCategory

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblReportTechniqueCategory record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="ReportTechniqueCategory">The unique ReportTechniqueCategory ID (by default this is a GUID)</param>
    ''' <returns>tblReportTechniqueCategory object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetReportTechniqueCategory(ByVal ConnectionKey As ConnectionContext, ByVal ReportTechniqueCategory As System.Guid) As tblReportTechniqueCategory

    ''' <summary>
    ''' Returns all tblReportTechniqueCategory records in the table
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of dtoReportTechniqueCategoryLookup objects for all tblReportTechniqueCategorys in the table</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ReportTechniqueCategoryLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoReportTechniqueCategoryLookup)

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblReportTechniqueCategory in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblReportTechniqueCategory">A tblReportTechniqueCategory object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateReportTechniqueCategory(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblReportTechniqueCategory As tblReportTechniqueCategory)

    ''' <summary>
    ''' Updates a group of tblReportTechniqueCategorys in a single transaction.
    ''' </summary>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="listReportTechniqueCategory">List of tblReportTechniqueCategory objects</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateReportTechniqueCategoryList(ByVal ConnectionKey As ConnectionContext, _
                             ByVal UpdateContext As UpdateContext, _
                             ByVal listReportTechniqueCategory As List(Of tblReportTechniqueCategory))


#End Region
End Interface


''' <summary>
''' Instrument resource contract, covering resources and their hire and loan records. ResourceLookup
''' takes CompareValue As Object. Over the wire the serializer must therefore know the runtime type
''' of whatever is passed there. Primitives such as String, Integer, Guid and Date travel as they
''' are. Any other class must be a known type of the contract, or the call fails before it reaches
''' the service. ResourceLK accepts any Integer for MatchType, although only 0, 1 and 2 are
''' described. ResourceLK and GetResourceByRefID_SerialNo both take SerialNo and RefID as
''' neighbouring String parameters, so the compiler cannot catch the two being swapped at a call
''' site. Operation names such as GetRescourcesByType are part of the wire contract as spelt, so
''' renaming one means rebuilding every client.
''' </summary>
<ServiceContract()>
Public Interface IResource

#Region "Resource Functions"

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblResource in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run.</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblResource">A tblResource object that wraps the data to be updated.</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateResource( _
        ByVal ConnectionKey As ConnectionContext, _
        ByVal UpdateContext As UpdateContext, _
        ByVal tblResource As tblResource)

    ''' <summary>
    ''' Update a tblResource and a list of tblResourceHireLoan in a single transaction
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run.</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblResource">A tblResource object that wraps the data to be updated.</param>
    ''' <param name="tblResourceHireLoanList">List of tblResourceHireLoan to be updated in the transaction.</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateResourceAndHireLoans( _
        ByVal ConnectionKey As ConnectionContext, _
        ByVal UpdateContext As UpdateContext, _
        ByVal tblResource As tblResource, _
        ByVal tblResourceHireLoanList As List(Of tblResourceHireLoan))

#End Region

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblResource record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run.</param>
    ''' <param name="Resource">The unique Resource ID (by default this is a GUID)</param>
    ''' <returns>tblResource object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetResource(ByVal ConnectionKey As ConnectionContext, ByVal Resource As System.Guid) As tblResource

    ''' <summary>
    ''' Returns all tblResource assigned for repair
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of dtoRepairerLookup objects</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function RepairerLK(ByVal ConnectionKey As ConnectionContext) As List(Of dtoRepairerLookup)

    ''' <summary>
    ''' Returns the tblResource matching the serial no. and reference id provided
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A tblResource model object</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetResourceByRefID_SerialNo(ByVal ConnectionKey As ConnectionContext, ByVal SerialNo As String, ByVal RefID As String) As tblResource


    ''' <summary>
    ''' Returns a list of resource lookups for a Resource Type depending on the Match Type:
    ''' 0 - Contains; 1 - StartsWith; 2 - EndsWith
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="ResourceGroup">The ID of the resource group that the resource type belongs to</param>
    ''' <param name="ResourceType">The ID of the resource type </param>
    ''' <param name="SerialNo">The serial no to be matched against (can be all/part of a No.)</param>
    ''' <param name="MatchType">0 - Contains; 1 - StartsWith; 2 - EndsWith</param>
    ''' <returns>List of dtoResourceLookup objects that match the passed in serial no. and match type</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ResourceLK(ByVal ConnectionKey As ConnectionContext, ByVal CacheDate As Date, _
                        ByVal ResourceGroup As System.Guid, ByVal resourcetype As System.Guid, _
                        ByVal SerialNo As String, ByVal RefID As String, _
                        ByVal MatchType As Integer, ByVal IncludeArchive As Boolean) As List(Of dtoResourceLookup)


    ''' <summary>
    ''' Returns a list of reference ids for all active resources
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>List of resource reference ids</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetListOfResourceRefID(ByVal ConnectionKey As ConnectionContext) As List(Of String)

    ''' <summary>
    ''' Returns the last reference id value in the db
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>The last reference id value in the db</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetLastResourceRefID(ByVal ConnectionKey As ConnectionContext) As Integer

#End Region

#Region "Group Functions"

    ''' <summary>
    ''' Updates a group of tblResource in a single transaction.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="listResource">List of tblResource objects</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateResourceList(ByVal ConnectionKey As ConnectionContext, _
                           ByVal UpdateContext As UpdateContext, _
                           ByVal listResource As List(Of tblResource))

#End Region

#Region "Other Functions"

    ''' <summary>
    ''' Get all resources for a given resource type
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="ResourceType">The id for the resource type to be checked against</param>
    ''' <returns>A list of Resource objects that are linked with the parameter Resource Type</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetRescourcesByType(ByVal ConnectionKey As ConnectionContext, ByVal ResourceType As System.Guid) As List(Of tblResource)

    ''' <summary>
    ''' Returns a Resource extract performing actions on and Resource records based on user opinion
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="dtoExtractResourceParameters">Object holding the extract trigger action and the resource selection changes</param>
    ''' <returns>The Resource extract report contents as a file object</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetResourceExtract(ByVal ConnectionKey As ConnectionContext, ByVal dtoExtractResourceParameters As dtoExtractResourceParameters) As dtoExtactResult

    ''' <summary>
    ''' Returns a list of resources based on specified comparison to a specified resource column name
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run.</param>
    ''' <param name="IncludeArchive">Indicates archived resources are to be included in the result set</param>
    ''' <param name="CompareColumnName">Resource column to compare results with</param>
    ''' <param name="CompareValue">The value to compare with when attempting to find matching records</param>
    ''' <returns>List of resource lookups matching parameters, default is to return all if no comparison column is specified</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ResourceLookup(ByVal ConnectionKey As ConnectionContext, ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As List(Of dtoResourceLookup)

    ''' <summary>
    ''' Returns a list of valid resource hire lists for a given billing type
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run.</param>
    ''' <param name="BillingType">The unique ID of the billing type to get valid hires for</param>
    ''' <returns>List of Resource hire item models allowed for the selected billing type</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetResourceHireByBillingType(ByVal ConnectionKey As ConnectionContext, ByVal BillingType As System.Guid) As List(Of tblResourceHireLoan)

    ''' <summary>
    ''' HireType is a free String, and its accepted values are not listed in this contract.
    ''' PrintDate is a Date. As a request-reply Sub, the caller waits until the service finishes.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateHADate(ByVal ConnectionKey As ConnectionContext, ByVal HireType As String, ByVal HireID As Guid, ByVal PrintDate As Date)

    ''' <summary>
    ''' Returns a single tblResource for a hire ID. A hire that touches several resources therefore
    ''' reaches the caller as one of them, chosen by the implementation.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetLatestResourceForHire(ByVal ConnectionKey As ConnectionContext, ByVal HireID As Guid) As tblResource

#End Region

#End Region

End Interface

''' <summary>
''' Resource application contract. Applications are read per pupil and updated one at a time. There
''' is no list update here, so several changes mean several calls.
''' </summary>
<ServiceContract()>
Public Interface IResourceApplication

#Region "ResourceApplication Functions"

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblResourceApplication in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblResourceApplication">A tblResourceApplication object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateResourceApplication(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblResourceApplication As tblResourceApplication)

#End Region

#Region "Get Functions"

    ''' <summary>
    ''' Returns resource applications for a nominated pupil
    ''' </summary>
    ''' <param name="PupilID">The ID of the pupil record to get applications for.</param>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of tblResourceApplication applications</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetResourceApplicationByPupil(ByVal ConnectionKey As ConnectionContext, ByVal PupilID As System.Guid) As List(Of tblResourceApplication)


#End Region

#End Region

End Interface

''' <summary>
''' Resource category contract. ResourceCategoryLK has no filter and returns every row on each call,
''' so fetching a single category should go through GetResourceCategory.
''' </summary>
<ServiceContract()>
Public Interface IResourceCategory

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblResourceCategory record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="ResourceCategory">The unique ResourceCategory ID (by default this is a GUID)</param>
    ''' <returns>tblResourceCategory object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetResourceCategory(ByVal ConnectionKey As ConnectionContext, ByVal ResourceCategory As System.Guid) As tblResourceCategory

    ''' <summary>
    ''' Returns all tblResourceCategory records in the table
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of dtoResourceCategoryLookup objects for all tblResourceCategories in the table</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ResourceCategoryLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoResourceCategoryLookup)

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblResourceCategory in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblResourceCategory">A tblResourceCategory object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateResourceCategory(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblResourceCategory As tblResourceCategory)

    ''' <summary>
    ''' Updates a group of tblResourceCategorys in a single transaction.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblResourceCategorys">List of tblResourceCategory objects</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateResourceCategoryList(ByVal ConnectionKey As ConnectionContext, _
                                   ByVal UpdateContext As UpdateContext, _
                                   ByVal tblResourceCategorys As List(Of tblResourceCategory))
#End Region

End Interface

''' <summary>
''' Resource group contract. GetResourceGroup and GetResourceGroupWithTypes have the same parameters
''' and the same return type and differ only by name. The type alone does not tell a caller whether
''' the group's resource types were loaded, so pick the operation by what the caller reads next.
''' </summary>
<ServiceContract()>
Public Interface IResourceGroup

#Region "Get Functions"

    ''' <summary>
    ''' Returns a single tblResourceGroup record for the ID provided or null if none found.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="ResourceGroup">The unique ResourceGroup ID (by default this is a GUID)</param>
    ''' <returns>tblResourceGroup object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetResourceGroup(ByVal ConnectionKey As ConnectionContext, ByVal ResourceGroup As System.Guid) As tblResourceGroup

    ''' <summary>
    ''' Returns a single tblResourceGroup record together with its resource types for the ID provided.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="ResourceGroup">The unique ResourceGroup ID (by default this is a GUID)</param>
    ''' <returns>tblResourceGroup object that matches on the ID provided</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetResourceGroupWithTypes(ByVal ConnectionKey As ConnectionContext, ByVal ResourceGroup As System.Guid) As tblResourceGroup

    ''' <summary>
    ''' Returns all tblResourceGroup records in the table
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <returns>A list of dtoResourceGroupLookup objects for all tblResourceGroups in the table</returns>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ResourceGroupLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoResourceGroupLookup)

#End Region

#Region "Update Functions"

    ''' <summary>
    ''' Updates a tblResourceGroup in the database (or marks it deleted as requested by the parameters).
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblResourceGroup">A tblResourceGroup object that wraps the data to be updated</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateResourceGroup(ByVal ConnectionKey As ConnectionContext, _
                       ByVal UpdateContext As UpdateContext, _
                       ByVal tblResourceGroup As tblResourceGroup)

    ''' <summary>
    ''' Updates a group of tblResourceGroups in a single transaction.
    ''' </summary>
    ''' <param name="ConnectionKey">The connection details object. This must have a valid connection and system date/time to run</param>
    ''' <param name="UpdateContext">The update context object. This is used to log the update</param>
    ''' <param name="tblResourceGroups">List of tblResourceGroup objects</param>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateResourceGroupList(ByVal ConnectionKey As ConnectionContext, _
                             ByVal UpdateContext As UpdateContext, _
                             ByVal tblResourceGroups As List(Of tblResourceGroup))
#End Region


End Interface
