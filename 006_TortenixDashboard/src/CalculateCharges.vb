' Forwards finance charge calculation requests from the dashboard to a remote WCF service through
' the typed Client proxy that DashboardWCFClientBase(Of ICalculateCharges) provides. Every call to
' Client passes the ConnectionKey given to the constructor as its first argument. Many calls also
' pass a customer number, which is read from ConnectorSharedData.curConnection each time rather
' than taken from the caller. Some members fetch Guid lists or dtoDebtorCalculateRequest objects.
' Others send an UpdateContext with one Guid or a list of dtoDebtorCalculateItem and pass back the
' service's string array unchanged. GetActivityRateCharge is the one member that unpacks a result
' object into ByRef outputs.
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports Tortenix.IDataAccess

Public Class CalculateCharges
    Inherits DashboardWCFClientBase(Of ICalculateCharges)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    ''' <summary>
    ''' Gives the base class its service address by asking DashboardCloudService for the entry keyed
    ''' by "CalculateCharges" and "EducationFinance"; changing either string points this proxy at a
    ''' different address.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("CalculateCharges", "EducationFinance"))
    End Function

    ''' <summary>
    ''' Has no return value; the pupil application record and billing arguments go to the service as
    ''' given, with ConnectionKey added in front.
    ''' </summary>
    Public Sub CalculatePupilApplicationLessonCharges(UpdateContext As DataObject.UpdateContext, BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, ToDate As Date, Provision As Guid, tblPupilApplication As DataObject.Models.tblPupilApplication)
        Client.CalculatePupilApplicationLessonCharges(ConnectionKey, UpdateContext, BillingType, BillingPeriodYear, BillingPeriod, ToDate, Provision, tblPupilApplication)
    End Sub
    ''' <summary>
    ''' Differs from CalculatePupilApplicationLessonCharges in also sending TuitionCreditDuration
    ''' and returning the dtoPupilApplicationCalculate that the service sends back.
    ''' </summary>
    Public Function CalculatePupilApplicationLessonChargesDisplay(UpdateContext As DataObject.UpdateContext, BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, ToDate As Date, Provision As Guid, dtoPupilApplicationCalculate As DataObject.dtoPupilApplicationCalculate, TuitionCreditDuration As Integer) As DataObject.dtoPupilApplicationCalculate
        Return Client.CalculatePupilApplicationLessonChargesDisplay(ConnectionKey, UpdateContext, BillingType, BillingPeriodYear, BillingPeriod, ToDate, Provision, dtoPupilApplicationCalculate, TuitionCreditDuration)
    End Function
    Public Sub CalculateSubscriptionApplicationCharges(BillingType As Guid, BillingPeriodYear As Short, pupilid As Guid, PeriodType As String, StartDate As Date, subscription As Guid, tblSubscriptionMemberBillingPeriod As DataObject.Models.tblSubscriptionMemberBillingPeriod)

    End Sub
    ''' <summary>
    ''' The service array is wrapped in a new List(Of Guid); a Nothing array would make the List
    ''' constructor throw ArgumentNullException, so an empty result must arrive as an empty array.
    ''' The customer number is read at call time, so a connection change between calls changes the
    ''' scope.
    ''' </summary>
    Public Function GetPupilBillingPeriodIDListForCalculation(includeSchool As Boolean, includeCentre As Boolean, AdhocBillingActivityPlan As Guid, BillingPeriod As Guid, Debtor As Guid) As List(Of Guid)
        Return New List(Of Guid)(Client.GetPupilBillingPeriodIDListForCalculation(ConnectionKey, ConnectorSharedData.curConnection.TortenixCustomerNo, includeSchool, includeCentre, AdhocBillingActivityPlan, BillingPeriod, Debtor))
    End Function
    ''' <summary>
    ''' Takes one Guid per call and returns the service's string array as is. It sends the customer
    ''' number, while the group, subscription and resource counterparts below do not.
    ''' </summary>
    Public Function CalculateLessonCharges(UpdateContext As DataObject.UpdateContext, PupilBillingPeriod As Guid) As String()
        Return Client.CalculateLessonCharges(ConnectionKey, UpdateContext, ConnectorSharedData.curConnection.TortenixCustomerNo, PupilBillingPeriod)
    End Function
    ''' <summary>
    ''' Follows the same list-copying pattern as GetPupilBillingPeriodIDListForCalculation, scoped
    ''' by BillingPeriod, ToDate and Debtor instead of the school/centre flags and activity plan.
    ''' </summary>
    Public Function GetGroupMemberBillingPeriodIDListForCalculation(BillingPeriod As Guid, ToDate As Date, Debtor As Guid) As List(Of Guid)
        Return New List(Of Guid)(Client.GetGroupMemberBillingPeriodIDListForCalculation(ConnectionKey, ConnectorSharedData.curConnection.TortenixCustomerNo, BillingPeriod, ToDate, Debtor))
    End Function

    Public Function CalculateGroupMembershipCharges(UpdateContext As DataObject.UpdateContext, GroupMemberBillingPeriod As Guid) As String()
        Return Client.CalculateGroupMembershipCharges(ConnectionKey, UpdateContext, GroupMemberBillingPeriod)
    End Function

    Public Function GetSubscriptionMemberBillingPeriodIDListForCalculation(BillingPeriod As Guid, ToDate As Date, Debtor As Guid) As List(Of Guid)
        Return New List(Of Guid)(Client.GetSubscriptionMemberBillingPeriodIDListForCalculation(ConnectionKey, ConnectorSharedData.curConnection.TortenixCustomerNo, BillingPeriod, ToDate, Debtor))
    End Function
    Public Function CalculateSubscriptionCharges(UpdateContext As DataObject.UpdateContext, SubscriptionMemberBillingPeriod As Guid) As String()
        ' The wrapper name differs from the service operation it calls,
        ' CalculateSubscriptionMembershipCharges, so a search for the operation name will not find
        ' this method.
        Return Client.CalculateSubscriptionMembershipCharges(ConnectionKey, UpdateContext, SubscriptionMemberBillingPeriod)
    End Function
    Public Function GetResourceHireLoanBillingPeriodIDListForCalculation(BillingPeriod As Guid, ToDate As Date, Debtor As Guid) As List(Of Guid)
        Return New List(Of Guid)(Client.GetResourceHireLoanBillingPeriodIDListForCalculation(ConnectionKey, ConnectorSharedData.curConnection.TortenixCustomerNo, BillingPeriod, ToDate, Debtor))
    End Function
    ''' <summary>
    ''' Forwards its Guid, whose parameter is named GroupMemberBillingPeriod, to the resource charge
    ''' operation; only the parameter name is shared with CalculateGroupMembershipCharges.
    ''' </summary>
    Public Function CalculateResourceCharges(UpdateContext As DataObject.UpdateContext, GroupMemberBillingPeriod As Guid) As String()
        Return Client.CalculateResourceCharges(ConnectionKey, UpdateContext, GroupMemberBillingPeriod)
    End Function
    ''' <summary>
    ''' Unlike CalculateResourceCharges, it takes only a billing period and sends no UpdateContext.
    ''' </summary>
    Public Function CalculateResourceChargesNew(BillingPeriod As Guid) As String()
        Return Client.CalculateResourceChargesNew(ConnectionKey, BillingPeriod)
    End Function
    ''' <summary>
    ''' Returns the service's dtoDebtorCalculateRequest directly rather than a Guid list. This
    ''' tuition form is the only debtor list call that also takes includeSchool, includeCentre,
    ''' PeriodType and ActivityPlan; the group, subscription and event forms take just BillingPeriod
    ''' and DebtorID.
    ''' </summary>
    Public Function GetDebtorCalculationListForTuition(includeSchool As Boolean, includeCentre As Boolean, PeriodType As String, ActivityPlan As Guid, BillingPeriod As Guid, DebtorID As Guid) As DataObject.dtoDebtorCalculateRequest
        Return Client.GetDebtorCalculationListForTuition(ConnectionKey, ConnectorSharedData.curConnection.TortenixCustomerNo, includeSchool, includeCentre, PeriodType, ActivityPlan, BillingPeriod, DebtorID)
    End Function
    Public Function GetDebtorCalculationListForGroups(BillingPeriod As Guid, DebtorID As Guid) As DataObject.dtoDebtorCalculateRequest
        Return Client.GetDebtorCalculationListForGroups(ConnectionKey, ConnectorSharedData.curConnection.TortenixCustomerNo, BillingPeriod, DebtorID)
    End Function
    Public Function GetDebtorCalculationListForSubscriptions(BillingPeriod As Guid, DebtorID As Guid) As DataObject.dtoDebtorCalculateRequest
        Return Client.GetDebtorCalculationListForSubscriptions(ConnectionKey, ConnectorSharedData.curConnection.TortenixCustomerNo, BillingPeriod, DebtorID)
    End Function
    ''' <summary>
    ''' The lesson variant sends the customer number and no BillingPeriod. The group, subscription
    ''' and event variants below send BillingPeriod and no customer number. The item list is passed
    ''' through as the caller built it.
    ''' </summary>
    Public Function CalculateLessonChargesForDebtors(UpdateContext As DataObject.UpdateContext, dtoDebtorCalculateRequestList As List(Of DataObject.dtoDebtorCalculateItem)) As String()
        Return Client.CalculateLessonChargesForDebtors(ConnectionKey, UpdateContext, ConnectorSharedData.curConnection.TortenixCustomerNo, dtoDebtorCalculateRequestList)
    End Function
    Public Function CalculateGroupMembershipChargesForDebtors(UpdateContext As DataObject.UpdateContext, BillingPeriod As Guid, dtoDebtorCalculateRequestList As List(Of DataObject.dtoDebtorCalculateItem)) As String()
        Return Client.CalculateGroupMembershipChargesForDebtors(ConnectionKey, UpdateContext, BillingPeriod, dtoDebtorCalculateRequestList)
    End Function

    Public Function CalculateSubscriptionMembershipChargesForDebtors(UpdateContext As DataObject.UpdateContext, BillingPeriod As Guid, dtoDebtorCalculateRequestList As List(Of DataObject.dtoDebtorCalculateItem)) As String()
        Return Client.CalculateSubscriptionMembershipChargesForDebtors(ConnectionKey, UpdateContext, BillingPeriod, dtoDebtorCalculateRequestList)
    End Function
    Public Function GetDebtorCalculationListForEvents(BillingPeriod As Guid, DebtorID As Guid) As DataObject.dtoDebtorCalculateRequest
        Return Client.GetDebtorCalculationListForEvents(ConnectionKey, ConnectorSharedData.curConnection.TortenixCustomerNo, BillingPeriod, DebtorID)
    End Function
    Public Function CalculateEventChargesForDebtors(UpdateContext As DataObject.UpdateContext, BillingPeriod As Guid, dtoDebtorCalculateRequestList As List(Of DataObject.dtoDebtorCalculateItem)) As String()
        Return Client.CalculateEventChargesForDebtors(ConnectionKey, UpdateContext, BillingPeriod, dtoDebtorCalculateRequestList)
    End Function
    ''' <summary>
    ''' The tblPupilBillingPeriod list goes to the service as is; unlike the Update methods of the
    ''' other wrappers, no HasChanges filter or AcceptAllChanges call is applied here.
    ''' </summary>
    Public Function SetHighestTuitionCharge(UpdateContext As DataObject.UpdateContext, BillingPeriod As Guid, Debtor As Guid, CustomerType As String, tblPupilBillingPeriodList As List(Of DataObject.Models.tblPupilBillingPeriod)) As String()
        Return Client.SetHighestTuitionCharge(ConnectionKey, UpdateContext, BillingPeriod, Debtor, CustomerType, tblPupilBillingPeriodList)
    End Function
    ''' <summary>
    ''' Shares its BillingType and BillingPeriod arguments with
    ''' GetSchoolIDListForCalculationResources.
    ''' </summary>
    Public Sub RemoveSchoolBillingForResourceHire(UpdateContext As DataObject.UpdateContext, BillingType As Guid, BillingPeriod As Guid)
        Client.RemoveSchoolBillingForResourceHire(ConnectionKey, UpdateContext, BillingType, BillingPeriod)
    End Sub
    ''' <summary>
    ''' Calls the service operation GetSchoolIDListForCalculationResourceHire; the wrapper name ends
    ''' in Resources instead, and the array is copied into a new List(Of Guid).
    ''' </summary>
    Public Function GetSchoolIDListForCalculationResources(UpdateContext As DataObject.UpdateContext, BillingType As Guid, BillingPeriod As Guid) As List(Of Guid)
        Return New List(Of Guid)(Client.GetSchoolIDListForCalculationResourceHire(ConnectionKey, UpdateContext, BillingType, BillingPeriod))
    End Function
    Public Sub RemoveSchoolBillingForTuition(UpdateContext As DataObject.UpdateContext, BillingType As Guid, BillingPeriod As Guid)
        Client.RemoveSchoolBillingForTuition(ConnectionKey, UpdateContext, BillingType, BillingPeriod)
    End Sub
    ''' <summary>
    ''' This is the tuition counterpart of GetSchoolIDListForCalculationResources and shares its
    ''' arguments with RemoveSchoolBillingForTuition.
    ''' </summary>
    Public Function GetSchoolIDListForCalculationTuition(UpdateContext As DataObject.UpdateContext, BillingType As Guid, BillingPeriod As Guid) As List(Of Guid)
        Return New List(Of Guid)(Client.GetSchoolIDListForCalculationTuition(ConnectionKey, UpdateContext, BillingType, BillingPeriod))
    End Function
    Public Function CalculateSchoolBillingTuition(UpdateContext As DataObject.UpdateContext, BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, ToDate As Date, SchoolID As Guid) As String()
        Return Client.CalculateSchoolBillingTuition(ConnectionKey, UpdateContext, BillingType, BillingPeriodYear, BillingPeriod, ToDate, SchoolID)
    End Function

    ''' <summary>
    ''' Takes BillingPeriodNo as a Byte and a ProvisionStartDate, where
    ''' CalculateSchoolBillingTuition takes a ToDate.
    ''' </summary>
    Public Function CalculateSchoolBillingResourceHire(UpdateContext As DataObject.UpdateContext, BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, BillingPeriodNo As Byte, ProvisionStartDate As Date, SchoolID As Guid) As String()
        Return Client.CalculateSchoolBillingResourceHire(ConnectionKey, UpdateContext, BillingType, BillingPeriodYear, BillingPeriod, BillingPeriodNo, ProvisionStartDate, SchoolID)
    End Function
    ''' <summary>
    ''' Returns a Guid list for one school. CalculateSchoolBillingPerPupil takes one
    ''' PupilBillingPeriodID per call, together with the same BillingType, BillingPeriodYear,
    ''' BillingPeriod, ToDate and SchoolID arguments.
    ''' </summary>
    Public Function GetSchoolBilledPupilList(BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, ToDate As Date, SchoolID As Guid) As List(Of Guid)
        Return New List(Of Guid)(Client.GetSchoolBilledPupilList(ConnectionKey, BillingType, BillingPeriodYear, BillingPeriod, ToDate, SchoolID))
    End Function
    Public Function CalculateSchoolBillingPerPupil(UpdateContext As DataObject.UpdateContext, BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, ToDate As Date, SchoolID As Guid, PupilBillingPeriodID As Guid) As String()
        Return Client.CalculateSchoolBillingPerPupil(ConnectionKey, UpdateContext, BillingType, BillingPeriodYear, BillingPeriod, ToDate, SchoolID, PupilBillingPeriodID)
    End Function


    ''' <summary>
    ''' Unpacks the service's dtoActivityRateChargeResult into the four ByRef outputs and returns
    ''' its Successful flag. The outputs are written whether Successful is True or not, so callers
    ''' must check the return value before trusting Charge. Example: a result with Charge 12.5 and
    ''' Successful False still sets the caller's Charge to 12.5 and returns False.
    ''' </summary>
    Public Function GetActivityRateCharge(ActivityRate As Guid, Funding As Guid, ChargeDate As Date, SessionDuration As Integer,
            ByRef Charge As Double, ByRef ChargeType As String, ByRef Narrative As String, ByRef CalculationDsc As String, NoOfSessions As Integer, NoOfProvisionPeriods As Integer, ProvisionDuration As Integer, ActivityPlanDsc As String, BillingPeriodDsc As String, tblParameterFinance As DataObject.Models.tblParameterFinance) As Boolean
        Dim res As New DataObject.dtoActivityRateChargeResult
        res = client.GetActivityRateCharge(ConnectionKey, ActivityRate, Funding, ChargeDate, SessionDuration, NoOfSessions, NoOfProvisionPeriods, ProvisionDuration, ActivityPlanDsc, BillingPeriodDsc, tblParameterFinance)
        Charge = res.Charge
        ChargeType = res.ChargeType
        Narrative = res.Narrative
        CalculationDsc = res.CalculationDsc
        GetActivityRateCharge = res.Successful
    End Function

End Class
