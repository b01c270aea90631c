' Declares the WCF contract for school types: read by Guid, write singly or as a list, and a
' lookup returned in the DataObjectLookupBase wrapper. All four operations take the
' ConnectionContext first.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
<ServiceContract()> _
Public Interface ISchoolType

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSchoolType(ByVal ConnectionKey As ConnectionContext, ByVal SchoolType As System.Guid) As tblSchoolType

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateSchoolType(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblSchoolType As tblSchoolType)

    ''' <summary>
    ''' Takes only the connection, so the lookup cannot be filtered by the caller.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function SchoolTypeLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoSchoolTypeLookup)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
            Sub UpdateSchoolTypeList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblSchoolTypes As List(Of tblSchoolType))

End Interface
