' Manages hire records for the Xperios data layer in three ways: it keeps a local SQLite hire
' table at the expected schema version, maps rows from a joined lookup query into LKHireModel
' objects, and fetches hire lists from the remote service. UseMasterDatabase is the state shared
' across these paths. It selects the local table name, is passed to the model's create SQL, and is
' handed to TransformLookupSQL. ReadLookup depends on LookupSQL: it reads columns by the names and
' aliases that query produces, such as DebtorFirstName, ProgressedTo and DepositHeld, so the two
' must be changed together.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Thread

Partial Public Class HireProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    ''' <summary>
    ''' A parameterless constructer, for use in deserialisation
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' A specific wrapper for records that are related to the core model and are authorised by the APIKey
    ''' </summary>
    ''' <param name="APIKey"></param>
    ''' <param name="UseMaster"></param>
    ''' <param name="UseUnauthorisedAPIService"></param>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, _
        Optional UseUnauthorisedAPIService As Boolean = True)
        ' The base constructor runs first, then this overload's settings are applied. In this
        ' overload UseUnauthorisedAPIService defaults to True, while the Boolean-only overload
        ' defaults it to False.
        MyBase.new()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' A specific wrapper for records related to
    ''' </summary>
    ''' <param name="UseUnauthorisedAPIService"></param>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        ' This overload sets only the two flags and never assigns APIKey.
        MyBase.new()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Local Table Functions"

    ''' <summary>
    ''' Checks that the local SQLite table exists and is in the correct version and structure - creates / upgrades / recreates as appropriate
    ''' </summary>
    ''' <returns></returns>
    Public Function ValidateLocalTable() As _
        ServerObjectReplyContext(Of Boolean)

        ''Init a return object
        Dim SROC As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' The local table name depends on the master flag: "tblHire" normally, "tblHireMaster"
        ' when UseMasterDatabase is True.
        Dim TableName As String = "tblHire"
        If UseMasterDatabase Then TableName &= "Master"

        ''Get the current version
        Using DBConn As New DatabaseConnection
            ' This is the schema version the local table must carry. Any other stored version
            ' forces a rebuild; for example, a stored version of 4 differs from 5, so the table is
            ' dropped and recreated.
            Dim CurrentVersion As Integer = 5
            Dim VerionCheck As ServerObjectReplyContext(Of Integer) = _
                LocalDatabase.GetLocalObjectVersionNo(TableName, DBConn.Connection)
            ' If reading the version fails, that failure is converted into a Boolean reply with
            ' ReplyObject False and returned before the table is touched.
            If VerionCheck.Success = False Then
                SROC = VerionCheck.AsServerObjectReplyContext(Of Boolean)(False)
                Return SROC
            End If

            ''Does the table exist
            Dim Exists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName, DBConn.Connection)
            ' A failed existence check is returned as-is, so the caller receives that reply rather
            ' than SROC.
            If Exists.Success = False Then Return Exists

            ' The table is rebuilt when it is missing or its version differs. The drop step is
            ' attempted only when the table already exists. After a rebuild the method reports
            ' ReplyObject False; a table that is already current leaves it True.
            If VerionCheck.ReplyObject <> CurrentVersion OrElse Exists.ReplyObject = False Then
                ''We need to drop and recreate the table
                If Exists.ReplyObject = True Then
                    ' The table name in this statement comes only from the fixed strings set
                    ' above.
                    Dim DropCheck As ServerReplyContext = _
                        LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", DBConn.Connection)
                    If DropCheck.Success = False Then
                        ''Something has gone proper wrong - abort
                        SROC.Success = False
                        ' At this point ReplyObject still holds its initial True, so callers must
                        ' check Success before reading ReplyObject.
                        SROC.ErrorContext = DropCheck.ErrorContext
                        ' When the drop fails, the prepared reply is returned and no create
                        ' statements run.
                        Return SROC
                    End If
                End If
                ''Create
                Dim SQL As List(Of String) = HireModel.GetCreateSQLite(UseMasterDatabase)
                ' The create statements run one by one in list order on the same connection, and
                ' the first failure stops the loop. No transaction is opened here, so statements
                ' that already ran stay applied.
                For Each qsql As String In SQL
                    Dim SC As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(qsql, DBConn.Connection)
                    If SC.Success = False Then
                        SROC.Success = False
                        SROC.ErrorContext = SC.ErrorContext
                        Return SROC
                    End If
                Next
                ''As with all other proxies, this means we need to leave "ReplyObject" false.
                SROC.ReplyObject = False
            End If
        End Using
        ''Done
        Return SROC
    End Function
