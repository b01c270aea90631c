' Keeps a local SQLite contact table (plain or "Master") matched to a schema version, maps its
' rows to lookup models, and sends contact searches to an API server. ValidateLocalTable creates
' or rebuilds the table and its indexes, and LookupSQL selects from that same table, so validation
' comes before the query runs. ReadLookup then turns each row of that query into an
' LKContactModel. Once a table name passes validation it is stored in the shared
' LocalDatabase.ValidatedObjectList, so later calls skip the version check. The three async
' methods only build query strings and pass them, with an endpoint path, to the inherited
' GetListAsync.
Imports Microsoft.Data.Sqlite
Imports System.Text
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class ContactProxy
    Inherits TortenixBaseProxy

#Region "Constructors"
    Public Sub New()
        ' Runs the base class's own setup with no API key given.
        MyBase.New
    End Sub

    ''' <summary>
    ''' VB calls the parameterless base constructor implicitly before APIKey is assigned here.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub
#End Region

#Region "Local Database Methods"
    ''' <summary>
    ''' Returns ReplyObject True when the table was already valid, and False when this call created
    ''' or rebuilt it. A failure returns early with Success False. In that case the table name is
    ''' not added to ValidatedObjectList, so the next call tries again.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim replyContext As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Uses the same name rule as LookupSQL, so both work on the same table when given the same
        ' flag.
        Dim tableName As String = "tblContact"

        If UseMasterDatabase Then
            tableName &= "Master"
        End If

        ' The list lives on LocalDatabase, so each table name is checked against the stored
        ' version at most once after a success.
        If LocalDatabase.ValidatedObjectList.Contains(tableName) = False Then
            Dim localVersionNo As Integer
            ' Any change to the CREATE TABLE or index statements below needs this number raised.
            ' Existing local databases are rebuilt only when their stored version differs from it.
            Dim requiredVersionNo As Integer = 14
            Dim localVersionContext As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName)

            If localVersionContext.Success = False Then
                ' The version lookup failed, so its error is passed on and nothing is created or
                ' dropped.
                replyContext = localVersionContext.asServerObjectReplyContext(False)
                Return replyContext
            End If

            localVersionNo = localVersionContext.ReplyObject

            Dim tableExistsContext As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName)

            If tableExistsContext.Success = False Then
                ' Returns the failed existence check unchanged, with its own error context.
                Return tableExistsContext
            End If

            Dim tableExists As Boolean = tableExistsContext.ReplyObject

            ' Rebuilds in two cases. One is a version mismatch: stored 13, table present, so it is
            ' dropped and recreated. The other is a missing table: stored 14 but no table, so it
            ' is created without a drop.
            If localVersionNo <> requiredVersionNo OrElse tableExists = False Then
                Dim cmdContext As ServerReplyContext

                If tableExists = True Then
                    ' Dropping removes every locally stored contact row. The rebuilt table starts
                    ' empty and has to be refilled from elsewhere.
                    cmdContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName & "")

                    If cmdContext.Success = False Then
                        replyContext.Success = False
                        replyContext.ErrorContext = cmdContext.ErrorContext
                        Return replyContext
                    End If
                End If

                Dim bSQL As StringBuilder = New StringBuilder()

                ' The column names must match those read by ReadLookup, which looks each one up by
                ' name. Columns marked NULL are the ones ReadLookup reads through
                ' ReadSQLiteNullable.
                bSQL.AppendLine("CREATE TABLE " & tableName & "(")
                bSQL.AppendLine("  [ContactID] [text]  Not NULL Primary Key, ")
                bSQL.AppendLine("  [ContactName] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [Individual] [bit]  Not NULL, ")
                bSQL.AppendLine("  [Title] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [FirstName] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [MiddleName] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [LastName] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [KnownAs] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [Email] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [WorkEmail] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [WebSiteURL] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [LandLine1] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [LandLine2] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [Mobile1] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [Mobile2] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [AddressLine1] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [AddressLine2] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [Town] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [County] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [PostCode] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [CountryCode] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [CreatedDate] [datetime]  Not NULL, ")
                bSQL.AppendLine("  [ActiveToDate] [datetime]  NULL, ")
                bSQL.AppendLine("  [ContactCategory] [int]  Not NULL, ")
                bSQL.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [ZendevioContactID] [text]  NULL, ")
                bSQL.AppendLine("  [BusinessType] [text]  NULL, ")
                bSQL.AppendLine("  [Longitude] [real]  Not NULL, ")
                bSQL.AppendLine("  [Latitude] [real]  Not NULL, ")
                bSQL.AppendLine("  [BlockAllCommunication] [bit]  Not NULL, ")
                bSQL.AppendLine("  [Tags] [nvarchar]  Not NULL, ")
                bSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                bSQL.AppendLine("  [ArchivedDate] [datetime]  NULL, ")
                bSQL.AppendLine("  [AnonymisedDate] [datetime]  NULL, ")
                bSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                bSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                bSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                ' Each statement runs on its own, and any failure stops the rebuild at once. A
                ' failure after the CREATE can leave a table with only some indexes and no updated
                ' version row. The next call then sees the old version and rebuilds again.
                cmdContext = LocalDatabase.ExecuteLocalSQL(bSQL.ToString())
                If cmdContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = cmdContext.ErrorContext
                    Return replyContext
                End If

                bSQL = New StringBuilder()
                ' Each index name is the table name plus a suffix. This keeps the plain and Master
                ' tables' indexes from clashing in one database.
                bSQL.AppendLine("CREATE INDEX " & tableName & "_BusinessType On " & tableName & " (BusinessType)")
                cmdContext = LocalDatabase.ExecuteLocalSQL(bSQL.ToString())
                If cmdContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = cmdContext.ErrorContext
                    Return replyContext
                End If

                bSQL = New StringBuilder()
                ' Covers lookups by name. Including ContactID also orders rows that share a name.
                bSQL.AppendLine("CREATE INDEX " & tableName & "_ContactNameContactID On " & tableName & " (ContactName,ContactID)")
                cmdContext = LocalDatabase.ExecuteLocalSQL(bSQL.ToString())
                If cmdContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = cmdContext.ErrorContext
                    Return replyContext
                End If

                bSQL = New StringBuilder()
                bSQL.AppendLine("CREATE INDEX " & tableName & "_PostCode On " & tableName & " (PostCode)")
                cmdContext = LocalDatabase.ExecuteLocalSQL(bSQL.ToString())
                If cmdContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = cmdContext.ErrorContext
                    Return replyContext
                End If

                bSQL = New StringBuilder()
                bSQL.AppendLine("CREATE INDEX " & tableName & "_ZendevioContactID On " & tableName & " (ZendevioContactID)")
                cmdContext = LocalDatabase.ExecuteLocalSQL(bSQL.ToString())
                If cmdContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = cmdContext.ErrorContext
                    Return replyContext
                End If

                bSQL = New StringBuilder()
                bSQL.AppendLine("CREATE INDEX " & tableName & "_Town On " & tableName & " (Town)")
                cmdContext = LocalDatabase.ExecuteLocalSQL(bSQL.ToString())
                If cmdContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = cmdContext.ErrorContext
                    Return replyContext
                End If

                bSQL = New StringBuilder()
                bSQL.AppendLine("CREATE INDEX " & tableName & "_Email On " & tableName & " (Email)")
                cmdContext = LocalDatabase.ExecuteLocalSQL(bSQL.ToString())
                If cmdContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = cmdContext.ErrorContext
                    Return replyContext
                End If

                bSQL = New StringBuilder()
                bSQL.AppendLine("CREATE INDEX " & tableName & "_WorkEmail On " & tableName & " (WorkEmail)")
                cmdContext = LocalDatabase.ExecuteLocalSQL(bSQL.ToString())
                If cmdContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = cmdContext.ErrorContext
                    Return replyContext
                End If

                ' A stored version of -1 leads to an insert rather than an update. For example, a
                ' first run inserts (tableName, 14), while an upgrade from 13 updates the existing
                ' row to 14.
                If localVersionNo = -1 Then
                    cmdContext = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tableName & "'," & requiredVersionNo & ")")
                Else
                    cmdContext = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & requiredVersionNo & " where TableName = '" & tableName & "'")
                End If
                If cmdContext.Success = False Then
                    replyContext.Success = False
                    replyContext.ErrorContext = cmdContext.ErrorContext
                    Return replyContext
                End If

                ' Tells the caller the table was just created or rebuilt, as opposed to found
                ' already valid.
                replyContext.ReplyObject = False
            End If

            ' Reached both after a rebuild and when the stored version already matched and the
            ' table existed.
            LocalDatabase.ValidatedObjectList.Add(tableName)
        End If

        Return replyContext
    End Function

    ''' <summary>
    ''' Reads columns by name, so the column order of LookupSQL's "Select *" does not matter.
    ''' ContactID is stored as text, and Guid.Parse throws if it is not a valid GUID. The
    ''' non-nullable columns use CStr, CBool, CDate, CInt and CSng directly, and these conversions
    ''' throw on a DBNull value. Only the five NULL-allowed columns go through ReadSQLiteNullable.
    ''' RecordDeleted, ModifiedDateTime and LastSyncDateTime are not mapped onto the model.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKContactModel
        Dim model As LKContactModel = New LKContactModel()
        model.ContactID = Guid.Parse(CStr(sdr.Item("ContactID")))
        model.ContactName = CStr(sdr.Item("ContactName"))
        model.Individual = CBool(sdr.Item("Individual"))
        model.Title = CStr(sdr.Item("Title"))
        model.FirstName = CStr(sdr.Item("FirstName"))
        model.MiddleName = CStr(sdr.Item("MiddleName"))
        model.LastName = CStr(sdr.Item("LastName"))
        model.KnownAs = CStr(sdr.Item("KnownAs"))
        model.Email = CStr(sdr.Item("Email"))
        model.WorkEmail = CStr(sdr.Item("WorkEmail"))
        model.WebSiteURL = CStr(sdr.Item("WebSiteURL"))
        model.LandLine1 = CStr(sdr.Item("LandLine1"))
        model.LandLine2 = CStr(sdr.Item("LandLine2"))
        model.Mobile1 = CStr(sdr.Item("Mobile1"))
        model.Mobile2 = CStr(sdr.Item("Mobile2"))
        model.AddressLine1 = CStr(sdr.Item("AddressLine1"))
        model.AddressLine2 = CStr(sdr.Item("AddressLine2"))
        model.Town = CStr(sdr.Item("Town"))
        model.County = CStr(sdr.Item("County"))
        model.PostCode = CStr(sdr.Item("PostCode"))
        model.CountryCode = CStr(sdr.Item("CountryCode"))
        model.CreatedDate = CDate(sdr.Item("CreatedDate"))
        model.ActiveToDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr.Item("ActiveToDate"), "DateTime")
        model.ContactCategory = CInt(sdr.Item("ContactCategory"))
        model.Notes = CStr(sdr.Item("Notes"))
        model.ZendevioContactID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("ZendevioContactID"), "Guid")
        model.BusinessType = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("BusinessType"), "Guid")
        ' CSng narrows the stored real value to Single, which matches the Single coordinates the
        ' search methods send.
        model.Longitude = CSng(sdr.Item("Longitude"))
        model.Latitude = CSng(sdr.Item("Latitude"))
        model.BlockAllCommunication = CBool(sdr.Item("BlockAllCommunication"))
        model.Tags = CStr(sdr.Item("Tags"))
        model.Archive = CBool(sdr.Item("Archive"))
        model.ArchivedDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr.Item("ArchivedDate"), "DateTime")
        model.AnonymisedDate = ProxyHelper.ReadSQLiteNullable(Of Date)(sdr.Item("AnonymisedDate"), "DateTime")
        Return model
    End Function

    ''' <summary>
    ''' Selects every column and every row. Callers add no filter through this method.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tableName As String = "tblContact"

        If UseMasterDatabase = True Then
            tableName &= "Master"
        End If

        Return "Select * from " & tableName & ""
    End Function
