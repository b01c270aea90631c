' Keeps a local SQLite copy of the contact table in step with a fixed schema revision, builds the
' contact lookup query and reads its rows into lookup models, and requests contact activity and
' name-search lists from the server. The constructors set UseMasterDatabase,
' UseUnauthorisedAPIService and APIKey, which every later call reads. UseMasterDatabase picks
' which local table ValidateLocalTable checks and is passed along when building both the create
' SQL and the lookup SQL. ReadLookup reads rows shaped by LookupSQL, so the column aliases in both
' must match.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Microsoft.Data.Sqlite

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds a proxy for calls made with an API key, and by default uses the unauthorised API
    ''' service.
    ''' </summary>
    Public Sub New(APIKey As String,
            Optional UseMaster As Boolean = False,
            Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Builds a proxy without setting APIKey, and by default does not use the unauthorised API
    ''' service.
    ''' </summary>
    Public Sub New(UseMaster As Boolean,
            Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns True when the local table already matched the revision, and False when the table was
    ''' rebuilt, which means all of its rows were lost. On any failure it returns Success False with
    ''' the error.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim res = New ServerObjectReplyContext(Of Boolean)()
        ' Starts as True ("nothing rebuilt"), and is only changed to False once a rebuild
        ' finishes.
        res.ReplyObject = True
        'change which table to revision depending on master or client
        Dim strTableName = "tblContact"
        ' The master database keeps contacts in tblContactMaster rather than tblContact.
        If Me.UseMasterDatabase Then
            strTableName = strTableName + "Master"
        End If
        ' The Using block disposes the connection on every early return below, not only when the
        ' method reaches its end.
        Using dbc = New DatabaseConnection()
            'we are now on version 2
            Dim revision = 2
            Dim localRevision = LocalDatabase.GetLocalObjectVersionNo(strTableName, dbc.Connection)
            If Not localRevision.Success Then
                ' The version lookup failed, so its error is passed on with a ReplyObject of
                ' False.
                res = localRevision.AsServerObjectReplyContext(False)
                Return res
            End If
            'table exists
            Dim tblexist = LocalDatabase.TableExists(strTableName, dbc.Connection)
            If Not tblexist.Success Then
                Return tblexist
            End If
            'if revision is incorrect drop and recreate the table
            If (localRevision.ReplyObject <> revision OrElse Not tblexist.ReplyObject) Then
                'if table exists drop it
                If tblexist.ReplyObject Then
                    ' The table name comes only from the fixed string above, never from caller
                    ' input.
                    Dim tblReply = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "", dbc.Connection)
                    If Not tblReply.Success Then
                        res.Success = False
                        res.ErrorContext = tblReply.ErrorContext
                        Return res
                    End If
                End If
                'copy model, create normal table
                Dim SQL = Models.ContactModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each SQLCmd In SQL
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(SQLCmd, dbc.Connection)
                    If Not createReply.Success Then
                        res.Success = False
                        res.ErrorContext = createReply.ErrorContext
                        Return res
                    End If
                Next
                res.ReplyObject = False
            End If
        End Using
        Return res
    End Function

    ''' <summary>
    ''' Column names must match the aliases in LookupSQL. The archive, account and customer-number
    ''' columns arrive already defaulted by ifnull, so they are read directly. The area and school
    ''' columns can be null when no joined row exists, so they go through ReadSQLiteNullable, as do
    ''' ActiveToDate, AnonymisedDate, ZendevioContactID and BusinessType.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKContactModel
        Dim res As LKContactModel
        res = New LKContactModel With {
            .ContactID = Guid.Parse(sdr("ContactID")),
            .ContactName = sdr("ContactName"),
            .Individual = sdr("Individual"),
            .Title = sdr("Title"),
            .FirstName = sdr("FirstName"),
            .MiddleName = sdr("MiddleName"),
            .LastName = sdr("LastName"),
            .KnownAs = sdr("KnownAs"),
            .Email = sdr("Email"),
            .WorkEmail = sdr("WorkEmail"),
            .WebSiteURL = sdr("WebSiteURL"),
            .LandLine1 = sdr("LandLine1"),
            .LandLine2 = sdr("LandLine2"),
            .Mobile1 = sdr("Mobile1"),
            .Mobile2 = sdr("Mobile2"),
            .AddressLine1 = sdr("AddressLine1"),
            .AddressLine2 = sdr("AddressLine2"),
            .Town = sdr("Town"),
            .County = sdr("County"),
            .PostCode = sdr("PostCode"),
            .CountryCode = sdr("CountryCode"),
            .CreatedDate = sdr("CreatedDate"),
            .ActiveToDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ActiveToDate"), "DateTime"),
            .ContactCategory = sdr("ContactCategory"),
            .Notes = sdr("Notes"),
            .ZendevioContactID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid"),
            .BusinessType = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("BusinessType"), "Guid"),
            .Longitude = sdr("Longitude"),
            .Latitude = sdr("Latitude"),
            .BlockAllCommunication = sdr("BlockAllCommunication"),
            .Tags = sdr("Tags"),
            .Archive = sdr("Archive"),
            .AnonymisedDate = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("AnonymisedDate"), "DateTime"),
            .UserArchive = sdr("UserArchive"),
            .DebtorArchive = sdr("DebtorArchive"),
            .SchoolArchive = sdr("SchoolArchive"),
            .CentreArchive = sdr("CentreArchive"),
            .TeacherArchive = sdr("TeacherArchive"),
            .BookerArchive = sdr("BookerArchive"),
            .PupilArchive = sdr("PupilArchive"),
            .RepairerArchive = sdr("RepairerArchive"),
            .CustomerArchive = sdr("CustomerArchive"),
            .AccountNo = sdr("AccountNo"),
            .CustomerNo = sdr("CustomerNo"),
            .SchoolArea = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("SchoolArea"), "Guid"),
            .CentreArea = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("CentreArea"), "Guid"),
            .TeacherArea = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherArea"), "Guid"),
            .SchoolName = CoreFunctions.ReadSQLiteNullable(Of String)(sdr("SchoolName"), "String")
        }
        Return res
    End Function

    ''' <summary>
    ''' Each role table is left-joined on its own key matching ContactID, so a contact with no user,
    ''' debtor or other role row still appears. The ifnull calls then default the archive flags to
    ''' 0, AccountNo to an empty string and CustomerNo to 0. SchoolName is filled only when bit 512
    ''' is set in ContactCategory, giving the name of the school in the pupil-school row with the
    ''' latest StartDate. For example, a category of 515 (512+3) gets a name, while 256 gets null.
    ''' The query is passed through TransformLookupSQL together with UseMasterDatabase.
    ''' </summary>
    Public Function LookupSQL() As String
        Return TransformLookupSQL("Select
			tblContact.ContactID,
			tblContact.ContactName,
			tblContact.Individual,
			tblContact.Title,
			tblContact.FirstName,
			tblContact.MiddleName,
			tblContact.LastName,
			tblContact.KnownAs,
			tblContact.Email,
			tblContact.WorkEmail,
			tblContact.WebSiteURL,
			tblContact.LandLine1,
			tblContact.LandLine2,
			tblContact.Mobile1,
			tblContact.Mobile2,
			tblContact.AddressLine1,
			tblContact.AddressLine2,
			tblContact.Town,
			tblContact.County,
			tblContact.PostCode,
			tblContact.CountryCode,
			tblContact.CreatedDate,
			tblContact.ActiveToDate,
			tblContact.ContactCategory,
			tblContact.Notes,
			tblContact.ZendevioContactID,
			tblContact.BusinessType,
			tblContact.Longitude,
			tblContact.Latitude,
			tblContact.BlockAllCommunication,
			tblContact.Tags,
			tblContact.Archive,
			tblContact.AnonymisedDate,
			ifnull(tblUser.Archive,0) as UserArchive,
			ifnull(tblDebtor.Archive,0) as DebtorArchive,
			ifnull(tblSchool.Archive,0) as SchoolArchive,
			ifnull(tblCentre.Archive,0) as CentreArchive,
			ifnull(tblTeacher.Archive,0) as TeacherArchive,
			ifnull(tblBooker.Archive,0) as BookerArchive,
			ifnull(tblPupil.Archive,0) as PupilArchive,
			ifnull(tblRepairer.Archive,0) as RepairerArchive,
			ifnull(tblCustomer.Archive,0) as CustomerArchive,
			ifnull(tblDebtor.AccountNo,'') AccountNo,
			ifnull(tblCustomer.CustomerNo,0) CustomerNo,
			tblSchool.Area as SchoolArea,
			tblCentre.Area as CentreArea,
			tblTeacher.Area as TeacherArea,
			(
			Select PSC.ContactName
			From tblPupilSchool ps
			Join tblContact PSC ON PSC.ContactID = ps.SchoolID
			Where ps.PupilID = tblContact.ContactID
			AND (tblContact.ContactCategory & 512) = 512
			Order By ps.StartDate DESC
			Limit 1
			) AS SchoolName
			from tblContact
			left join tblUser on UserID=ContactID
			left join tblDebtor on Debtor=ContactID
			left join tblSchool on SchoolID=ContactID
			left join tblCentre on CentreID=ContactID
			left join tblTeacher on TeacherID=ContactID
			left join tblBooker on Booker=ContactID
			left join tblPupil on PupilID=ContactID
			left join tblRepairer on RepairerID=ContactID
			left join tblCustomer on CustomerID=ContactID
		", Me.UseMasterDatabase)
    End Function


#Region "Activity Journal"
    Const sql_Contact_ActivityJournal As String = "select	tblContactActivityItem.ContactActivityItem, 		tblContactActivity.ContactActivity, 		tblContactActivityItem.ContactID, 		tblContactActivityItem.Recipient, 		tblContactActivityItem.LinkType, 		tblContactActivityItem.LinkID, 		tblContactActivityItem.ToAddress, 		tblContactActivityItem.ViewedDate, 		tblContactActivity.Subject, 		tblContactActivity.UserID, 		tblContact.FirstName || ' ' || tblContact.LastName as FromUserName, 		case c.Individual 			when 1 then c.FirstName || ' ' || c.LastName 			else c.ContactName 		end PrimaryContactName, 		case rc.Individual 			when 1 then rc.FirstName || ' ' || rc.LastName 			else rc.ContactName 		end RecpiantName, 		tblContactActivity.DateStamp, 		tblContactActivity.Completed, 		tblContactActivity.ContactActivityType, 		tblContactActivity.FromAddress, 		tblContactActivity.HTMLContent, 		tblContactActivity.PlainContent, 		tblContactActivity.CCMail, 		tblContactActivity.BCCMail, 		tblContactActivity.SubstitutionTags, 		tblContactActivityItem.SubstitutionValues, 		tblContactActivity.NoOfMessageCredits, 		tblContactActivityItem.Annotation, 		tblContactActivity.ProviderMessageID, 		tblContactActivity.NoOfMessageCredits, 		tblContactActivity.EmailTemplateType, 		tblContactActivity.EmailTemplate, 		tblContactActivityItem.NonDelivery, 		tblContactActivityItem.NonDeliveryAcknowledged, 		tblContactActivityItem.NonDeliveryNotes 	from tblContactActivityItem 	inner join tblContactActivity on tblContactActivity.ContactActivity=tblContactActivityItem.ContactActivity 	inner join tblContact on tblContact.ContactID=tblContactActivity.UserID 	inner join tblContact C on C.ContactID=tblContactActivityItem.ContactID 	left join tblContact RC on RC.ContactID=tblContactActivityItem.Recipient 	where ((@LinkID='00000000-0000-0000-0000-000000000000' and (tblContactActivityItem.ContactID=@ContactID or tblContactActivityItem.Recipient=@ContactID or @ContactID='00000000-0000-0000-0000-000000000000'))	or    (@LinkID<>'00000000-0000-0000-0000-000000000000' and tblContactActivityItem.LinkID=@LinkID))   and   date(DateStamp)>=@FromDate and date(DateStamp)<=@ToDate	Order by tblContactActivity.DateStamp desc    Limit @Take Offset @Offset "
    Public Async Function ActivityJournalAsync(LinkID As Guid, ContactID As Guid, FromDate As DateTime, ToDate As DateTime, ContactActivityType As Integer, Status As String, Offset As Integer, Take As Integer) As Task(Of ServerModelListReplyContext(Of Contact_ActivityJournalModel))
        ' Both dates are converted to UTC and written as ISO 8601 with milliseconds and a Z
        ' suffix. A null Status is sent as an empty string, and the text values are URI-escaped so
        ' that an ampersand or equals sign inside them cannot break the query string.
        Dim data = $"LinkID={LinkID}&ContactID={ContactID}&FromDate={FromDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}&ToDate={ToDate.ToUniversalTime.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'")}&ContactActivityType={ContactActivityType}&Status={Uri.EscapeDataString(If(Status, ""))}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the rest of the method run without returning to the caller's
        ' synchronisation context.
        Return Await GetModelListAsync(Of Contact_ActivityJournalModel)("Contact/ActivityJournal", data).ConfigureAwait(False)
    End Function
#End Region

#Region "SelectByFirstLastNameNoZendevioID"
    Public Async Function SelectByFirstLastNameNoZendevioIDAsync(FirstName As String, LastName As String, IncludeArchived As Boolean) As Task(Of ServerModelListReplyContext(Of Contact_SelectByFirstLastNameNoZendevioIDModel))
        ' Null names are sent as empty strings and are URI-escaped. IncludeArchived is written
        ' with Boolean's default text form, True or False.
        Dim data = $"FirstName={Uri.EscapeDataString(If(FirstName, ""))}&LastName={Uri.EscapeDataString(If(LastName, ""))}&IncludeArchived={IncludeArchived}"
        Return Await GetModelListAsync(Of Contact_SelectByFirstLastNameNoZendevioIDModel)("Contact/SelectByFirstLastNameNoZendevioID", data).ConfigureAwait(False)
    End Function
#End Region
End Class
