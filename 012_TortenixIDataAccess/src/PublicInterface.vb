' Declares the contracts that clients call over WCF for billing types and periods, charge
' calculation, business types, credit and invoice records and cache lookups, plus one plain
' interface that is used in-process during calculation. Every contract operation takes a
' ConnectionContext first, and every Sub operation except one also takes an UpdateContext. A
' calculation usually runs in two steps: a list operation returns Guid keys or a debtor request,
' and the caller then makes calculate calls with those keys or items, most of which return a
' String array. The helper members mostly return Integer counts and take a caller-owned warning
' list, while the VAT members return nothing and the two discount members change a Double charge
' ByRef.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject


''' <summary>
''' WCF exposes only members marked OperationContract. Renaming an operation or any of its
''' parameters changes the message contract, and deployed clients stop matching until they are
''' regenerated.
''' </summary>
<ServiceContract>
Public Interface IBillingType
    ''' <summary>
    ''' GetDefaultBillingType takes only the connection, while the other single-record reads below
    ''' take a Guid key. None of the read operations in this contract takes an UpdateContext.
    ''' </summary>
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function GetDefaultBillingType(ByVal ConnectionKey As ConnectionContext) As tblBillingType
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function GetBillingType(ByVal ConnectionKey As ConnectionContext, ByVal BillingType As Guid) As tblBillingType
    ''' <summary>
    ''' Client proxies generated with default settings turn List(Of T) into an array. Client code
    ''' may therefore see tblBillingType() here unless the proxy was generated with a List
    ''' collection type.
    ''' </summary>
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function GetBillingTypesByProvisionType(ByVal ConnectionKey As ConnectionContext, ByVal ProvisionType As Guid) As List(Of tblBillingType)
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function GetBillingPeriod(ByVal ConnectionKey As ConnectionContext, ByVal BillingPeriod As Guid) As tblBillingPeriod
    ''' <summary>
    ''' OperationContract defaults IsOneWay to False, so Sub operations are still request-reply.
    ''' Callers wait for them to finish and receive any fault.
    ''' </summary>
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Sub UpdateBillingType(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblBillingType As tblBillingType)
    ''' <summary>
    ''' DataContractSerializer sends a Local DateTime with its UTC offset and reads it back as local
    ''' time on the service. A date-only value can therefore move across midnight when the client
    ''' and the service run in different time zones.
    ''' </summary>
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function GetBillingPeriodFromDate(ByVal ConnectionKey As ConnectionContext, ByVal BillingType As Guid, ByVal AsAtDate As DateTime) As tblBillingPeriod
    ''' <summary>
    ''' Unlike BillingTypeLK and BillingPeriodLK, which wrap their rows in DataObjectLookupBase,
    ''' this returns a bare list. It also takes a CacheDate and a BillingPeriod key.
    ''' </summary>
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function BillingPeriodYearLK(ByVal ConnectionKey As ConnectionContext, ByVal CacheDate As DateTime, ByVal BillingPeriod As Guid) As List(Of dtoBillingPeriodYearLookup)
    ''' <summary>
    ''' WCF builds the data contract name of a generic type from its type arguments and a hash
    ''' unless the type sets its own Name. Changing the dto type argument therefore changes the wire
    ''' name that clients expect.
    ''' </summary>
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function BillingTypeLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoBillingTypeLookup)
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function BillingPeriodLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoBillingPeriodLookup)
    ''' <summary>
    ''' The whole list travels in one request-reply message. Its size is limited by the binding's
    ''' MaxReceivedMessageSize set in configuration, so a large list can fail as a single call.
    ''' </summary>
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Sub UpdateBillingTypeList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listBillingType As List(Of tblBillingType))
    ''' <summary>
    ''' The result is a Guid key, not a record. Guid is a structure, so the reply can never be
    ''' Nothing, and a caller needing the period's fields must make a separate read.
    ''' </summary>
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function GetBillingPeriodAnnualByPeriodYear(ByVal ConnectionKey As ConnectionContext, ByVal BillingType As Guid, ByVal PeriodYear As Integer) As Guid
End Interface
''' <summary>
''' WCF rejects two operations with the same name in one contract. An overload of any method here
''' needs its own Name on OperationContract.
''' </summary>
<ServiceContract> Public Interface ICalculateCharges
    ''' <summary>
    ''' Operation() and Operation are the same attribute usage, since VB makes the empty parentheses
    ''' optional.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateLessonCharges(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal CustomerNo As Integer, ByVal PupilBillingPeriod As Guid) As String()
    ''' <summary>
    ''' The tblPupilApplication parameter has no ByVal written, but VB still passes it by value.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Sub CalculatePupilApplicationLessonCharges(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingType As Guid, ByVal BillingPeriodYear As Short, ByVal BillingPeriod As Guid, ByVal ToDate As DateTime, ByVal Provision As Guid, tblPupilApplication As tblPupilApplication)
    ''' <summary>
    ''' Shares its first seven parameters with CalculatePupilApplicationLessonCharges but adds
    ''' TuitionCreditDuration and returns a dtoPupilApplicationCalculate. The caller must use the
    ''' returned object rather than the one it passed in.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculatePupilApplicationLessonChargesDisplay(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingType As Guid, ByVal BillingPeriodYear As Short, ByVal BillingPeriod As Guid, ByVal ToDate As DateTime, ByVal Provision As Guid, ByVal dtoPupilApplicationCalculate As dtoPupilApplicationCalculate, ByVal TuitionCreditDuration As Integer) As dtoPupilApplicationCalculate
    ''' <summary>
    ''' Takes only UpdateContext and a single Guid key. Unlike CalculateLessonCharges, it has no
    ''' CustomerNo.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateGroupMembershipCharges(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal GroupMemberBillingPeriod As Guid) As String()
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateSubscriptionMembershipCharges(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal SubscriptionMemberBillingPeriod As Guid) As String()
    ''' <summary>
    ''' Unlike the other Calculate operations, this one takes no UpdateContext.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateResourceChargesNew(ByVal ConnectionKey As ConnectionContext, ByVal BillingPeriod As Guid) As String()
    ''' <summary>
    ''' Both CalculateResourceCharges and CalculateResourceChargesNew are in the contract. Each has
    ''' its own name and parameter list, so a client chooses between them by operation name.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateResourceCharges(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal ResourceHireLoanBillingPeriod As Guid) As String()
    ''' <summary>
    ''' BillingPeriodYear is a Short here but an Integer in GetBillingPeriodAnnualByPeriodYear. A
    ''' year moved from the Integer form into these calls must stay within 32767.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateSchoolBillingTuition(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingType As Guid, ByVal BillingPeriodYear As Short, ByVal BillingPeriod As Guid, ByVal ToDate As DateTime, ByVal SchoolID As Guid) As String()
    ''' <summary>
    ''' BillingType and BillingPeriod are adjacent Guid parameters, so a call that swaps them still
    ''' compiles. Named arguments such as BillingPeriod:=... prevent that mistake.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Sub RemoveSchoolBillingForTuition(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingType As Guid, ByVal BillingPeriod As Guid)
    ''' <summary>
    ''' Takes an UpdateContext even though it returns data. Each returned Guid matches the SchoolID
    ''' parameter of CalculateSchoolBillingTuition, so a caller can loop over the list and make one
    ''' calculation call per school.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetSchoolIDListForCalculationTuition(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingType As Guid, ByVal BillingPeriod As Guid) As List(Of Guid)
    ''' <summary>
    ''' BillingPeriodNo is a Byte, so period numbers outside 0 to 255 cannot be passed.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateSchoolBillingResourceHire(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingType As Guid, ByVal BillingPeriodYear As Short, ByVal BillingPeriod As Guid, ByVal BillingPeriodNo As Byte, ByVal ProvisionStartDate As DateTime, ByVal SchoolID As Guid) As String()
    ''' <summary>
    ''' Uses the same BillingType and BillingPeriod pair as RemoveSchoolBillingForTuition and
    ''' GetSchoolIDListForCalculationResourceHire, so the same two keys can drive the list, the
    ''' calculation and the removal.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Sub RemoveSchoolBillingForResourceHire(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingType As Guid, ByVal BillingPeriod As Guid)
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetSchoolIDListForCalculationResourceHire(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingType As Guid, ByVal BillingPeriod As Guid) As List(Of Guid)
    ''' <summary>
    ''' SessionDuration, NoOfSessions, NoOfProvisionPeriods and ProvisionDuration are all Integer,
    ''' and ActivityPlanDsc and BillingPeriodDsc are both String. Swapping any two of them still
    ''' compiles and only gives a wrong charge.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetActivityRateCharge(ByVal ConnectionKey As ConnectionContext, ByVal ActivityRate As Guid, ByVal Funding As Guid, ByVal ChargeDate As DateTime, ByVal SessionDuration As Integer, ByVal NoOfSessions As Integer, ByVal NoOfProvisionPeriods As Integer, ByVal ProvisionDuration As Integer, ByVal ActivityPlanDsc As String, ByVal BillingPeriodDsc As String, ByVal tblParameterFinance As tblParameterFinance) As dtoActivityRateChargeResult
    ''' <summary>
    ''' includeSchool and includeCentre are passed by value, the VB default, even though ByVal is
    ''' not written.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetPupilBillingPeriodIDListForCalculation(ByVal ConnectionKey As ConnectionContext, ByVal CustomerNo As Integer, includeSchool As Boolean, includeCentre As Boolean, ByVal ActivityPlan As Guid, ByVal BillingPeriod As Guid, ByVal Debtor As Guid) As List(Of Guid)
    ''' <summary>
    ''' This and the subscription and resource hire list operations below have the same parameter
    ''' types (CustomerNo, BillingPeriod, ToDate, Debtor). Calling the wrong one compiles without
    ''' error. Each returned Guid fits the single key parameter of the matching Calculate...Charges
    ''' operation.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetGroupMemberBillingPeriodIDListForCalculation(ByVal ConnectionKey As ConnectionContext, ByVal CustomerNo As Integer, ByVal BillingPeriod As Guid, ByVal ToDate As DateTime, ByVal Debtor As Guid) As List(Of Guid)
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetSubscriptionMemberBillingPeriodIDListForCalculation(ByVal ConnectionKey As ConnectionContext, ByVal CustomerNo As Integer, ByVal BillingPeriod As Guid, ByVal ToDate As DateTime, ByVal Debtor As Guid) As List(Of Guid)
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetResourceHireLoanBillingPeriodIDListForCalculation(ByVal ConnectionKey As ConnectionContext, ByVal CustomerNo As Integer, ByVal BillingPeriod As Guid, ByVal ToDate As DateTime, ByVal Debtor As Guid) As List(Of Guid)
    ''' <summary>
    ''' This tuition variant adds includeSchool, includeCentre, PeriodType and ActivityPlan to the
    ''' debtor lookup. PeriodType is a free String, so the compiler does not check its value.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetDebtorCalculationListForTuition(ByVal ConnectionKey As ConnectionContext, ByVal CustomerNo As Integer, includeSchool As Boolean, includeCentre As Boolean, PeriodType As String, ByVal ActivityPlan As Guid, ByVal BillingPeriod As Guid, ByVal DebtorID As Guid) As dtoDebtorCalculateRequest
    ''' <summary>
    ''' Returns a dtoDebtorCalculateRequest, but the ForDebtors calculations take List(Of
    ''' dtoDebtorCalculateItem). The returned object cannot be passed to them as it is.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetDebtorCalculationListForGroups(ByVal ConnectionKey As ConnectionContext, ByVal CustomerNo As Integer, ByVal BillingPeriod As Guid, ByVal DebtorID As Guid) As dtoDebtorCalculateRequest
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetDebtorCalculationListForSubscriptions(ByVal ConnectionKey As ConnectionContext, ByVal CustomerNo As Integer, ByVal BillingPeriod As Guid, ByVal DebtorID As Guid) As dtoDebtorCalculateRequest
    ''' <summary>
    ''' The list crosses the service boundary as a serialized copy. Changes the service makes to its
    ''' items never reach the caller's list; only the returned array comes back.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateLessonChargesForDebtors(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal CustomerNo As Integer, ByVal dtoDebtorCalculateRequestList As List(Of dtoDebtorCalculateItem)) As String()
    ''' <summary>
    ''' Takes BillingPeriod where CalculateLessonChargesForDebtors takes CustomerNo. Code that
    ''' switches between the ForDebtors operations must supply different keys.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateGroupMembershipChargesForDebtors(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingPeriod As Guid, ByVal dtoDebtorCalculateRequestList As List(Of dtoDebtorCalculateItem)) As String()
    ''' <summary>
    ''' Events have a debtor list operation and a ForDebtors calculation but no single-key
    ''' calculation in this contract.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetDebtorCalculationListForEvents(ByVal ConnectionKey As ConnectionContext, ByVal CustomerNo As Integer, ByVal BillingPeriod As Guid, ByVal DebtorID As Guid) As dtoDebtorCalculateRequest
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateEventChargesForDebtors(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingPeriod As Guid, ByVal dtoDebtorCalculateRequestList As List(Of dtoDebtorCalculateItem)) As String()
    ''' <summary>
    ''' Takes no UpdateContext. It shares BillingType, BillingPeriodYear, BillingPeriod, ToDate and
    ''' SchoolID with CalculateSchoolBillingPerPupil, and each returned Guid fits that operation's
    ''' PupilBillingPeriodID.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function GetSchoolBilledPupilList(ByVal ConnectionKey As ConnectionContext, ByVal BillingType As Guid, ByVal BillingPeriodYear As Short, ByVal BillingPeriod As Guid, ByVal ToDate As DateTime, ByVal SchoolID As Guid) As List(Of Guid)
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateSchoolBillingPerPupil(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingType As Guid, ByVal BillingPeriodYear As Short, ByVal BillingPeriod As Guid, ByVal ToDate As DateTime, ByVal SchoolID As Guid, ByVal PupilBillingPeriodID As Guid) As String()
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function CalculateSubscriptionMembershipChargesForDebtors(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingPeriod As Guid, ByVal dtoDebtorCalculateRequestList As List(Of dtoDebtorCalculateItem)) As String()
    ''' <summary>
    ''' CustomerType is a free String with no compile-time check. The list of tblPupilBillingPeriod
    ''' records is sent as a whole in one message, together with the BillingPeriod and Debtor keys.
    ''' </summary>
    <OperationContract, Operation(), SvcErrorHandlerBehaviour()> Function SetHighestTuitionCharge(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal BillingPeriod As Guid, ByVal Debtor As Guid, ByVal CustomerType As String, ByVal tblPupilBillingPeriodList As List(Of tblPupilBillingPeriod)) As String()
End Interface

''' <summary>
''' Has the same read, lookup and single update shape as IBillingType but no list update.
''' </summary>
<ServiceContract>
Public Interface IBusinessType
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function GetBusinessType(ByVal ConnectionKey As ConnectionContext, ByVal BusinessType As Guid) As tblBusinessType
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function BusinessTypeLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoBusinessTypeLookup)
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Sub UpdateBusinessType(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblBusinessType As tblBusinessType)
End Interface

''' <summary>
''' Has no lookup operation. Records are read one at a time by a TransID Guid and written singly or
''' as a list.
''' </summary>
<ServiceContract>
Public Interface ICLCredit
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function GetCLCredit(ByVal ConnectionKey As ConnectionContext, ByVal TransID As Guid) As tblCLCredit
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Sub UpdateCLCredit(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblCLCredit As tblCLCredit)
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Sub UpdateCLCreditList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listCLCredit As List(Of tblCLCredit))
End Interface

''' <summary>
''' Has the same three-operation shape as ICLCredit, also keyed by TransID, but is a separate
''' contract with its own endpoint contract name.
''' </summary>
<ServiceContract>
Public Interface ICLInvoice
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function GetCLInvoice(ByVal ConnectionKey As ConnectionContext, ByVal TransID As Guid) As tblCLInvoice
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Sub UpdateCLInvoice(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblCLInvoice As tblCLInvoice)
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Sub UpdateCLInvoiceList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal listCLInvoice As List(Of tblCLInvoice))
End Interface

''' <summary>
''' Its first operation returns the cache list, and the two Sub operations write to lookup data.
''' </summary>
<ServiceContract>
Public Interface ICacheManager

    ''' <summary>
    ''' WCF does not serialize a Dictionary's comparer, so the dictionary the client receives uses
    ''' the default comparer and its String keys match case-sensitively.
    ''' </summary>
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Function GetCacheList(ByVal ConnectionKey As ConnectionContext) As Dictionary(Of String, DateTime)
    ''' <summary>
    ''' RecordType is a plain String, so nothing at compile time ties it to a known record type or
    ''' to the items in SortableLookupList.
    ''' </summary>
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Sub UpdateSortableLookupList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal RecordType As String, ByVal SortableLookupList As List(Of dtoSortableRecordCardUpdate))
    ''' <summary>
    ''' The only Sub operation in these contracts that takes no UpdateContext. It takes just the
    ''' connection and a TableName String.
    ''' </summary>
    <OperationContract, Operation, SvcErrorHandlerBehaviour> Sub EnsureTableIsInLookupTable(ByVal ConnectionKey As ConnectionContext, ByVal TableName As String)