#End Region

#Region "API Server DB Access Methods"
    Public Async Function FindContactsToMergeAsync(ByVal PrimaryContactID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Contact_FindContactsToMergeModel))
        Dim respContext As ServerModelListReplyContext(Of Contact_FindContactsToMergeModel)
        ' The Guid formats with no characters that need escaping, so it goes into the query string
        ' as is.
        Dim fullURL As String = String.Format("PrimaryContactID={0}", PrimaryContactID)
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context. The server's reply context, including its success and error
        ' state, is returned unchanged.
        respContext = Await Me.GetListAsync(Of Contact_FindContactsToMergeModel)("Contact/FindContactsToMergeAsync", fullURL, UseMaster).ConfigureAwait(False)
        Return respContext
    End Function

    ''' <summary>
    ''' A Nothing ContactName is sent as an empty value rather than being left out of the query.
    ''' </summary>
    Public Async Function FindOrganisationsAsync(ByVal ContactName As String, ByVal BusinessType As Guid, ByVal Longitude As Single, ByVal Latitude As Single, ByVal RadiusInKm As Single, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Contact_FindOrganisationsModel))
        Dim respContext As ServerModelListReplyContext(Of Contact_FindOrganisationsModel)
        ' ContactName is escaped for the query string. The other values are formatted with the
        ' invariant culture, so the coordinates always use a decimal point.
        Dim fullURL As String = String.Format(System.Globalization.CultureInfo.InvariantCulture, "ContactName={0}&BusinessType={1}&Longitude={2}&Latitude={3}&RadiusInKm={4}", Uri.EscapeDataString(If(ContactName, "")), BusinessType, Longitude, Latitude, RadiusInKm)
        respContext = Await Me.GetListAsync(Of Contact_FindOrganisationsModel)("Contact/FindOrganisationsAsync", fullURL, UseMaster).ConfigureAwait(False)
        Return respContext
    End Function

    Public Async Function SelectMatchingIndividualAsync(ByVal Title As String, ByVal FirstName As String, ByVal LastName As String, ByVal ContactCategory As Integer, ByVal AddressLine1 As String, ByVal Email As String, ByVal Landline1 As String, ByVal Mobile1 As String, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of Contact_SelectMatchingIndividualModel))
        Dim respContext As ServerModelListReplyContext(Of Contact_SelectMatchingIndividualModel)
        ' Each string argument is turned from Nothing into an empty string and then escaped, so
        ' values such as "a&b" cannot split the query into extra parameters. ContactCategory is an
        ' integer and is inserted without escaping.
        Dim fullURL As String = String.Format("Title={0}&FirstName={1}&LastName={2}&ContactCategory={3}&AddressLine1={4}&Email={5}&Landline1={6}&Mobile1={7}", Uri.EscapeDataString(If(Title, "")), Uri.EscapeDataString(If(FirstName, "")), Uri.EscapeDataString(If(LastName, "")), ContactCategory, Uri.EscapeDataString(If(AddressLine1, "")), Uri.EscapeDataString(If(Email, "")), Uri.EscapeDataString(If(Landline1, "")), Uri.EscapeDataString(If(Mobile1, "")))
        ' UseMaster is passed through to GetListAsync, in the same way as the other two server
        ' calls.
        respContext = Await Me.GetListAsync(Of Contact_SelectMatchingIndividualModel)("Contact/SelectMatchingIndividualAsync", fullURL, UseMaster).ConfigureAwait(False)
        Return respContext
    End Function
#End Region
End Class
