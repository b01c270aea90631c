Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IActivityRate

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ProcessActivityRateRules(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingPeriod As Guid) As List(Of String)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetActivityRate(ByVal ConnectionKey As ConnectionContext, ByVal ActivityRate As Guid) As tblActivityRate

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetActivityRateByDescription(ByVal ConnectionKey As ConnectionContext, ByVal ActivityRateDescription As String, ByVal ActivityRateType As String) As tblActivityRate

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateActivityRate(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblActivityRate As tblActivityRate)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function ActivityRateLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoActivityRateLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetActivityRateResoledCost(ByVal ConnectionKey As ConnectionContext, ByVal ActivityRate As Guid, ByVal Funding As Guid, ByVal AsAtDate As Date, ByVal PaidByDD As Boolean, ByVal ApplyStdRemission As Boolean, ByVal ChargeAlternateDDRate As Boolean) As dtoActivityRateResolvedCharge

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetActivityRateDiscountedCost(ByVal ConnectionKey As ConnectionContext, ByVal ActivityRate As Guid, ByVal Funding As Guid, ByVal AsAtDate As Date, ByVal PaidByDD As Boolean, ByVal ProvisionType As Guid) As dtoActivityRateResolvedCharge

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetActivityRateRuleList(ByVal ConnectionKey As ConnectionContext, ByVal ActivityRateRule As Guid) As List(Of tblActivityRateRule)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdateActivityRateRuleList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listActivityRateRule As List(Of tblActivityRateRule))

End Interface
