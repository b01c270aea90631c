' Keeps a local SQLite table of tuition applicant records in step with the expected object layout,
' and turns rows read from SQLite into lookup models. The constructors set the flags and API key
' on the base proxy, and UseMasterDatabase then chooses between the plain and "Master" table
' names. ValidateLocalTable reads the stored object version number and checks whether the table
' exists; if either is out of date it drops the table and rebuilds it from the commands supplied
' by TuitionApplicantModel. ReadLookup is shared and does not use the instance state: it maps the
' current row of a SqliteDataReader into an LKTuitionApplicantModel.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Imports Microsoft.Data.Sqlite

Partial Public Class TuitionApplicantProxy
    Inherits TortenixBaseProxy

    Private ReadOnly ConfigurationModel As ConfigurationModel
    Private ReadOnly AcademicYearModel As AcademicYearModel = Nothing

    Private ReadOnly VenueDiaryModelList As List(Of DiaryModel) = Nothing

    Private ReadOnly ActivityPlanModel As ActivityPlanModel
    Private ReadOnly ActivityPlanYearModel As ActivityPlanYearModel

    ''' <summary>
    ''' Leaves UseUnauthorisedAPIService, UseMasterDatabase and APIKey at whatever the base
    ''' constructor gives them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, while in the overload below it defaults to
    ''' False, so leaving it out gives different behaviour depending on which overload is called.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

        Me.APIKey = APIKey

    End Sub
    ''' <summary>
    ''' Sets no API key, so APIKey keeps the value the base constructor gives it.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()

        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table already existed at the expected version and was left
    ''' alone, and False when it was created or rebuilt during this call. Any failing step returns
    ''' Success False with that step's ErrorContext.
    ''' </summary>
    Public Function ValidateLocalTable() As Core.ServerObjectReplyContext(Of Boolean)

        Dim rtnInstance As New Core.ServerObjectReplyContext(Of Boolean) With {
            .ReplyObject = True
        }

        ' The table name is built before any database work because every later call uses it. For
        ' example, with UseMasterDatabase True it becomes "tblTuitionApplicantMaster".
        Dim tableName As String = "tblTuitionApplicant"

        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        ' The Using block disposes the connection on every path, including the early returns
        ' inside it.
        Using LocalDB As New DatabaseConnection

            ' This number is compared with the version stored for the table. A mismatch drops the
            ' existing table, so any local rows in it are discarded and the table is recreated
            ' empty.
            Dim localObjectVersionNo As Integer = 6 'Increment this number every time the synced objects change

            ' The version is read before checking that the table exists, so a failed version
            ' lookup stops the method before any table is touched.
            Dim localVersionResult As Core.ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, LocalDB.Connection)

            If Not localVersionResult.Success Then
                ' The failed integer reply is turned into a Boolean reply with False as its value,
                ' which keeps the error details from the version lookup.
                rtnInstance = localVersionResult.AsServerObjectReplyContext(False)

                Return rtnInstance

            End If

            ' Checking for the table is what decides, below, whether a DROP is needed before the
            ' create commands run.
            Dim tableExistsResult As Core.ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, LocalDB.Connection)

            If Not tableExistsResult.Success Then
                ' The reply already has the return type, so it is passed back unchanged.
                Return tableExistsResult
            End If

            ' Either condition is enough to rebuild. For example, a stored version of 5 against 6
            ' rebuilds an existing table, and a missing table is created whatever version was
            ' stored.
            If (Not localVersionResult.ReplyObject = localObjectVersionNo) OrElse (Not tableExistsResult.ReplyObject) Then

                ' The DROP runs only when the table exists, so it is never issued against a
                ' missing table.
                If tableExistsResult.ReplyObject Then

                    ' The table name is joined straight into the SQL text; a table name cannot be
                    ' passed as a parameter.
                    Dim dropTableResult As Core.ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "", LocalDB.Connection)

                    If Not dropTableResult.Success Then

                        rtnInstance.Success = False
                        rtnInstance.ErrorContext = dropTableResult.ErrorContext

                        Return rtnInstance

                    End If

                End If

                'NB If the object is unable to be written to SQLite then leave out of this area
                Dim tableCommands As List(Of String) = TuitionApplicantModel.GetCreateSQLite(UseMasterDatabase)

                ' The commands run in list order. If one fails, the loop returns at once, so any
                ' commands that already ran stay applied and the later ones are skipped.
                For Each tableCommand As String In tableCommands
                    Dim createTableResult As Core.ServerReplyContext = LocalDatabase.ExecuteLocalSQL(tableCommand, LocalDB.Connection)
                    If Not createTableResult.Success Then

                        rtnInstance.Success = False
                        rtnInstance.ErrorContext = createTableResult.ErrorContext

                        Return rtnInstance

                    End If
                Next

                ' False tells the caller that the table was created or rebuilt in this call rather
                ' than found at the expected version.
                rtnInstance.ReplyObject = False

            End If

        End Using

        Return rtnInstance

    End Function

    ''' <summary>
    ''' Expects the reader to be positioned on a row that has every column named below, including
    ''' joined ones such as FirstName, TeacherLastName and VenueContactName. A missing column name
    ''' throws.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTuitionApplicantModel

        ' IDs that must be present (TuitionApplicant, ServiceType, VenueContactID, Activity) are
        ' stored as text and parsed with Guid.Parse, so a null or malformed value throws. Plain
        ' CType reads such as Notes, Status, Bursary1Amt and HireRequired also expect a value and
        ' fail on a database null. Optional columns go through CoreFunctions.ReadSQLiteNullable
        ' with a type name that matches the target type, for example "Guid" for Debtor and
        ' "DateTime" for StartDate. ServiceTypeCategory is narrowed to Byte, so it throws if the
        ' stored value is outside 0 to 255.
        Dim rtnObject As New LKTuitionApplicantModel With {
            .TuitionApplicant = Guid.Parse(CType(sdr("TuitionApplicant"), String)),
            .PupilID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("PupilID"), "Guid"),
            .Booker = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Booker"), "Guid"),
            .ServiceType = Guid.Parse(CType(sdr("ServiceType"), String)),
            .VenueContactID = Guid.Parse(CType(sdr("VenueContactID"), String)),
            .Debtor = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Debtor"), "Guid"),
            .ActivityPlan = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityPlan"), "Guid"),
            .ApplicationDateTime = CType(sdr("ApplicationDateTime"), Date),
            .ApplicationRef = CType(sdr("ApplicationRef"), String),
            .Status = CType(sdr("Status"), String),
            .InterestSource = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("InterestSource"), "Guid"),
            .StartDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("StartDate"), "DateTime"),
            .Notes = CType(sdr("Notes"), String),
            .HireRequired = CType(sdr("HireRequired"), Boolean),
            .HireID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("HireID"), "Guid"),
            .CurrentLevel = CType(sdr("CurrentLevel"), String),
            .Activity = Guid.Parse(CType(sdr("Activity"), String)),
            .TeacherID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherID"), "Guid"),
            .Subject = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Subject"), "Guid"),
            .ActivityRate = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid"),
            .Bursary1 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid"),
            .Bursary1Amt = CType(sdr("Bursary1Amt"), Decimal),
            .Bursary2 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid"),
            .Bursary2Amt = CType(sdr("Bursary2Amt"), Decimal),
            .Remission = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Remission"), "Guid"),
            .Subsidy = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Subsidy"), "Guid"),
            .DiscountDsc = CType(sdr("DiscountDsc"), String),
            .Discount = CType(sdr("Discount"), Decimal),
            .Narrative = CType(sdr("Narrative"), String),
            .FinishDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("FinishDate"), "DateTime"),
            .LeaveRequestNotificationDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LeaveRequestNotificationDate"), "DateTime"),
            .LeaveRequestDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("LeaveRequestDate"), "DateTime"),
            .LeaveRequestInfo = CType(sdr("LeaveRequestInfo"), String),
            .LeaveReasonInfo = CType(sdr("LeaveReasonInfo"), String),
            .LeaveReason = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("LeaveReason"), "Guid"),
            .Tags = CType(sdr("Tags"), String),
            .OfferDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("OfferDate"), "DateTime"),
            .ActivityPlanType = CType(sdr("ActivityPlanType"), String),
            .ChangeRequestDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ChangeRequestDate"), "DateTime"),
            .ChangeRequestInfo = CType(sdr("ChangeRequestInfo"), String),
            .TransferedTo = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TransferedTo"), "Guid"),
            .TransferedFrom = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TransferedFrom"), "Guid"),
            .AcademicYear = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AcademicYear"), "Guid"),
            .AcceptedDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("AcceptedDate"), "DateTime"),
            .ProgressedTo = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ProgressedTo"), "Guid"),
            .ProgressedFrom = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ProgressedFrom"), "Guid"),
            .ProgressedNotification = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("ProgressedNotification"), "DateTime"),
            .Term1InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term1InvoiceLineID"), "Guid"),
            .Term2InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term2InvoiceLineID"), "Guid"),
            .Term3InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term3InvoiceLineID"), "Guid"),
            .Term4InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term4InvoiceLineID"), "Guid"),
            .Term5InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term5InvoiceLineID"), "Guid"),
            .Term6InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term6InvoiceLineID"), "Guid"),
            .PupilSchoolClass = CType(sdr("PupilSchoolClass"), String),
            .Gender = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Gender"), "Guid"),
            .PupilSchoolYear = CType(sdr("PupilSchoolYear"), String),
            .PupilDOB = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("PupilDOB"), "DateTime"),
            .VATCode = CType(CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("VATCode"), "Guid"), Guid),
            .RemissionDsc = CType(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("RemissionDsc"), "String"), String),
            .RemissionType = CType(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("RemissionType"), "String"), String),
            .RemissionValue = CoreFunctions.ReadSQLiteNullable(Of Single)(sdr("RemissionValue"), "Single"),
            .SubsidyDsc = CType(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("SubsidyDsc"), "String"), String),
            .SubsidyType = CType(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("SubsidyType"), "String"), String),
            .SubsidyValue = CoreFunctions.ReadSQLiteNullable(Of Single)(sdr("SubsidyValue"), "Single"),
            .ActivityPlanDsc = CType(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ActivityPlanDsc"), "String"), String),
            .FirstName = CType(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("FirstName"), "String"), String),
            .LastName = CType(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("LastName"), "String"), String),
            .BlockAllCommunication = CType(CoreFunctions.ReadSQLiteNullable(Of Boolean)(sdr("BlockAllCommunication"), "Boolean"), Boolean),
            .VenueContactName = CType(sdr("VenueContactName"), String),
            .ServiceTypeCategory = CType(sdr("ServiceTypeCategory"), Byte),
            .DOB = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DOB"), "DateTime"),
            .SchoolYearOffset = CoreFunctions.ReadSQLiteNullable(Of Integer)(sdr("SchoolYearOffset"), "Integer"),
            .TeacherFirstName = CType(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("TeacherFirstName"), "String"), String),
            .TeacherLastName = CType(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("TeacherLastName"), "String"), String),
            .ActivityRateDsc = CType(CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ActivityRateDsc"), "String"), String),
            .PupilDuration = CoreFunctions.ReadSQLiteNullable(Of Integer)(sdr("PupilDuration"), "Integer"),
            .ContactTimeEquiv = CoreFunctions.ReadSQLiteNullable(Of Single)(sdr("ContactTimeEquiv"), "Single"),
            .BandTimeEquivType = CoreFunctions.ReadSQLiteNullable(Of Boolean)(sdr("BandTimeEquivType"), "Boolean"),
            .ContactTimeBand1Pupils = CoreFunctions.ReadSQLiteNullable(Of Integer)(sdr("ContactTimeBand1Pupils"), "Integer"),
            .ContactTimeBand1Duration = CoreFunctions.ReadSQLiteNullable(Of Single)(sdr("ContactTimeBand1Duration"), "Single"),
            .ContactTimeBand2Duration = CoreFunctions.ReadSQLiteNullable(Of Single)(sdr("ContactTimeBand2Duration"), "Single"),
            .ActivityDsc = CType(sdr("ActivityDsc"), String),
            .Area = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Area"), "Guid"),
            .RequestedArea = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("RequestedArea"), "Guid")
        }

        ' A new model is built for each call, so callers that loop over a reader get one
        ' independent object per row.
        Return rtnObject

    End Function

End Class
