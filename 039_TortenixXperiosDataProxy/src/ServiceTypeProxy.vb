' Keeps a local SQLite service-type table at a fixed schema version, turns rows of that table into
' lookup models, builds the query that reads it, and fetches service-type lists from remote
' endpoints. The master flag set by the constructors selects the "Master" table name in both
' ValidateLocalTable and LookupSQL, so one flag decides which table is rebuilt and which is read.
' ReadLookup reads columns by name, so it works on a reader over LookupSQL's select of a table
' built from the current schema. The async methods only format a query string and pass it with a
' route to the base proxy's GetModelListAsync.
Imports System.Net.Http
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Sets nothing itself, so UseUnauthorisedAPIService, UseMasterDatabase and APIKey keep
    ''' whatever values the base class gives them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the keyed-less overload below
    ''' defaults it to False, so omitting the argument gives different behaviour depending on which
    ''' overload is called.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Leaves APIKey unset, unlike the overload above.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Replies True when the table exists at the expected version, False with Success still set
    ''' when it had to be created or rebuilt, and Success False with the error context when any
    ''' database step fails. For example, a stored version of 18 with the table present leads to a
    ''' drop, a re-create and a reply of False.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim o As New ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }

        ' Must match the name built in LookupSQL, otherwise validation and reading would work on
        ' different tables.
        Dim TableName As String = "tblServiceType"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using DBC As New DatabaseConnection
            ' The schema version the local table must carry; a different stored version forces the
            ' drop-and-recreate path.
            Dim VersionNo As Integer = 19

            ' The version is read before existence is checked, and a failure is passed on as a
            ' Boolean reply carrying False.
            Dim LVN_Return As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName, DBC.Connection)
            If Not LVN_Return.Success Then
                Return LVN_Return.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim TE_return As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, DBC.Connection)
            If Not TE_return.Success Then
                Return TE_return
            End If

            ' Either a version mismatch or a missing table alone is enough to rebuild.
            If Not LVN_Return.ReplyObject = VersionNo OrElse Not TE_return.ReplyObject Then
                'Not Valid
                If TE_return.ReplyObject Then
                    ' Dropping only when the table exists, since a plain SQLite "Drop table" on a
                    ' missing table raises an error.
                    Dim DT_Return As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName, DBC.Connection)
                    If Not DT_Return.Success Then
                        o.Success = False
                        o.ErrorContext = DT_Return.ErrorContext
                        Return o
                    End If
                End If
                'Create the local latest version
                Dim tbl = Models.ServiceTypeModel.GetCreateSQLite(UseMasterDatabase)
                ' Each create statement runs in order and the loop returns at the first failure;
                ' statements already run are not undone here.
                For Each s In tbl
                    'Create table
                    Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(s, DBC.Connection)
                    If Not CreateReply.Success Then
                        o.Success = False
                        o.ErrorContext = CreateReply.ErrorContext
                        Return o
                    End If
                Next
                ' False distinguishes a freshly created table from one that was already valid,
                ' while Success stays at its default.
                o.ReplyObject = False
            End If
        End Using

        Return o
    End Function

    ''' <summary>
    ''' Shared, so it ignores UseMasterDatabase and depends only on the reader's current row.
    ''' Guid.Parse on ServiceType and LedgerCode throws if those values are not valid GUID text,
    ''' nullable GUID and date columns go through ReadSQLiteNullable, and the remaining columns are
    ''' converted at assignment with VB's conversion rules or explicit CBool/CInt/CByte.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As Models.LKServiceTypeModel

        Return New Models.LKServiceTypeModel With {
             .ServiceType = Guid.Parse(sdr("ServiceType")),
             .ServiceTypeDsc = sdr("ServiceTypeDsc"),
             .ServiceTypeTitle = sdr("ServiceTypeTitle"),
             .ServiceTypeSubTitle = sdr("ServiceTypeSubTitle"),
             .ServiceTypeCategory = CByte(sdr("ServiceTypeCategory")),
             .ServiceTypeFullDsc = sdr("ServiceTypeFullDsc"),
             .LedgerCode = Guid.Parse(sdr("LedgerCode")),
             .Department = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Department"), "Guid"),
             .TermsAndConditionsURL = sdr("TermsAndConditionsURL"),
             .TermsAndConditions = sdr("TermsAndConditions"),
             .FromEmail = sdr("FromEmail"),
             .ReplyEmail = sdr("ReplyEmail"),
             .EnquiryTelNo = sdr("EnquiryTelNo"),
             .OfferDiscountCodes = sdr("OfferDiscountCodes"),
             .DaysOffersOpen = sdr("DaysOffersOpen"),
             .OfferOpenPeriodText = sdr("OfferOpenPeriodText"),
             .OfferNotificationFrequency = sdr("OfferNotificationFrequency"),
             .DaysInvitesOpen = sdr("DaysInvitesOpen"),
             .InviteOpenPeriodText = sdr("InviteOpenPeriodText"),
             .InviteNotificationFrequency = sdr("InviteNotificationFrequency"),
             .Manager = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Manager"), "Guid"),
             .AssistantManager = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AssistantManager"), "Guid"),
             .BookingType = CInt(sdr("BookingType")),
             .DelegateType1 = sdr("DelegateType1"),
             .DelegateType2 = sdr("DelegateType2"),
             .DelegateType3 = sdr("DelegateType3"),
             .DelegateType4 = sdr("DelegateType4"),
             .ShowInCatalog = CBool(sdr("ShowInCatalog")),
             .NoteOfInterestArea = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("NoteOfInterestArea"), "Guid"),
             .RequestAdditionalContactsIfAdult = CBool(sdr("RequestAdditionalContactsIfAdult")),
             .MultiActivityDiscountType = sdr("MultiActivityDiscountType"),
             .MultiActivityDiscountValue = sdr("MultiActivityDiscountValue"),
             .MultiActivityAdultDiscount = sdr("MultiActivityAdultDiscount"),
             .MultiActivityDiscountMaxNo = CInt(sdr("MultiActivityDiscountMaxNo")),
             .SendWithdrawalEmail = CBool(sdr("SendWithdrawalEmail")),
             .SendTransferEmail = CBool(sdr("SendTransferEmail")),
             .SendNextLessonEmail = CBool(sdr("SendNextLessonEmail")),
             .SendWithdrawalAndTransferToTeacherEmail = CBool(sdr("SendWithdrawalAndTransferToTeacherEmail")),
             .SendResourceAssignedEmail = CBool(sdr("SendResourceAssignedEmail")),
             .ResourceServiceType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceServiceType"), "Guid"),
             .AssignmentInfo = sdr("AssignmentInfo"),
             .ApplicationText = sdr("ApplicationText"),
             .AcceptedText = sdr("AcceptedText"),
             .OfferAcceptanceInfo = sdr("OfferAcceptanceInfo"),
             .WithdrawalEmailText = sdr("WithdrawalEmailText"),
             .DirectPurchase = sdr("DirectPurchase"),
             .UseOfferProcess = sdr("UseOfferProcess"),
             .ProgressSchedules = sdr("ProgressSchedules"),
             .ProgressActivities = sdr("ProgressActivities"),
             .ProgressActivitiesAutomatically = sdr("ProgressActivitiesAutomatically"),
             .ProgressActivitiesReminderPeriod = sdr("ProgressActivitiesReminderPeriod"),
             .ProgressActivitiesTimeLimit = sdr("ProgressActivitiesTimeLimit"),
             .StartDateOption = sdr("StartDateOption"),
             .StartDateOverrun = sdr("StartDateOverrun"),
             .StartDateUnderrun = sdr("StartDateUnderrun"),
             .InvoiceFrequency = sdr("InvoiceFrequency"),
             .AutoSchedule = sdr("AutoSchedule"),
             .ProgressActivitiesDiscountsReApply = sdr("ProgressActivitiesDiscountsReApply"),
             .IncludeTimeInOfferEmails = sdr("IncludeTimeInOfferEmails"),
             .AllowOrganisations = sdr("AllowOrganisations"),
             .AllowIndividuals = sdr("AllowIndividuals"),
             .TeacherActivityType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherActivityType"), "Guid"),
             .SendNewApplicationToTeacherEmail = sdr("SendNewApplicationToTeacherEmail"),
             .SendScheduleChangeEmail = sdr("SendScheduleChangeEmail"),
             .SendCancelEmail = sdr("SendCancelEmail"),
             .SendNewApplicationEmail = sdr("SendNewApplicationEmail"),
             .WithdrawalRequestText = sdr("WithdrawalRequestText"),
             .SignTandCsText = sdr("SignTandCsText"),
             .Requires2ndContact = sdr("Requires2ndContact"),
             .RequiresDoctorDetails = sdr("RequiresDoctorDetails"),
             .AutoGenerateCredits = sdr("AutoGenerateCredits"),
             .PupilAbsentSessionsEmailsTrigger = sdr("PupilAbsentSessionsEmailsTrigger"),
             .PupilAbsentSessionsMax = sdr("PupilAbsentSessionsMax"),
             .RequestDOBIfAdult = sdr("RequestDOBIfAdult"),
             .ProgressPlansStatus = sdr("ProgressPlansStatus"),
             .RequestChangeInfoText = sdr("RequestChangeInfoText"),
             .SendServiceRequestAndChangeEmail = sdr("SendServiceRequestAndChangeEmail"),
             .AllowRequestWithdrawal = sdr("AllowRequestWithdrawal"),
             .AllowRequestModification = sdr("AllowRequestModification"),
             .SLABased = sdr("SLABased"),
             .Area = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Area"), "Guid"),
             .InvoiceFrom = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("InvoiceFrom"), "DateTime"),
             .ProgressActivitiesToNewActivityPlan = sdr("ProgressActivitiesToNewActivityPlan"),
             .ProgressWhenNoSchool = sdr("ProgressWhenNoSchool"),
             .Archive = sdr("Archive")
         }
    End Function

    ''' <summary>
    ''' Uses the same naming rule as ValidateLocalTable, so with UseMasterDatabase set it reads
    ''' "tblServiceTypeMaster"; Select * returns every column ReadLookup asks for by name.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblServiceType"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName
    End Function

    ''' <summary>
    ''' The GUID is written in its default hyphenated form, and ConfigureAwait(False) lets the
    ''' continuation run without returning to the caller's synchronisation context.
    ''' </summary>
    Public Async Function SelectChangeRequestTasksAsync(ByVal UserID As Guid) _
        As Task(Of ServerModelListReplyContext(Of ServiceType_SelectChangeRequestTasksModel))

        Dim _Params = String.Format("UserID={0}", UserID)
        Return Await Me.GetModelListAsync(Of ServiceType_SelectChangeRequestTasksModel)("ServiceType/SelectChangeRequestTasks", _Params) _
        .ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The mask goes to the endpoint unchanged as decimal text, so a mask of 5 ends the query
    ''' string with "&amp;ServiceTypeDependantsMask=5".
    ''' </summary>
    Public Async Function GetServiceTypeModelListByDepartmentAsync(ByVal Department As Guid, ByVal ServiceTypeDependantsMask As Integer) _
        As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))

        Dim _Params = String.Format("Department={0}&ServiceTypeDependantsMask={1}", Department, ServiceTypeDependantsMask)
        Return Await Me.GetModelListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeModelListByDepartment", _Params) _
        .ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Same shape as the department lookup, with LedgerCode as the filter key and the same mask
    ''' passing.
    ''' </summary>
    Public Async Function GetServiceTypeModelListByLedgerCodeAsync(ByVal LedgerCode As Guid, ByVal ServiceTypeDependantsMask As Integer) _
        As Task(Of ServerModelListReplyContext(Of ServiceTypeModel))

        Dim _Params = String.Format("LedgerCode={0}&ServiceTypeDependantsMask={1}", LedgerCode, ServiceTypeDependantsMask)
        Return Await Me.GetModelListAsync(Of ServiceTypeModel)("ServiceType/GetServiceTypeModelListByLedgerCode", _Params) _
        .ConfigureAwait(False)
    End Function

End Class
