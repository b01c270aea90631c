' Keeps a local SQLite table of tuition invites in step with a schema version, turns its rows into
' lookup models, and fetches invite lists from the server by route. The constructors set flags and
' the API key on the base class, and UseMasterDatabase picks between the plain and the "Master"
' table. ValidateLocalTable should run before LookupSQL and ReadLookup are used, since it creates
' or rebuilds the table they read. Each async method builds one query-string pair and passes it
' with a route to GetModelListAsync.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TuitionInviteProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Sets nothing, so the API key and both flags keep whatever the base class starts with.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' When omitted, UseUnauthorisedAPIService is True here but False in the overload below, so the
    ''' two constructors behave differently.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Sets no API key, so Me.APIKey keeps its base-class value.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub
#Region "CreateTable"

    ''' <summary>
    ''' ReplyObject is True when the table already existed at the expected version. It is False when
    ''' the table was just created. A failed step returns a failed reply instead.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' Raise this when the create SQL changes. Any mismatch with the stored version drops and
        ' recreates the table, which discards its local rows.
        Const ObjectVersionNo = 3

        Dim Reply As New ServerObjectReplyContext(Of Boolean)
        Reply.ReplyObject = True
        Dim TableName = "tblTuitionInvite"
        ' With UseMasterDatabase True the name becomes "tblTuitionInviteMaster". LookupSQL builds
        ' the name the same way, so the two must stay in agreement.
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Using Db = New DatabaseConnection
            Dim VersionNoResult = LocalDatabase.GetLocalObjectVersionNo(TableName, Db.Connection)

            If Not VersionNoResult.Success Then
                ' Passes on the version-lookup failure, with False as the reply object.
                Reply = VersionNoResult.AsServerObjectReplyContext(Of Boolean)(False)
                Return Reply
            End If
            Dim ExistsResult = LocalDatabase.TableExists(TableName, Db.Connection)
            If Not ExistsResult.Success Then
                Return ExistsResult
            End If
            ' For example, stored version 2 with the table present means drop and then create.
            ' Stored version 3 with no table means create only, because the drop below is skipped.
            If VersionNoResult.ReplyObject <> ObjectVersionNo OrElse Not ExistsResult.ReplyObject Then
                'Drop the existing table
                If ExistsResult.ReplyObject Then
                    Dim DropResult = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", Db.Connection)
                    If Not DropResult.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = DropResult.ErrorContext
                        Return Reply
                    End If
                End If

                'Create the table
                For Each SQL In TuitionInviteModel.GetCreateSQLite(UseMasterDatabase)
                    ' The statements run in order, and the loop returns at the first failure, so
                    ' later statements are not run.
                    Dim CreateResult = LocalDatabase.ExecuteLocalSQL(SQL, Db.Connection)
                    If Not CreateResult.Success Then
                        Reply.Success = False
                        Reply.ErrorContext = CreateResult.ErrorContext
                        Return Reply
                    End If
                Next
                ' Tells the caller the table was just created and did not already exist at this
                ' version.
                Reply.ReplyObject = False
            End If
        End Using
        Return Reply
    End Function

    ''' <summary>
    ''' Reads the reader's current row. TuitionInvite, ActivityPlanYear and TuitionActivityRate are
    ''' parsed from text with Guid.Parse, which throws if the value is not a valid Guid. Nullable
    ''' Guid and Date columns go through ReadSQLiteNullable with a type name. The remaining columns
    ''' are assigned as the reader returns them.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTuitionInviteModel
        Return New LKTuitionInviteModel With {
            .TuitionInvite = Guid.Parse(CStr(sdr.Item("TuitionInvite"))),
            .PupilID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("PupilID"), "Guid"),
            .PupilFirstName = sdr.Item("PupilFirstName"),
            .Debtor = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("Debtor"), "Guid"),
            .DebtorTitle = sdr.Item("DebtorTitle"),
            .DebtorFirstName = sdr.Item("DebtorFirstName"),
            .DebtorLastName = sdr.Item("DebtorLastName"),
            .DebtorEmail = sdr.Item("DebtorEmail"),
            .ActivityPlanYear = Guid.Parse(CStr(sdr.Item("ActivityPlanYear"))),
            .Subject = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("Subject"), "Guid"),
            .TuitionActivityRate = Guid.Parse(CStr(sdr.Item("TuitionActivityRate"))),
            .TuitionRemission = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("TuitionRemission"), "Guid"),
            .TuitionSubsidy = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("TuitionSubsidy"), "Guid"),
            .TuitionDiscountDsc = sdr.Item("TuitionDiscountDsc"),
            .TuitionDiscount = sdr.Item("TuitionDiscount"),
            .HireAvailable = sdr.Item("HireAvailable"),
            .ResourceGroup = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("ResourceGroup"), "Guid"),
            .HireActivityRate = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("HireActivityRate"), "Guid"),
            .HireRemission = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("HireRemission"), "Guid"),
            .HireSubsidy = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("HireSubsidy"), "Guid"),
            .HireDiscountDsc = sdr.Item("HireDiscountDsc"),
            .HireDiscount = sdr.Item("HireDiscount"),
            .Status = sdr.Item("Status"),
            .InviteDate = sdr.Item("InviteDate"),
            .NotificationDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr.Item("NotificationDate"), "DateTime"),
            .ProcessedDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr.Item("ProcessedDate"), "DateTime"),
            .TuitionApplicant = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr.Item("TuitionApplicant"), "Guid"),
            .Tags = sdr.Item("Tags")
            }
    End Function

    ''' <summary>
    ''' Selects every column, so each name that ReadLookup reads is present.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim TableName = "tblTuitionInvite"
        If Me.UseMasterDatabase Then
            TableName &= "Master"
        End If

        Return "Select * from " & TableName & ""
    End Function

#End Region
    ''' <summary>
    ''' The Guid is formatted in its default hyphenated form, for example "TuitionInvite=" followed
    ''' by 36 characters. ConfigureAwait(False) lets the continuation run without the caller's
    ''' synchronisation context.
    ''' </summary>
    Public Async Function SelectBookingElementsAsync(TuitionInvite As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInvite_SelectBookingElementsModel))
        Dim QSString = String.Format("TuitionInvite={0}", TuitionInvite)
        Return Await Me.GetModelListAsync(Of TuitionInvite_SelectBookingElementsModel)("TuitionInvite/SelectBookingElements", QSString).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' This method and the three below follow the same pattern. Each sends one Guid filter to its
    ''' own server route and returns a list of TuitionInviteModel.
    ''' </summary>
    Public Async Function GetTuitionInviteModelListByPupilIDAsync(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        Dim QSString = String.Format("PupilID={0}", PupilID)
        Return Await Me.GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListByPupilID", QSString).ConfigureAwait(False)
    End Function
    Public Async Function GetTuitionInviteModelListByTuitionRemissionAsync(TuitionRemission As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        Dim QSString = String.Format("TuitionRemission={0}", TuitionRemission)
        Return Await Me.GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListByTuitionRemission", QSString).ConfigureAwait(False)
    End Function
    Public Async Function GetTuitionInviteModelListByHireRemissionAsync(HireRemission As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        Dim QSString = String.Format("HireRemission={0}", HireRemission)
        Return Await Me.GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListByHireRemission", QSString).ConfigureAwait(False)
    End Function
    Public Async Function GetTuitionInviteModelListByResourceGroupAsync(ResourceGroup As Guid) As Task(Of ServerModelListReplyContext(Of TuitionInviteModel))
        Dim QSString = String.Format("ResourceGroup={0}", ResourceGroup)
        Return Await Me.GetModelListAsync(Of TuitionInviteModel)("TuitionInvite/GetTuitionInviteModelListByResourceGroup", QSString).ConfigureAwait(False)
    End Function
End Class
