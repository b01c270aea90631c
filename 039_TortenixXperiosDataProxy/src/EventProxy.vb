' Gives access to event data in two ways: a local SQLite table and remote "Event/" API endpoints
' whose replies come back as model lists. UseMasterDatabase picks the local table, "tblEvent" or
' "tblEventMaster", in both ValidateLocalTable and LookupSQL, so both always target the same
' table. ValidateLocalTable creates or rebuilds that table when it is missing or its stored
' version differs from the expected one. LookupSQL's query then returns rows that ReadLookup maps
' by column name into LKEventModel objects. The API methods only build a query string and hand it,
' with an endpoint path, to the inherited GetModelListAsync.
Partial Public Class EventProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Sets none of the settings, so UseMasterDatabase, UseUnauthorisedAPIService and APIKey keep
    ''' whatever values the base class gives them.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while the Boolean-only overload below
    ''' defaults it to False.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Contruct the DataProxy in Master/Instance mode
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        ' This overload leaves APIKey unset.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Local Database"

    Public Function ValidateLocalTable() As Core.ServerObjectReplyContext(Of Boolean)
        ' ReplyObject stays True when the table already exists at the current version, and becomes
        ' False only after the table has been recreated, so callers can tell a fresh, empty table
        ' from an untouched one.
        Dim ReturnVal As New Core.ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}
        Dim strTableName As String = "tblEvent"
        If Me.UseMasterDatabase Then strTableName &= "Master"

        Using SQLC As New DatabaseConnection
            'Get the current version number
            Dim CurrentVersionNo As Integer = 1

            'Read in the database information
            Dim DBVersion As Core.ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(strTableName, SQLC.Connection)
            ' A failed version read ends validation before the table-existence check, with the
            ' failure passed back as a Boolean reply.
            If Not DBVersion.Success Then Return DBVersion.AsServerObjectReplyContext(False)

            'Check the table exists
            Dim DBMaster As Core.ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(strTableName, SQLC.Connection)
            If Not DBMaster.Success Then Return DBMaster

            'If the local version number is different from the current version number, create the table
            If DBVersion.ReplyObject <> CurrentVersionNo OrElse Not DBMaster.ReplyObject Then
                ' A rebuild runs when the table is missing or its version differs; for example, a
                ' stored version of 0 against CurrentVersionNo 1 with the table present drops it
                ' first. The drop runs only when the table exists, because SQLite's DROP TABLE
                ' without IF EXISTS fails on a missing table.
                If DBMaster.ReplyObject Then
                    Dim Res = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName, SQLC.Connection)
                    If Not Res.Success Then
                        ReturnVal.Success = False
                        ReturnVal.ErrorContext = Res.ErrorContext
                        Return ReturnVal
                    End If
                End If

                ' The create statements run in list order and stop at the first failure, so
                ' statements already run stay applied while later ones are skipped.
                Dim SQL As List(Of String) = Models.EventModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each s As String In SQL
                    Dim CreateRes = LocalDatabase.ExecuteLocalSQL(s, SQLC.Connection)
                    If Not CreateRes.Success Then
                        ReturnVal.Success = False
                        ReturnVal.ErrorContext = CreateRes.ErrorContext
                        Return ReturnVal
                    End If
                Next

                ReturnVal.ReplyObject = False
            End If
        End Using

        Return ReturnVal
    End Function

    ''' <summary>
    ''' Maps the reader's current row, reading every column by name. Required Guid columns go
    ''' through CStr and Guid.Parse, which throw on a null or non-Guid value, while optional Guid
    ''' columns are passed to ReadSQLiteNullable instead. The remaining fields are assigned straight
    ''' from the Object values the reader returns.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As Models.LKEventModel
        Dim NewObject As New Models.LKEventModel() With {
            .EventID = Guid.Parse(CStr(sdr.Item("EventID"))),
            .EventDsc = sdr.Item("EventDsc"),
            .CentreID = Guid.Parse(CStr(sdr.Item("CentreID"))),
            .VenueDsc = sdr.Item("VenueDsc"),
            .VenueRoom = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("VenueRoom"), "Guid"),
            .StartDate = CDate(sdr.Item("StartDate")),
            .EndDate = CDate(sdr.Item("EndDate")),
            .AcademicYear = Guid.Parse(CStr(sdr.Item("AcademicYear"))),
            .Frequency = sdr.Item("Frequency"),
            .FullDsc = sdr.Item("FullDsc"),
            .Audience = sdr.Item("Audience"),
            .ActivitySection = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("ActivitySection"), "Guid"),
            .ActivityLevel = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("ActivityLevel"), "Guid"),
            .EventCode = sdr.Item("EventCode"),
            .MinimumRequirements = sdr.Item("MinimumRequirements"),
            .Instructions = sdr.Item("Instructions"),
            .AgeFrom = sdr.Item("AgeFrom"),
            .AgeTo = sdr.Item("AgeTo"),
            .ServiceType = Guid.Parse(CStr(sdr.Item("ServiceType"))),
            .Cost = sdr.Item("Cost"),
            .Deposit = sdr.Item("Deposit"),
            .LeadDelegateCost = sdr.Item("LeadDelegateCost"),
            .AdditionalInformationForm = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("AdditionalInformationForm"), "Guid"),
            .Capacity = sdr.Item("Capacity"),
            .Threshold = sdr.Item("Threshold"),
            .OverCapacityOption = sdr.Item("OverCapacityOption"),
            .LedgerCode = Guid.Parse(CStr(sdr.Item("LedgerCode"))),
            .EventStatus = sdr.Item("EventStatus"),
            .ActivityCancelReason = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("ActivityCancelReason"), "Guid"),
            .CreatedBy = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("CreatedBy"), "Guid"),
            .ApprovedBy = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("ApprovedBy"), "Guid"),
            .VATCode = Guid.Parse(CStr(sdr.Item("VATCode"))),
            .ApplicantsRequireApproval = sdr.Item("ApplicantsRequireApproval"),
            .EvidenceRequired = sdr.Item("EvidenceRequired"),
            .EvidenceDsc = sdr.Item("EvidenceDsc"),
            .PrimaryTeacherID = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("PrimaryTeacherID"), "Guid"),
            .OpenDate = sdr.Item("OpenDate"),
            .CloseDate = sdr.Item("CloseDate"),
            .OfferInstallments = sdr.Item("OfferInstallments"),
            .PaymentDueBy = sdr.Item("PaymentDueBy"),
            .RequestExperience = sdr.Item("RequestExperience"),
            .RequestReason = sdr.Item("RequestReason"),
            .ImageExists = sdr.Item("ImageExists"),
            .ReportDiscipline = Core.CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("ReportDiscipline"), "Guid"),
            .ExperienceQuestion = sdr.Item("ExperienceQuestion"),
            .ReasonQuestion = sdr.Item("ReasonQuestion"),
            .Tags = sdr.Item("Tags"),
            .Archive = sdr.Item("Archive")
        }

        Return NewObject
    End Function

    ''' <summary>
    ''' Applies the same naming rule as ValidateLocalTable and selects all columns, which lets
    ''' ReadLookup find each field by its column name.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim strTableName As String = "tblEvent"
        If Me.UseMasterDatabase Then strTableName &= "Master"

        Return "Select * from " & strTableName
    End Function

