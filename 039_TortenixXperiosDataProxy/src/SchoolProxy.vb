' SchoolProxy serves school records from two places: a local SQLite table that it checks and
' rebuilds, and remote service endpoints. ValidateLocalTable should run before local reads. It
' compares the stored object version and table existence against the expected version, then drops
' and recreates the table through SchoolModel.GetCreateSQLite. LookupSQL builds the joined query
' whose column names ReadLookup maps into LKSchoolModel. The async methods turn their arguments
' into query strings and hand them to the base class's GetModelListAsync or GetModelAsync.
' UseMasterDatabase selects the "Master" table variant and is passed to both table creation and
' lookup SQL.
Option Explicit On
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Models.SchoolModel

Partial Public Class SchoolProxy
    Inherits Tortenix.Xperios.DataProxy.TortenixBaseProxy

    ''' <summary>
    ''' Sets none of the flags or the API key, so each keeps whatever the base class starts it with.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Here UseUnauthorisedAPIService defaults to True, unlike the Boolean-only overload, where it
    ''' defaults to False.
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional ByVal UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No API key is assigned, so APIKey keeps the base class value.
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Local Table Management"

    ''' <summary>
    ''' ReplyObject True means the table already matched and was left alone. False means it was just
    ''' created or rebuilt, so it is empty. Callers must check Success first, since failures also
    ''' return a reply.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim xReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' With UseMasterDatabase the name becomes "tblSchoolMaster", so master and non-master
        ' tables are versioned and rebuilt separately.
        Dim cTable As String = "tblSchool"
        If Me.UseMasterDatabase Then
            cTable &= "Master"
        End If
        Using xDBConnection As New DatabaseConnection()
            ' The stored version must equal this exact value. Raising it forces every existing
            ' local table to be dropped and recreated on the next call.
            Dim Version = 2
            Dim xReply1 = LocalDatabase.GetLocalObjectVersionNo(cTable, xDBConnection.Connection)
            If xReply1.Success = False Then
                Return xReply1.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim TableExists = LocalDatabase.TableExists(cTable, xDBConnection.Connection)
            If TableExists.Success = False Then
                Return TableExists
            End If

            ' Example: stored version 1 with the table present drops and recreates it. Version 2
            ' with the table missing skips the drop and only creates.
            If (xReply1.ReplyObject <> Version) OrElse TableExists.ReplyObject = False Then

                If TableExists.ReplyObject Then
                    ' Any rows already held locally are discarded here, before the new structure
                    ' is created.
                    Dim xReply2 = LocalDatabase.ExecuteLocalSQL("Drop table " & cTable & "", xDBConnection.Connection)
                    If xReply2.Success = False Then
                        xReply.Success = False
                        xReply.ErrorContext = xReply2.ErrorContext
                        Return xReply
                    End If
                End If

                ' The statements run in order, and the first failure returns at once. That can
                ' leave the table dropped or only partly created.
                Dim cSQL = SchoolModel.GetCreateSQLite(Me.UseMasterDatabase)
                For Each SQLItem In cSQL
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(SQLItem, xDBConnection.Connection)
                    If createReply.Success = False Then
                        xReply.Success = False
                        xReply.ErrorContext = createReply.ErrorContext
                        Return xReply
                    End If
                Next

                xReply.ReplyObject = False

            End If

        End Using

        Return xReply

    End Function

#End Region

    ''' <summary>
    ''' Column names must match the aliases in LookupSQL. SchoolID and SchoolType are parsed from
    ''' text, so Guid.Parse throws on a missing or malformed value. The optional Guid columns go
    ''' through ReadSQLiteNullable instead.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKSchoolModel
        Return New LKSchoolModel With {
            .SchoolID = Guid.Parse(CStr(sdr("SchoolID"))),
            .ContactName = sdr("ContactName"),
            .DFENumber = sdr("DFENumber"),
            .BillingMethod = sdr("BillingMethod"),
            .Area = ReadSQLiteNullable(Of Guid)(sdr("Area"), "Guid"),
            .SchoolType = Guid.Parse(CStr(sdr("SchoolType"))),
            .Funding = ReadSQLiteNullable(Of Guid)(sdr("Funding"), "Guid"),
            .LocalAuthority = ReadSQLiteNullable(Of Guid)(sdr("LocalAuthority"), "Guid"),
            .Ward = ReadSQLiteNullable(Of Guid)(sdr("Ward"), "Guid"),
            .SchoolCategory = ReadSQLiteNullable(Of Guid)(sdr("SchoolCategory"), "Guid"),
            .AlternativeTermBreak = CByte(sdr("AlternativeTermBreak")),
            .Archive = CBool(sdr("Archive")),
            .AddressLine1 = sdr("AddressLine1"),
            .AddressLine2 = sdr("AddressLine2"),
            .Town = sdr("Town"),
            .County = sdr("County"),
            .PostCode = sdr("PostCode"),
            .Email = sdr("Email"),
            .LandLine1 = sdr("LandLine1"),
            .WebSiteURL = sdr("WebSiteURL"),
            .SchoolTypeDsc = sdr("SchoolTypeDsc"),
            .SchoolCategoryDsc = sdr("SchoolCategoryDsc"),
            .FundingDsc = sdr("FundingDsc"),
            .WardDsc = sdr("WardDsc"),
            .LocalAuthorityDsc = sdr("LocalAuthorityDsc"),
            .ZendevioContactID = ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid")
        }

    End Function

    Public Function LookupSQL() As String
        ' The inner joins drop any school lacking a contact or school type row. The left joins
        ' keep schools with no category, funding, authority or ward, and ifnull turns those
        ' missing descriptions into empty strings. The contact is matched by ContactID equal to
        ' SchoolID.
        Dim cSQL As String = "Select	tblSchool.SchoolID,
			tblContact.ContactName,
			tblSchool.DFENumber,
			tblSchool.BillingMethod,
			tblSchool.Area,
			tblSchool.SchoolType,
			tblSchool.Funding,
			tblSchool.LocalAuthority,
			tblSchool.Ward,
			tblSchool.SchoolCategory,
			tblSchool.AlternativeTermBreak,
			tblSchool.Archive,
			tblContact.AddressLine1,
			tblContact.AddressLine2,
			tblContact.Town,
			tblContact.County,
			tblContact.PostCode,
			tblContact.Email,
			tblContact.LandLine1,
			tblContact.WebSiteURL,
			tblSchoolType.SchoolTypeDsc,
			ifnull(SchoolCategoryDsc,'') as SchoolCategoryDsc,
			ifnull(FundingDsc,'') as FundingDsc,
			ifnull(WardDsc,'') as WardDsc,
			ifnull(LocalAuthorityDsc,'') as LocalAuthorityDsc,
			tblContact.ZendevioContactID
			From tblSchool
			inner join tblContact on tblContact.ContactID=SchoolID
			inner join tblSchoolType on tblSchoolType.SchoolType=tblSchool.SchoolType
			left join tblSchoolCategory on tblSchoolCategory.SchoolCategory=tblSchool.SchoolCategory
			left join tblFunding on tblFunding.Funding=tblSchool.Funding
			left join tblLocalAuthority on tblLocalAuthority.LocalAuthority=tblSchool.LocalAuthority
			left join tblWard on tblWard.Ward=tblSchool.Ward
		"

        ' The master flag is passed on so the SQL is adjusted for the table variant selected by
        ' UseMasterDatabase.
        Return TransformLookupSQL(cSQL, Me.UseMasterDatabase)

    End Function

    Public Async Function ActivityCountAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of School_ActivityCountModel))
        ' The Guid is formatted in its default hyphenated form, for example
        ' "SchoolID=xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx".
        Dim cQuery As String = String.Format("SchoolID={0}", SchoolID)
        Return Await Me.GetModelListAsync(Of School_ActivityCountModel)("School/ActivityCount", cQuery).ConfigureAwait(False)
    End Function

    Public Async Function UpdateLastSLANotificationAsync(SchoolID As Guid) As Task(Of ServerModelListReplyContext(Of School_UpdateLastSLANotificationModel))
        Dim cQuery As String = String.Format("SchoolID={0}", SchoolID)
        ' Goes through the same list-fetch path as reads, so the server endpoint, not this method,
        ' carries out the update.
        Return Await Me.GetModelListAsync(Of School_UpdateLastSLANotificationModel)("School/UpdateLastSLANotification", cQuery).ConfigureAwait(False)
    End Function

#Region "Async Methods"

    Public Async Function GetSchoolModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of SchoolModel))
        ' The defaults produce "IncludeArchive=False&Offset=0&Take=10000". Booleans are written as
        ' "True" or "False", and Offset and Take page through the results.
        Dim cQuery As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",
                                              IncludeArchive,
                                              Offset,
                                              Take)
        Return Await Me.GetModelListAsync(Of SchoolModel)("School/GetSchoolModelList", cQuery).ConfigureAwait(False)

    End Function

    Public Async Function GetSchoolModelAsync(SchoolID As Guid, SchoolDependantsMask As Integer, IncludeContact As Boolean) As Task(Of ServerModelReplyContext(Of SchoolModel))
        Dim cQuery As String = String.Format("SchoolID={0}&SchoolDependantsMask={1}&IncludeContact={2}",
                                              SchoolID,
                                              SchoolDependantsMask,
                                              IncludeContact)
        ' The mask integer is sent unchanged, and the server decides which dependent data to
        ' include.
        Return Await Me.GetModelAsync(Of SchoolModel)("School", cQuery).ConfigureAwait(False)
    End Function

#End Region

End Class
