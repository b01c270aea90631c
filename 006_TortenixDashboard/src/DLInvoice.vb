' Forwards invoice work to a remote WCF service, adding to every call the connection context that
' the constructor hands to the base client. Reads and simple updates are one service call each.
' Raising parental invoices runs in two phases: the service first returns the debtors matching the
' filters, then each debtor is invoiced by its own call while caller-supplied delegates receive
' progress and status updates. School invoicing is split the same way, into a school list query
' and a per-school raise call.
Imports Tortenix.IDataAccess
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports System.ServiceModel
Imports Tortenix.DataObject.Models.ObjectWithChangeTrackerExtensions
Imports Tortenix.Insight.Functions

Public Class DLInvoice
    Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of IDLInvoice)

    ''' <summary>
    ''' The base class keeps this context, and every method below passes it as the first argument of
    ''' each service call.
    ''' </summary>
    Public Sub New(ConnectionKey As Tortenix.DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    ''' <summary>
    ''' The address is looked up by the service name "DLInvoice" and the group "EducationFinance",
    ''' so changing either string points this client at a different endpoint.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("DLInvoice", "EducationFinance"))
    End Function

    Public Function GetDLInvoice(TransId As Guid) As tblDLInvoice
        Dim oData As New tblDLInvoice
        oData = Client.GetDLInvoice(MyBase.ConnectionKey, TransId)
        Return oData
    End Function

    Public Function GetDLInvoiceNo(TransID As Guid) As Integer
        Return Client.GetDLInvoiceNo(MyBase.ConnectionKey, TransID)

    End Function
    ''' <summary>
    ''' The service call is skipped when nothing is tracked as changed. After a successful call,
    ''' AcceptAllChanges clears the tracker, so a second call with no new edits sends nothing. If
    ''' the service throws, that line is not reached and the changes stay pending for a retry.
    ''' </summary>
    Public Sub UpdateDLInvoice(UpdateContext As UpdateContext, tblDLInvoice As tblDLInvoice)
        If tblDLInvoice.HasChanges Then
            Client.UpdateDLInvoice(MyBase.ConnectionKey, UpdateContext, tblDLInvoice)
            tblDLInvoice.AcceptAllChanges()
        End If
    End Sub

    Public Function GetDLInvoiceByInvoiceNo(InvoiceNo As Integer) As tblDLInvoice
        Dim oData As New tblDLInvoice
        oData = Client.GetDLInvoiceByInvoiceNo(MyBase.ConnectionKey, InvoiceNo)
        Return oData
    End Function
    Public Function GetDLGetNextInvoiceNo(InvoiceRangeFrom As Integer) As Integer
        Return Client.GetDLGetNextInvoiceNo(MyBase.ConnectionKey, InvoiceRangeFrom)
    End Function

    ''' <summary>
    ''' ToList copies the service's result into a List before returning it.
    ''' </summary>
    Public Function GetDLInvoicesByDebtor(Debtor As Guid) As List(Of tblDLInvoice)
        Return Client.GetDLInvoicesByDebtor(MyBase.ConnectionKey, Debtor).ToList
    End Function
    Public Sub UpdateInvoicePrintStatus(UpdateContext As UpdateContext, InvoiceTransIDList As List(Of Guid))
        Call Client.UpdateInvoicePrintStatus(MyBase.ConnectionKey, UpdateContext, InvoiceTransIDList)
    End Sub

    Public Sub UpdateInvoicesAndCreditsWithLedgerCodes(UpdateContext As UpdateContext, FromDate As Date)
        Client.UpdateInvoicesAndCreditsWithLedgerCodes(MyBase.ConnectionKey, UpdateContext, FromDate)
    End Sub

    Public Function CheckAllItemsAreCalculated(CheckType As String, BillingPeriod As system.Guid, PeriodType As String, Debtor As System.Guid, ActivityPlan As System.Guid) As Boolean
        Return Client.CheckAllItemsAreCalculated(MyBase.ConnectionKey, CheckType, BillingPeriod, PeriodType, Debtor, ActivityPlan)
    End Function

    Public Sub UpdateAdjustmentStatus(UpdateContext As UpdateContext, ProcessType As String, BillingPeriod As system.Guid, Debtor As System.Guid, ActivityPlan As System.Guid)
        Client.UpdateAdjustmentStatus(MyBase.ConnectionKey, updateContext, ProcessType, BillingPeriod, Debtor, ActivityPlan)
    End Sub

    ''' <summary>
    ''' This takes the same filters that RaiseParentalInvoices takes and returns only the debtor IDs
    ''' to invoice, so the count is known before any invoice is raised.
    ''' </summary>
    Private Function RaiseParentalInvoicesDebtorList(BillingType As system.Guid, BillingPeriod As System.Guid, PeriodType As String, ActivityPlan As System.Guid, IncludeSchool As Boolean, IncludeCentre As Boolean, IncludeGroup As Boolean, IncludeResourceHire As Boolean, IncludeSponsorship As Boolean, IncludeSubscription As Boolean, IncludeEvents As Boolean) As List(Of Guid)
        Return Client.RaiseParentalInvoicesDebtorList(MyBase.ConnectionKey, BillingType, BillingPeriod, PeriodType, ActivityPlan, IncludeSchool, IncludeCentre, IncludeGroup, IncludeResourceHire, IncludeSponsorship, IncludeSubscription, IncludeEvents).ToList
    End Function

    ''' <summary>
    ''' The delegates are called late-bound with DynamicInvoke. Each must accept the one argument
    ''' passed to it: an Integer for the two progress delegates and a String for the status
    ''' delegate, or the call throws. The result is the number of debtors, boxed as Object.
    ''' </summary>
    Public Function RaiseParentalInvoices(UpdateContext As UpdateContext, InvoiceDate As Date, BillingType As system.Guid, BillingPeriod As System.Guid, PeriodType As String, ActivityPlan As System.Guid, IncludeSchool As Boolean, IncludeCentre As Boolean, IncludeGroup As Boolean, IncludeResourceHire As Boolean, IncludeSponsorship As Boolean, IncludeSubscription As Boolean, IncludeEvents As Boolean, InvoiceTitle As String, ByVal PeriodText As String, ByVal InvoiceSet As Guid, dsetProgressMaximum As [Delegate], dsetProgressValue As [Delegate], dSetStatusText As [Delegate]) As Object

        dSetStatusText.DynamicInvoke("Reading Invoice Data...")

        Dim DebtorList As List(Of Guid) = RaiseParentalInvoicesDebtorList(BillingType, BillingPeriod, PeriodType, ActivityPlan, IncludeSchool, IncludeCentre, IncludeGroup, IncludeResourceHire, IncludeSponsorship, IncludeSubscription, IncludeEvents)

        Dim DebtorListCount As Integer = DebtorList.Count
        ' Example: 3 debtors set the maximum to 3. The status reads "Raising Invoices (1/3)"
        ' before the loop, then (1/3), (2/3) and (3/3) after each debtor. For an empty list the
        ' maximum is 0, the status reads "(1/0)", the loop is skipped and 0 is returned.
        dsetProgressMaximum.DynamicInvoke(DebtorListCount)

        Dim DCounter As Integer = 0

        dSetStatusText.DynamicInvoke(String.Format("Raising Invoices (1/{0})", DebtorListCount))

        For Each debtor As Guid In DebtorList

            ' There is one service call per debtor, in list order. If one throws, the loop stops
            ' there: earlier debtors are already invoiced, and the final status and progress reset
            ' are not sent.
            Call RaiseParentalInvoice(updateContext, debtor, InvoiceDate, BillingType, BillingPeriod, PeriodType, ActivityPlan, IncludeSchool, IncludeCentre, IncludeGroup, IncludeResourceHire, IncludeSponsorship, IncludeSubscription, IncludeEvents, InvoiceTitle, PeriodText, InvoiceSet)
            DCounter += 1
            dsetProgressValue.DynamicInvoke(DCounter)
            dSetStatusText.DynamicInvoke(String.Format("Raising Invoices ({0}/{1})", DCounter, DebtorListCount))

        Next

        dSetStatusText.DynamicInvoke("Complete.")
        ' Progress is reset to 0 after completion.
        dsetProgressValue.DynamicInvoke(0)
        Return DebtorListCount

    End Function
    Public Function CheckSchoolInvoices(BillingType As Guid, PeriodYear As Short, BillingPeriod As Guid, ToDate As Date) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Invoices a single debtor. The filter flags carry different names here but line up by
    ''' position with the Include flags of RaiseParentalInvoices. The service's integer result is
    ''' returned unchanged.
    ''' </summary>
    Public Function RaiseParentalInvoice(ByVal UpdateContext As UpdateContext, Debtor As System.Guid, InvoiceDate As Date, ByVal BillingType As System.Guid, BillingPeriod As System.Guid, PeriodType As String, ActivityPlan As System.Guid, ByVal SchoolTuition As Boolean, ByVal CentreTuition As Boolean, Group As Boolean, ResourceHire As Boolean, Sponsorship As Boolean, Subscription As Boolean, Events As Boolean, InvoiceTitle As String, ByVal PeriodText As String, ByVal InvoiceSet As Guid) As Integer
        Dim lngResult As Integer = 0
        lngResult = Client.RaiseParentalInvoices(MyBase.ConnectionKey, UpdateContext, Debtor, InvoiceDate, BillingType, BillingPeriod, PeriodType, ActivityPlan, SchoolTuition, CentreTuition, Group, ResourceHire, Sponsorship, Subscription, Events, InvoiceTitle, PeriodText, InvoiceSet)
        Return lngResult
    End Function
    ''' <summary>
    ''' This overload fixes the billing method to "E" and delegates to the full overload below.
    ''' </summary>
    Public Function GetSchoolListForRaiseInvoices(IncludeTuition As Boolean, IncludeInstrumentHire As Boolean, BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, ToDate As Date, StartAcademicYearMonth As Byte) As List(Of Guid)
        Return GetSchoolListForRaiseInvoices(IncludeTuition, IncludeInstrumentHire, BillingType, BillingPeriodYear, BillingPeriod, ToDate, StartAcademicYearMonth, "E")
    End Function

    Public Function GetSchoolListForRaiseInvoices(IncludeTuition As Boolean, IncludeInstrumentHire As Boolean, BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, ToDate As Date, StartAcademicYearMonth As Byte, SchoolBillingMethod As String) As List(Of Guid)
        ' The service's sequence is copied into a new List.
        Dim lst As New List(Of Guid)(Client.GetSchoolListForRaiseInvoices(MyBase.ConnectionKey, IncludeTuition, IncludeInstrumentHire, BillingType, BillingPeriodYear, BillingPeriod, ToDate, StartAcademicYearMonth, SchoolBillingMethod))
        Return lst
    End Function
    ''' <summary>
    ''' Same as the full overload, with the billing method fixed to "E". Note that the argument
    ''' order places it between PaymentPeriod and IncludeSubsidy.
    ''' </summary>
    Public Function RaiseSchoolInvoice(UpdateContext As UpdateContext, SchoolID As Guid, IncludeTuition As Boolean, IncludeInstrumentHire As Boolean, InvoiceDate As Date, InvoiceTitle As String, PeriodText As String, BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, ToDate As Date, StartAcademicYearMonth As Byte, VATCode As Guid, incTeacherNameonSchoolInvoices As Boolean, PaymentPeriod As Integer, IncludeSubsidy As Boolean, InvoiceSet As Guid, incPupilNamesOnSubsidy As Boolean) As Integer
        Return RaiseSchoolInvoice(UpdateContext, SchoolID, IncludeTuition, IncludeInstrumentHire, InvoiceDate, InvoiceTitle, PeriodText, BillingType, BillingPeriodYear, BillingPeriod, ToDate, StartAcademicYearMonth, VATCode, incTeacherNameonSchoolInvoices, PaymentPeriod, "E", IncludeSubsidy, InvoiceSet, incPupilNamesOnSubsidy)
    End Function

    Public Function RaiseSchoolInvoice(UpdateContext As UpdateContext, SchoolID As Guid, IncludeTuition As Boolean, IncludeInstrumentHire As Boolean, InvoiceDate As Date, InvoiceTitle As String, PeriodText As String, BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, ToDate As Date, StartAcademicYearMonth As Byte, VATCode As Guid, incTeacherNameonSchoolInvoices As Boolean, PaymentPeriod As Integer, SchoolBillingMethod As String, IncludeSubsidy As Boolean, InvoiceSet As Guid, incPupilNamesOnSubsidy As Boolean) As Integer
        Dim lngResult As Integer = 0

        ' The user ID is taken from DataProxyFunctions.CurrentUserID at call time rather than from
        ' a parameter, so the result depends on the current session's user.
        lngResult = Client.RaiseSchoolInvoice(MyBase.ConnectionKey, UpdateContext, SchoolID, IncludeTuition, IncludeInstrumentHire, InvoiceDate, InvoiceTitle, PeriodText, BillingType, BillingPeriodYear, BillingPeriod, ToDate, StartAcademicYearMonth, VATCode, incTeacherNameonSchoolInvoices, PaymentPeriod, DataProxyFunctions.CurrentUserID(), SchoolBillingMethod, IncludeSubsidy, InvoiceSet, incPupilNamesOnSubsidy)
        Return lngResult
    End Function

    ''' <summary>
    ''' Returns the service's Boolean for the given billing period as-is.
    ''' </summary>
    Public Function SetOverallCharge(UpdateContext As UpdateContext, BillingPeriod As Guid) As Boolean
        Return Client.SetOverallCharge(MyBase.ConnectionKey, UpdateContext, BillingPeriod)
    End Function
    ''' <summary>
    ''' The centre and group option strings are passed to the service unchecked. What they accept is
    ''' decided by the service.
    ''' </summary>
    Public Function SetFreeCharge(UpdateContext As UpdateContext, BillingPeriod As Guid, CentreOption As String, GroupOption As String) As Boolean
        Return Client.SetFreeCharge(MyBase.ConnectionKey, UpdateContext, BillingPeriod, CentreOption, GroupOption)
    End Function
End Class
