' Declares the WCF contract for invoices: fetching tblDLInvoice records by TransId, invoice number
' or debtor, allocating invoice numbers, saving, and raising invoices for schools and parental
' debtors. The raising operations come in pairs. GetSchoolListForRaiseInvoices takes the same
' filter arguments that RaiseSchoolInvoice later repeats alongside a single SchoolID. Likewise,
' RaiseParentalInvoicesDebtorList takes the billing and Include arguments that
' RaiseParentalInvoices repeats alongside a single Debtor. Every operation takes a
' ConnectionContext first. Writes also take an UpdateContext, while the two list steps do not.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IDLInvoice

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDLInvoice(ConnectionKey As ConnectionContext, ByVal TransId As Guid) As Models.tblDLInvoice

    ''' <summary>
    ''' Returns only the Integer number for a TransID, so a caller that needs just the number does
    ''' not receive a whole tblDLInvoice.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDLInvoiceNo(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal TransID As Guid) As Integer

    ''' <summary>
    ''' Has the same shape as the credit and credit-submission next-number operations: an Integer
    ''' range start goes in and an Integer comes out.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDLGetNextInvoiceNo(ByVal ConnectionKey As DataObject.ConnectionContext, ByVal InvoiceRangeFrom As Integer) As Integer

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDLInvoicesByDebtor(ConnectionKey As ConnectionContext, ByVal Debtor As Guid) As List(Of Models.tblDLInvoice)

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateDLInvoice(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblDLInvoice As Models.tblDLInvoice)

    ''' <summary>
    ''' Takes a List(Of Guid) of invoice TransIDs, so a batch of print-status changes is sent in one
    ''' request.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateInvoicePrintStatus(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, InvoiceTranIDs As List(Of Guid))

    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetDLInvoiceByInvoiceNo(ConnectionKey As ConnectionContext, InvoiceNo As Integer) As Models.tblDLInvoice

    ''' <summary>
    ''' Shares BillingPeriod, PeriodType, Debtor and ActivityPlan with RaiseParentalInvoices and
    ''' adds a CheckType String. The answer for the whole check is a single Boolean.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function CheckAllItemsAreCalculated(ConnectionKey As ConnectionContext, CheckType As String, BillingPeriod As Guid, PeriodType As String, Debtor As Guid, ActivityPlan As Guid) As Boolean

    ''' <summary>
    ''' BillingPeriodYear is a Short and StartAcademicYearMonth is a Byte, so values outside -32768
    ''' to 32767 and 0 to 255 cannot be sent. Every filter argument here reappears in
    ''' RaiseSchoolInvoice, so passing identical values to both keeps the list and the raising pass
    ''' aligned.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function GetSchoolListForRaiseInvoices(ConnectionKey As ConnectionContext, IncludeTuition As Boolean, IncludeInstrumentHire As Boolean, BillingType As Guid, BillingPeriodYear As Short, BillingPeriod As Guid, ToDate As Date, StartAcademicYearMonth As Byte, SchoolBillingMethod As String) As List(Of Guid)

    ''' <summary>
    ''' Handles one SchoolID per call and returns an Integer. Changing this long positional
    ''' signature changes the operation's message contract, so the service and client proxies must
    ''' be updated together.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function RaiseSchoolInvoice(
                            ConnectionKey As ConnectionContext,
                            UpdateContext As UpdateContext,
                            SchoolID As Guid,
                            IncludeTuition As Boolean,
                            IncludeInstrumentHire As Boolean,
                            InvoiceDate As Date,
                            InvoiceTitle As String,
                            PeriodText As String,
                            BillingType As Guid,
                            BillingPeriodYear As Short,
                            BillingPeriod As Guid,
                            ToDate As Date,
                            StartAcademicYearMonth As Byte,
                            VATCode As Guid,
                            incTeacherNameonSchoolInvoices As Boolean,
                            PaymentPeriod As Integer,
                            UserID As Guid,
                            SchoolBillingMethod As String,
                            IncludeSubsidy As Boolean,
                            InvoiceSetId As Guid,
                            incPupilNamesOnSubsidy As Boolean
                               ) As Integer

    ''' <summary>
    ''' Handles one Debtor per call. It takes the same seven Include flags as
    ''' RaiseParentalInvoicesDebtorList, and it shares InvoiceSetId, InvoiceTitle and PeriodText
    ''' with RaiseSchoolInvoice.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function RaiseParentalInvoices(
                                ConnectionKey As ConnectionContext,
                                UpdateContext As UpdateContext,
                                Debtor As Guid,
                                InvoiceDate As Date,
                                BillingType As Guid,
                                BillingPeriod As Guid,
                                PeriodType As String,
                                ActivityPlan As Guid,
                                IncludeSchool As Boolean,
                                IncludeCentre As Boolean,
                                IncludeGroup As Boolean,
                                IncludeResourceHire As Boolean,
                                IncludeSponsorship As Boolean,
                                IncludeSubscription As Boolean,
                                IncludeEvents As Boolean,
                                InvoiceTitle As String,
                                PeriodText As String,
                                InvoiceSetId As Guid
                            ) As Integer

    ''' <summary>
    ''' SetOverallCharge and SetFreeCharge both take a BillingPeriod and an UpdateContext and return
    ''' a Boolean.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function SetOverallCharge(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, BillingPeriod As Guid) As Boolean


    ''' <summary>
    ''' CentreOption and GroupOption are free-form Strings, so the values accepted are decided by
    ''' the service rather than by the contract's types.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function SetFreeCharge(
                        ConnectionKey As ConnectionContext,
                        UpdateContext As UpdateContext,
                        BillingPeriod As Guid,
                        CentreOption As String,
                        GroupOption As String) As Boolean

    ''' <summary>
    ''' Uses the same BillingPeriod, Debtor and ActivityPlan Guids as CheckAllItemsAreCalculated,
    ''' with ProcessType in place of CheckType.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateAdjustmentStatus(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, ProcessType As String, BillingPeriod As Guid, Debtor As Guid, ActivityPlan As Guid)

    ''' <summary>
    ''' Takes no UpdateContext, unlike RaiseParentalInvoices. It returns a List(Of Guid) whose items
    ''' have the type of that operation's Debtor parameter.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Function RaiseParentalInvoicesDebtorList(
                                ConnectionKey As ConnectionContext,
                                BillingType As Guid,
                                BillingPeriod As Guid,
                                PeriodType As String,
                                ActivityPlan As Guid,
                                IncludeSchool As Boolean,
                                IncludeCentre As Boolean,
                                IncludeGroup As Boolean,
                                IncludeResourceHire As Boolean,
                                IncludeSponsorship As Boolean,
                                IncludeSubscription As Boolean,
                                IncludeEvents As Boolean) As List(Of Guid)

    ''' <summary>
    ''' This bulk update is bounded only by FromDate; no per-record identifiers are passed.
    ''' </summary>
    <OperationContract()>
    <OperationAttribute()>
    <SvcErrorHandlerBehaviourAttribute()>
    Sub UpdateInvoicesAndCreditsWithLedgerCodes(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal FromDate As Date)

End Interface
