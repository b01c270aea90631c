' Declares the teacher service contract, covering teacher records and lookups, an extract, weekly
' timesheet diary entries, travel, pay claims and teacher payments. Reads take the
' ConnectionContext alone, and the record and timesheet writes also take an UpdateContext. The
' pay-claim processing calls take no UpdateContext, and most take a ToDate, often with a PreList
' flag. GetTimesheetEntries and UpdateTimesheetDiaryUserEntries share dtoDiaryUser, so entries
' read for a week can be edited and sent back in the same shape.
Imports System.ServiceModel
Imports Tortenix
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

<ServiceContract()>
Public Interface ITeacher

#Region "tblTeacher"

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateTeacher(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           tblTeacher As tblTeacher)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetTeacher(ConnectionKey As ConnectionContext,
                             TeacherID As Guid) As tblTeacher

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function TeacherLK(ConnectionKey As ConnectionContext) As Manager.DataObject.DataObjectLookupBase(Of dtoTeacherLookup)

    ''' <summary>
    ''' Returns a plain List of dtoTeacherLookup, not the DataObjectLookupBase wrapper that
    ''' TeacherLK returns, so the two results are not interchangeable.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function TeacherLineManagerLK(ConnectionKey As ConnectionContext) As List(Of dtoTeacherLookup)


    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateTeacherList(ConnectionKey As ConnectionContext,
                           UpdateContext As UpdateContext,
                           tblTeachers As List(Of tblTeacher))

    ''' <summary>
    ''' Takes all extract filters bundled in one dtoExtractTeacherParameters object rather than as
    ''' separate arguments.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetTeacherExtract(ConnectionKey As ConnectionContext,
                               dtoExtractTeacherParameters As dtoExtractTeacherParameters) As dtoExtactResult


    ''' <summary>
    ''' Has the same signature and return type as GetTeacher: a Guid in and one tblTeacher out.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function CheckTeacher(ConnectionKey As ConnectionContext,
                             TeacherID As Guid) As tblTeacher

    ''' <summary>
    ''' WeekStart selects which week of diary entries is returned for the one teacher, and the
    ''' result type matches what UpdateTimesheetDiaryUserEntries accepts.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetTimesheetEntries(ConnectionKey As ConnectionContext,
                                 TeacherID As Guid,
                                 WeekStart As DateTime) As List(Of dtoDiaryUser)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateTimesheetDiaryUserEntries(ConnectionKey As ConnectionContext,
                          UpdateContext As UpdateContext,
                          listDiaryUsers As List(Of dtoDiaryUser))

    ''' <summary>
    ''' Venue entries travel as tblDiaryVenue rows, not DTOs, and are saved in a separate call from
    ''' the user entries.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateTimesheetDiaryVenueEntries(ConnectionKey As ConnectionContext,
                          UpdateContext As UpdateContext,
                          tblDiaryVenues As List(Of tblDiaryVenue))

    ''' <summary>
    ''' No teacher Guid or entity is passed, so ReplaceActivities is the only input besides the two
    ''' contexts.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateTeacherActivities(ConnectionKey As ConnectionContext,
                                UpdateContext As UpdateContext,
                                ReplaceActivities As Boolean)

    ''' <summary>
    ''' FromDate and Todate bound the travel requests returned for one teacher.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetTeacherTravel(ConnectionKey As ConnectionContext,
                              TeacherID As Guid, FromDate As DateTime, Todate As DateTime) As List(Of dtoTeacherTravelRequest)

    ''' <summary>
    ''' Returns the issues found as a dtoTeacherPayClaimIssues list and, like the other pay-claim
    ''' calls, takes no UpdateContext.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function ProcessPayClaimsCheck(ConnectionKey As ConnectionContext,
                                       ToDate As DateTime) As List(Of dtoTeacherPayClaimIssues)

    ''' <summary>
    ''' Takes nothing but the ConnectionContext, so no argument selects which claims it acts on.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub DeletePayClaims(ConnectionKey As ConnectionContext)

    ''' <summary>
    ''' This and the next four operations share the ToDate and PreList pair and return nothing, so a
    ''' caller can pass one pair of values through all five calls.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub CheckAndProcessOldPayClaims(ConnectionKey As ConnectionContext,
                                       ToDate As DateTime, PreList As Boolean)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub GetAndProcessDiaryPayClaims(ConnectionKey As ConnectionContext,
                                       ToDate As DateTime, PreList As Boolean)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub GetAndProcessEventPayClaims(ConnectionKey As ConnectionContext,
                                       ToDate As DateTime, PreList As Boolean)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub GetAndProcessAdditionalPayments(ConnectionKey As ConnectionContext,
                                       ToDate As DateTime, PreList As Boolean)


    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateTeacherPayClaims(ConnectionKey As ConnectionContext,
                               ToDate As DateTime, PreList As Boolean)


    ''' <summary>
    ''' Returns a Boolean for the given ToDate, which a caller can test before running the pay-claim
    ''' calls that take the same date.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function CheckPrepareClaimsEntries(ConnectionKey As ConnectionContext,
                                       ToDate As DateTime) As Boolean

    ''' <summary>
    ''' Matches on title, first name and last name as three separate strings and returns a single
    ''' tblTeacher.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetTeacherByName(ConnectionKey As ConnectionContext,
                                Title As String, FirstName As String, LastName As String) As tblTeacher


    ''' <summary>
    ''' Returns an untyped DataSet, unlike the typed lists elsewhere in this contract, so callers
    ''' must know the table layout it carries.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetTeacherPayClaimDates(ConnectionKey As ConnectionContext) As DataSet

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetTeacherPayClaimProcessedDates(ConnectionKey As ConnectionContext) As DataSet


    ''' <summary>
    ''' Takes a claim-processed date and a customer number; the customer number is passed explicitly
    ''' even though a ConnectionContext is also supplied.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetTeacherPayClaimExport(ConnectionKey As ConnectionContext,
                                 ClaimProcessedDate As DateTime, CustomerNo As Integer) As List(Of dtoTeacherPaymentExtract)

#End Region

#Region "tblTeacherActivity"

#End Region


#Region "tblTeacherPayment"

    ''' <summary>
    ''' Returns the tblTeacherPayment rows for one teacher, and UpdateTeacherPayments takes the same
    ''' row type back as a list.
    ''' </summary>
    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Function GetTeacherPayments(ConnectionKey As ConnectionContext,
                                TeacherID As Guid) As List(Of tblTeacherPayment)

    <OperationContract()>
    <Manager.DataObject.SvcErrorHandlerBehaviour()>
    <DataObject.Operation()>
    Sub UpdateTeacherPayments(ConnectionKey As ConnectionContext,
                          UpdateContext As UpdateContext,
                          listTeacherPayment As List(Of tblTeacherPayment))


#End Region


End Interface
