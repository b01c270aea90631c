Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IProvisionType

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetProvisionTypeListByDateRange(ByVal ConnectionKey As ConnectionContext, ByVal FromDate As Date, ByVal ToDate As Date) As List(Of tblProvisionType)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetProvisionType(ByVal ConnectionKey As ConnectionContext, ByVal ProvisionType As Guid) As tblProvisionType

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetProvisionPeriodFromPeriodNo(ByVal ConnectionKey As ConnectionContext, ByVal ProvisionType As Guid, ByVal PeriodNo As Integer, ByVal PeriodYear As Integer) As tblProvisionPeriod

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateProvisionType(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblProvisionType As tblProvisionType)

    ''' <summary>
    ''' The provision type is returned with the one period loaded.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetProvisionPeriod(ByVal ConnectionKey As ConnectionContext, ByVal ProvisionPeriod As Guid) As tblProvisionType

    ''' <summary>
    ''' The provision type is returned with its first period that starts after AsAtDate.
    ''' </summary>
    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetProvisionPeriodStartingAfterDate(ByVal ConnectionKey As ConnectionContext, ByVal ProvisionType As Guid, ByVal AsAtDate As Date) As tblProvisionType

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ProvisionTypeLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoProvisionTypeLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ProvisionPeriodLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoProvisionPeriodLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function PeriodYearLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoPeriodYearLookup)

End Interface