End Interface

''' <summary>
''' This interface has no ServiceContract and is called in-process, so the warning lists and
''' StringBuilder passed to it are shared references, not serialized copies.
''' </summary>
Public Interface ICalculateChargesHelper
    ''' <summary>
    ''' lCalculationWarning is a List reference, so anything an implementation adds to it is visible
    ''' in the caller's list after the call.
    ''' </summary>
    Function GetSubscriptionNumberForPupilWithinPeriod(ByVal ConnectionKey As ConnectionContext, ByVal tblSubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod, ByVal pupilID As Guid, ByVal lCalculationWarning As List(Of String)) As Integer
    ''' <summary>
    ''' Adding a member to this interface requires every implementing class to add it, or the build
    ''' fails. It has no service contract, so no client proxy is affected.
    ''' </summary>
    Function GetSubscriptionPeriodNumber(ByVal ConnectionKey As ConnectionContext, ByVal _BillingPeriod As Guid, ByVal SubscriptionMemberID As Guid, ByVal lCalculationWarning As List(Of String)) As Integer
    ''' <summary>
    ''' This, GetGroupSiblingNumberWithinPeriod and GetResourceHireSiblingNumberWithinPeriod take
    ''' the same parameter types in the same order. Debtor, BillingPeriod and the pupil key are
    ''' three adjacent Guids, so passing them out of order compiles.
    ''' </summary>
    Function GetSubscriptionSiblingNumberWithinPeriod(ByVal ConnectionKey As ConnectionContext, ByVal Debtor As Guid, ByVal BillingPeriod As Guid, ByVal _PupilID As Guid, ByVal IncludeAdultsInSiblingDiscount As Boolean, ByVal lCalculationWarning As List(Of String)) As Integer
    ''' <summary>
    ''' The four ApplyVAT members take no ConnectionContext and no warning list, unlike the counting
    ''' functions. They are Subs, so they return no value.
    ''' </summary>
    Sub ApplyVATToSubscriptionMemberBillingPeriod(ByVal tblSubscriptionMemberBillingPeriod As tblSubscriptionMemberBillingPeriod, ByVal tblParameterFinance As tblParameterFinance, ByVal IsAdult As Boolean, ByVal NettValue As Double, ByVal tblDefaultVATCode As tblVATCode)
    Function GetGroupSiblingNumberWithinPeriod(ByVal ConnectionKey As ConnectionContext, ByVal Debtor As Guid, ByVal BillingPeriod As Guid, ByVal _PupilID As Guid, ByVal IncludeAdultsInSiblingDiscount As Boolean, ByVal lCalculationWarning As List(Of String)) As Integer
    Function GetGroupPeriodNumber(ByVal ConnectionKey As ConnectionContext, ByVal _BillingPeriod As Guid, ByVal GroupMemberID As Guid, ByVal lCalculationWarning As List(Of String)) As Integer
    ''' <summary>
    ''' Has the same parameter types as GetGroupPeriodNumber but takes a group member billing period
    ''' key and a pupil key instead of a billing period and a group member key. Mixing the two up
    ''' compiles.
    ''' </summary>
    Function GetGroupPeriodNumberForPupil(ByVal ConnectionKey As ConnectionContext, ByVal _GroupMemberBillingPeriod As Guid, ByVal PupilID As Guid, ByVal lCalculationWarning As List(Of String)) As Integer
    ''' <summary>
    ''' GetGroupNumberForPupilWithinPeriod and GetNoOfGroupsForPupilWithinPeriod have identical
    ''' parameter lists and both return Integer. The compiler cannot catch a call made to the wrong
    ''' one.
    ''' </summary>
    Function GetGroupNumberForPupilWithinPeriod(ByVal ConnectionKey As ConnectionContext, ByVal tblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod, ByVal pupilID As Guid, ByVal lCalculationWarning As List(Of String)) As Integer
    Function GetNoOfGroupsForPupilWithinPeriod(ByVal ConnectionKey As ConnectionContext, ByVal tblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod, ByVal pupilID As Guid, ByVal lCalculationWarning As List(Of String)) As Integer
    Function GetGroupNumberForPupilWithActivityRate(ByVal ConnectionKey As ConnectionContext, ByVal tblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod, ByVal PupilID As Guid, ByVal ActivityRate As Guid, ByVal lCalculationWarning As List(Of String)) As Integer
    Sub ApplyVATToGroupMemberBillingPeriod(ByVal tblGroupMemberBillingPeriod As tblGroupMemberBillingPeriod, ByVal tblParameterFinance As tblParameterFinance, ByVal IsAdult As Boolean, ByVal NettValue As Double, ByVal tblDefaultVATCode As tblVATCode)
    ''' <summary>
    ''' Mirrors GetGroupNumberForPupilWithActivityRate but starts from a tblPupilBillingPeriod
    ''' instead of a tblGroupMemberBillingPeriod.
    ''' </summary>
    Function GetTuitionNumberForPupilWithActivityRate(ByVal ConnectionKey As ConnectionContext, ByVal tblPupilBillingPeriod As tblPupilBillingPeriod, ByVal PupilID As Guid, ByVal ActivityRate As Guid, ByVal lCalculationWarning As List(Of String)) As Integer
    ''' <summary>
    ''' Charge is ByRef, so an implementation can change the caller's charge in place. The Boolean
    ''' result is a separate output.
    ''' </summary>
    Function GetLateStartDiscount(ByVal tblParameterFinance As tblParameterFinance, ByRef Charge As Double, ByVal TuitionStartDate As Date, ByVal LessonStartDate As Date, ByVal LessonEndDate As Date, ByVal sbCalculationDsc As System.Text.StringBuilder) As Boolean
    ''' <summary>
    ''' VB names are case-insensitive, so a GetEarlyFinishDiscount member could not be added next to
    ''' this one.
    ''' </summary>
    Function getEarlyFinishDiscount(ByVal tblParameterFinance As tblParameterFinance, ByRef Charge As Double, ByVal TuitionEndDate As Date, ByVal LessonStartDate As Date, ByVal LessonEndDate As Date, ByVal sbCalculationDsc As System.Text.StringBuilder) As Boolean
    ''' <summary>
    ''' Adds isCentre to the tuition count. This function and GetNoOfTuitionsForPupilWithinPeriod
    ''' have identical parameter types, and the parameter named pupilID differs from PupilID only in
    ''' case, which VB ignores.
    ''' </summary>
    Function GetTuitionNumberForPupilWithinPeriod(ByVal ConnectionKey As ConnectionContext, ByVal tblPupilBillingPeriod As tblPupilBillingPeriod, ByVal PupilID As Guid, ByVal isCentre As Boolean, ByVal lCalculationWarning As List(Of String)) As Integer
    Function GetNoOfTuitionsForPupilWithinPeriod(ByVal ConnectionKey As ConnectionContext, ByVal tblPupilBillingPeriod As tblPupilBillingPeriod, ByVal pupilID As Guid, ByVal isCentre As Boolean, ByVal lCalculationWarning As List(Of String)) As Integer
    ''' <summary>
    ''' Keeps the same five-parameter shape as the other ApplyVAT members, with the Double parameter
    ''' named NettValueDontUse.
    ''' </summary>
    Sub ApplyVATToPupilBillingPeriod(ByVal tblPupilBillingPeriod As tblPupilBillingPeriod, ByVal tblParameterFinance As tblParameterFinance, ByVal IsAdult As Boolean, ByVal NettValueDontUse As Double, ByVal tblDefaultVATCode As tblVATCode)
    ''' <summary>
    ''' The only Integer-returning member of this interface without an lCalculationWarning
    ''' parameter. An implementation has no caller list to add warnings to here.
    ''' </summary>
    Function GetTuitionSubsidyPeriodNo(ByVal ConnectionKey As ConnectionContext, ByVal PupilTuitionID As Guid, ByVal _BillingPeriod As Guid, ByVal Subsidy As Guid) As Integer
    Function GetPupilPeriodNumberForASpecifiedActivity(ByVal ConnectionKey As ConnectionContext, ByVal PupilId As Guid, ByVal TuitionID As Guid, ByVal BillingPeriodID As Guid, ByVal IDType As Integer, ByVal lCalculationWarning As List(Of String)) As Integer
    ''' <summary>
    ''' HireType is a Char. Under Option Strict On a one-character String does not convert to Char,
    ''' so callers need a Char value or a literal with the c suffix.
    ''' </summary>
    Function GetResourceHirePeriodNumber(ByVal ConnectionKey As ConnectionContext, ByVal HireID As Guid, ByVal _BillingPeriod As Guid, ByVal HireType As Char, ByVal lCalculationWarning As List(Of String)) As Integer
    Function GetResourceHireSiblingNumberWithinPeriod(ByVal ConnectionKey As ConnectionContext, ByVal Debtor As Guid, ByVal BillingPeriod As Guid, ByVal PupilID As Guid, ByVal IncludeAdultsInSiblingDiscount As Boolean, ByVal lCalculationWarning As List(Of String)) As Integer
    ''' <summary>
    ''' Starts from a tblResourceHireLoanBillingPeriod record and a PupilID, and like the other
    ''' counting functions it returns an Integer and can add to the caller's warning list.
    ''' </summary>
    Function GetResourceNumber(ByVal ConnectionKey As ConnectionContext, ByVal tblResourceHireLoanBillingPeriod As tblResourceHireLoanBillingPeriod, ByVal PupilID As Guid, ByVal lCalculationWarning As List(Of String)) As Integer
    ''' <summary>
    ''' Matches the other three ApplyVAT members: a billing period record, tblParameterFinance, an
    ''' IsAdult flag, a Double nett value and a default tblVATCode.
    ''' </summary>
    Sub ApplyVATToResourceHireBillingPeriod(ByVal tblResourceHireLoanBillingPeriod As tblResourceHireLoanBillingPeriod, ByVal tblParameterFinance As tblParameterFinance, ByVal IsAdult As Boolean, ByVal NettValue As Double, ByVal tblDefaultVATCode As tblVATCode)
End Interface
