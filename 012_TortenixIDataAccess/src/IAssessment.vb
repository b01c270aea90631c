Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IAssessment

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetAssessment(ByVal ConnectionKey As ConnectionContext, ByVal Assessment As Guid) As tblAssessment

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateAssessment(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblAssessment As tblAssessment)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function AssessmentLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoAssessmentLookup)

End Interface