#End Region

#Region "Read and Lookup Functions"

    ''' <summary>
    ''' Read function for LKHire
    ''' </summary>
    ''' <param name="sdr"></param>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) _
        As LKHireModel
        ''Init return object
        Dim ReadObject As New LKHireModel With {.HireID = Guid.Parse(sdr("HireID"))}

        ''Read in the data
        ReadObject.ApplicationDateTime = CDate(sdr("ApplicationDateTime"))
        ' Columns that may be NULL go through ReadSQLiteNullable with a type name. Columns read
        ' with CDate, Guid.Parse, CInt, CDec or CBool are expected to always hold a value, and a
        ' NULL there would make the conversion fail.
        ReadObject.OfferDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("OfferDate"), "DateTime")
        ReadObject.AcceptedDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("AcceptedDate"), "DateTime")
        ReadObject.FinishDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("FinishDate"), "DateTime")
        ReadObject.StartDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("StartDate"), "DateTime")
        ' ServiceType comes from an inner join in LookupSQL, so every returned row has one to
        ' parse.
        ReadObject.ServiceType = Guid.Parse(sdr("ServiceType"))
        ReadObject.Notes = sdr("Notes")
        ReadObject.AdditionalInformationForm = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AdditionalInformationForm"), "Guid")
        ReadObject.AdditionalInformationXML = sdr("AdditionalInformationXML")
        ReadObject.ResourceGroup = Guid.Parse(sdr("ResourceGroup"))
        ReadObject.ResourceType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceType"), "Guid")
        ReadObject.Quantity = CInt(sdr("Quantity"))
        ReadObject.Booker = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Booker"), "Guid")
        ReadObject.Debtor = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Debtor"), "Guid")
        ReadObject.LeaveRequestNotificationDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("LeaveRequestNotificationDate"), "DateTime")
        ReadObject.LeaveRequestDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("LeaveRequestDate"), "DateTime")
        ReadObject.LeaveRequestInfo = sdr("LeaveRequestInfo")
        ReadObject.LeaveReasonInfo = sdr("LeaveReasonInfo")
        ReadObject.ActivityRate = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityRate"), "Guid")
        ReadObject.Remission = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Remission"), "Guid")
        ReadObject.Bursary1 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary1"), "Guid")
        ReadObject.Bursary2 = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Bursary2"), "Guid")
        ' Both bursary amounts are converted directly to Decimal, so the local columns must never
        ' hold NULL.
        ReadObject.Bursary1Amt = CDec(sdr("Bursary1Amt"))
        ReadObject.Bursary2Amt = CDec(sdr("Bursary2Amt"))
        ReadObject.Subsidy = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Subsidy"), "Guid")
        ReadObject.DiscountDsc = sdr("DiscountDsc")
        ReadObject.Discount = CDec(sdr("Discount"))
        ReadObject.Narrative = sdr("Narrative")
        ReadObject.Status = sdr("Status")
        ReadObject.Tags = sdr("Tags")
        ReadObject.PupilID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("PupilID"), "Guid")
        ReadObject.LinkedHire = CBool(sdr("LinkedHire"))
        ReadObject.ResourcesAssigned = CBool(sdr("ResourcesAssigned"))
        ReadObject.AcademicYear = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("AcademicYear"), "Guid")
        ReadObject.Term1InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term1InvoiceLineID"), "Guid")
        ReadObject.Term2InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term2InvoiceLineID"), "Guid")
        ReadObject.Term3InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term3InvoiceLineID"), "Guid")
        ReadObject.Term4InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term4InvoiceLineID"), "Guid")
        ReadObject.Term5InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term5InvoiceLineID"), "Guid")
        ReadObject.Term6InvoiceLineID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("Term6InvoiceLineID"), "Guid")
        ReadObject.DeliveryOffered = CBool(sdr("DeliveryOffered"))
        ReadObject.DeliveryRequired = CBool(sdr("DeliveryRequired"))
        ReadObject.DepositRequired = CBool(sdr("DepositRequired"))
        ReadObject.VATCode = Guid.Parse(sdr("VATCode"))
        ' FirstName, LastName and BlockAllCommunication come from the left-joined pupil contact
        ' (PC), so they are NULL when PupilID is unset or has no matching contact. That is why
        ' they are read as nullable.
        ReadObject.FirstName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("FirstName"), "String")
        ReadObject.LastName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("LastName"), "String")
        ReadObject.BlockAllCommunication = CoreFunctions.ReadSQLiteNullable(Of Boolean)(sdr("BlockAllCommunication"), "Boolean")
        ReadObject.Individual = CBool(sdr("Individual"))
        ' The debtor columns come from the inner-joined contact D and are read without null
        ' handling.
        ReadObject.DebtorFirstName = sdr("DebtorFirstName")
        ReadObject.DebtorLastName = sdr("DebtorLastName")
        ReadObject.DebtorContactName = sdr("DebtorContactName")
        ReadObject.DebtorBlockAllCommunication = CBool(sdr("DebtorBlockAllCommunication"))
        ' ResourceGroupDsc comes from a left join and can be NULL even though ResourceGroup itself
        ' is parsed as required.
        ReadObject.ResourceGroupDsc = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("ResourceGroupDsc"), "String")
        ReadObject.ServiceTypeDsc = sdr("ServiceTypeDsc")
        ' CByte requires the stored category to lie between 0 and 255.
        ReadObject.ServiceTypeCategory = CByte(sdr("ServiceTypeCategory"))
        ' ProgressedTo is the HireID of another hire whose ProgressedFrom points at this one. It
        ' is NULL when no such hire exists.
        ReadObject.ProgressedTo = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ProgressedTo"), "Guid")
        ReadObject.ProgressedFrom = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ProgressedFrom"), "Guid")
        ReadObject.ProgressedNotification = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ProgressedNotification"), "DateTime")
        ' TuitionStatus is the Status column of the tuition applicant, aliased in LookupSQL, and
        ' is NULL when no untransferred applicant row exists.
        ReadObject.TuitionStatus = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("TuitionStatus"), "String")
        ReadObject.DepositDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("DepositDate"), "DateTime")
        ' DepositHeld is wrapped in ifnull(..., 0) in the query, so it is 0 when there is no
        ' deposit row and CDec never sees NULL. DepositDate has no such default and stays
        ' nullable.
        ReadObject.DepositHeld = CDec(sdr("DepositHeld"))

        ''Done - return
        Return ReadObject

    End Function


    ''' <summary>
    ''' The select list supplies every column ReadLookup reads, under matching names. The two inner
    ''' joins drop hires whose service type or debtor contact has no match, while the left joins
    ''' keep the hire and yield NULLs. Each matching row of the self-join (PH), tuition applicant
    ''' join or deposit join (restricted to a fixed SourceType value) produces its own output row,
    ''' so one hire can appear more than once.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim SQL As String = "select  tblHire.HireID,
			tblHire.ApplicationDateTime,
			tblHire.OfferDate,
			tblHire.AcceptedDate,
			tblHire.FinishDate,
			tblHire.StartDate,
			tblHire.ServiceType,
			tblHire.Notes,
			tblHire.AdditionalInformationForm,
			tblHire.AdditionalInformationXML,
			tblHire.ResourceGroup,
			tblHire.ResourceType,
			tblHire.Quantity,
			tblHire.Booker,
			tblHire.Debtor,
			tblHire.LeaveRequestNotificationDate,
			tblHire.LeaveRequestDate,
			tblHire.LeaveRequestInfo,
			tblHire.LeaveReasonInfo,
			tblHire.ActivityRate,
			tblHire.Remission,
			tblHire.Bursary1,
			tblHire.Bursary2,
			tblHire.Bursary1Amt,
			tblHire.Bursary2Amt,
			tblHire.Subsidy,
			tblHire.DiscountDsc,
			tblHire.Discount,
			tblHire.Narrative,
			tblHire.Status,
			tblHire.Tags,
			tblHire.PupilID,
			tblHire.LinkedHire,
			tblHire.ResourcesAssigned,
			tblHire.AcademicYear,
			tblHire.Term1InvoiceLineID,
			tblHire.Term2InvoiceLineID,
			tblHire.Term3InvoiceLineID,
			tblHire.Term4InvoiceLineID,
			tblHire.Term5InvoiceLineID,
			tblHire.Term6InvoiceLineID,
			tblHire.DeliveryOffered,
			tblHire.DeliveryRequired,
			tblHire.DepositRequired,
			tblHire.VATCode,
			PC.FirstName,
			PC.LastName,
			PC.BlockAllCommunication,
			D.Individual,
			D.FirstName as DebtorFirstName,
			D.LastName as DebtorLastName,
			D.ContactName as DebtorContactName,
			D.BlockAllCommunication as DebtorBlockAllCommunication,
			tblResourceGroup.ResourceGroupDsc,
			tblServiceType.ServiceTypeDsc,
			tblServiceType.ServiceTypeCategory,
			PH.HireID ProgressedTo,
			tblHire.ProgressedFrom,
			tblHire.ProgressedNotification,
			tblTuitionApplicant.Status TuitionStatus,
			tblDeposit.TransDate as DepositDate,
			ifnull(tblDeposit.TransValue, 0) as DepositHeld
			from tblHire
			inner join tblServiceType on tblServiceType.ServiceType=tblHire.ServiceType
			inner join tblContact D on D.ContactID=tblHire.Debtor
			left join tblResourceGroup on tblResourceGroup.ResourceGroup=tblHire.ResourceGroup
			left join tblTuitionApplicant on tblTuitionApplicant.HireID=tblHire.HireID and tblTuitionApplicant.TransferedFrom is null
			left join tblContact PC on PC.ContactID=tblHire.PupilID
			left join tblHire PH on PH.ProgressedFrom=tblHire.HireID
			left join tblDeposit ON tblDeposit.SourceType=19 and tblDeposit.SourceID=tblHire.HireID
		"
        ' The raw text is passed with the UseMasterDatabase flag to TransformLookupSQL, and the
        ' method returns that function's result rather than the text above.
        Return TransformLookupSQL(SQL, UseMasterDatabase)
    End Function

