' Declares the WCF contract for faculty records. It reads one tblFaculty by Guid, saves one record
' or a whole list under an UpdateContext, and returns a dtoFacultyLookup set for lookups. No
' operation sets a Name, so each wire name equals its method name.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
<ServiceContract()>
Public Interface IFaculty

#Region "Faculty CRUD"

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetFaculty(ConnectionKey As ConnectionContext, Faculty As Guid) As tblFaculty

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateFaculty(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblFaculty As Models.tblFaculty)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function FacultyLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoFacultyLookup)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateFacultyList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, listFaculty As List(Of tblFaculty))
#End Region

End Interface