#End Region

#Region "API Endpoint Calls"

    Public Async Function SelectAvailabilityAsync(EventID As Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.Event_SelectAvailabilityModel))
        ' Interpolating the Guid gives its default hyphenated text form, with no URL encoding
        ' needed.
        Dim Querytoken As String = $"EventID={EventID}"

        ' ConfigureAwait(False) lets the continuation resume without returning to the caller's
        ' synchronisation context.
        Return Await GetModelListAsync(Of Models.Event_SelectAvailabilityModel)("Event/SelectAvailability", Querytoken).ConfigureAwait(False)

    End Function


    ''' <summary>
    ''' The three list queries differ only in their filter parameter and endpoint path;
    ''' EventDependantsMask is sent unchanged as a decimal integer.
    ''' </summary>
    Public Async Function GetEventModelListByActivityLevelAsync(ActivityLevel As Guid, EventDependantsMask As Integer) As Task(Of Core.ServerModelListReplyContext(Of Models.EventModel))
        Dim querytoken As String = $"ActivityLevel={ActivityLevel}&EventDependantsMask={EventDependantsMask}"
        Return Await GetModelListAsync(Of Models.EventModel)("Event/GetEventModelListByActivityLevel", querytoken).ConfigureAwait(False)
    End Function

    Public Async Function GetEventModelListByActivitySectionAsync(ActivitySection As Guid, EventDependantsMask As Integer) As Task(Of Core.ServerModelListReplyContext(Of Models.EventModel))
        Dim querytoken As String = $"ActivitySection={ActivitySection}&EventDependantsMask={EventDependantsMask}"
        Return Await GetModelListAsync(Of Models.EventModel)("Event/GetEventModelListByActivitySection", querytoken).ConfigureAwait(False)
    End Function

    Public Async Function GetEventModelListByCentreIDAsync(CentreID As Guid, EventDependantsMask As Integer) As Task(Of Core.ServerModelListReplyContext(Of Models.EventModel))
        Dim querytoken As String = $"CentreID={CentreID}&EventDependantsMask={EventDependantsMask}"
        Return Await GetModelListAsync(Of Models.EventModel)("Event/GetEventModelListByCentreID", querytoken).ConfigureAwait(False)
    End Function


#End Region


End Class
