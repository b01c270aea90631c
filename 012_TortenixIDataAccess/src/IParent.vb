Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IParent

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetParent(ByVal ConnectionKey As ConnectionContext, ByVal Parent As Guid) As tblParent

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetParentsByPupil(ByVal ConnectionKey As ConnectionContext, ByVal Pupil As Guid) As List(Of tblContact)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetPupilsByParent(ByVal ConnectionKey As ConnectionContext, ByVal ParentID As Guid) As List(Of dtoContactRelatedLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetRelations(ByVal ConnectionKey As ConnectionContext, ByVal ID As Guid) As List(Of dtoPupilRelation)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateParent(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblParent As tblParent)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateParentList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listParent As List(Of tblParent))

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ParentLookup(ByVal ConnectionKey As ConnectionContext, ByVal IncludeArchive As Boolean, ByVal CompareColumnName As String, ByVal CompareValue As Object) As List(Of dtoParentLookup)

End Interface
