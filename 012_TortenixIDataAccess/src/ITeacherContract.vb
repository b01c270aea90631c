' Declares the teacher contract service contract: a read keyed by Guid and academic year, a lookup
' list, and single and list writes.
Imports System.ServiceModel
Imports Tortenix
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ITeacherContract
#Region "tblTeacherContract"

    ''' <summary>
    ''' AcademicYEar is an Integer required alongside the Guid, so every read names both the
    ''' contract and the year.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetTeacherContract(ConnectionKey As ConnectionContext,
                                TeacherContract As Guid, AcademicYEar As Integer) As tblTeacherContract

    ''' <summary>
    ''' Returns the DataObjectLookupBase wrapper over dtoTeacherContractLookup rather than full
    ''' rows.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function TeacherContractLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoTeacherContractLookup)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateTeacherContract(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           tblTeacherContract As tblTeacherContract)



    ''' <summary>
    ''' Writes a whole list of contracts under one UpdateContext.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateTeacherContractList(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           tblTeacherContracts As List(Of tblTeacherContract))

#End Region

End Interface
