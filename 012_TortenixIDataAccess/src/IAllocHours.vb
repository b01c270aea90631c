Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IAllocHours

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetAllocHours(ByVal ConnectionKey As ConnectionContext, ByVal AllocHoursPlan As Guid) As tblAllocHour

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateAllocHours(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblAllocHour As tblAllocHour)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function AllocHoursLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoAllocHoursLookup)

End Interface