#End Region

#Region "Term Utility Functions"
    ''' <summary>
    ''' Get the active terms for the hire at a particular moment - and their related invoice lines
    ''' </summary>
    ''' <param name="HireID"></param>
    ''' <param name="AcademicYearTerm"></param>
    ''' <returns></returns>
    Async Function GetActiveTermsAsync(HireID As Guid, AcademicYearTerm As Guid) As _
         Task(Of ServerModelListReplyContext(Of Hire_GetActiveTermsModel))
        ' Each Guid is interpolated in its default hyphenated form, which contains only hex digits
        ' and hyphens, for example "HireID=xxxxxxxx-xxxx-...&AcademicYearTerm=...". This query
        ' string is sent to the "Hire/GetActiveTerms" endpoint.
        Dim Params As String = $"HireID={HireID}&AcademicYearTerm={AcademicYearTerm}"
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' captured context, and the list reply from GetModelListAsync is passed back unchanged.
        Return Await GetModelListAsync(Of Hire_GetActiveTermsModel)("Hire/GetActiveTerms", Params).ConfigureAwait(False)
    End Function
#End Region

#Region "Functions to get Lists of Models"
    Async Function GetHireModelListByAcademicYearAsync(AcademicYear As Guid) As _
         Task(Of ServerModelListReplyContext(Of HireModel))
        ' The single academic-year Guid is formatted into the query string in the same way as in
        ' GetActiveTermsAsync.
        Dim Params As String = $"AcademicYear={AcademicYear}"
        ' The request goes to "Hire/GetHireModelListByAcademicYear", and the reply is returned
        ' unchanged without resuming on the captured context.
        Return Await GetModelListAsync(Of HireModel)("Hire/GetHireModelListByAcademicYear", Params).ConfigureAwait(False)
    End Function

#End Region

End Class
