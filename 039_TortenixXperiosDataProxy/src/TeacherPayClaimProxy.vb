' Keeps a local SQLite teacher pay claim table matched to the model's schema version, maps its
' rows to lookup models, and fetches pay claim models from a remote API. ValidateLocalTable drops
' and recreates the table when its stored version differs from 2 or the table is missing.
' LookupSQL and ReadLookup rely on the table having the columns that rebuild produces.
' UseMasterDatabase switches both local table names to the "Master" variant and is passed to the
' create script builder. Each async method builds a query string and passes it, with an endpoint
' path, to base-class GetModelListAsync or GetModelAsync, returning that reply unchanged.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' UseUnauthorisedAPIService defaults to True here but to False in the UseMaster-only
    ''' constructor, so the same call shape can reach a different service depending on which
    ''' overload is chosen.
    ''' </summary>
    Public Sub New(APIKey As String,
                   Optional UseMaster As Boolean = False,
                   Optional UseUnauthorisedAPIService As Boolean = True)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster

        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' No API key is set by this overload, so the base class's APIKey stays at whatever its own
    ''' constructor leaves.
    ''' </summary>
    Public Sub New(UseMaster As Boolean,
                   Optional UseUnauthorisedAPIService As Boolean = False)
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster
    End Sub


    ''' <summary>
    ''' ReplyObject True means the table was already current and left untouched; False means it was
    ''' rebuilt. Any failed step returns at once with Success False and that step's error context.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        'runs through setup procedure to validate table is ready for us
        Dim toReturn As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim ObjectName As String = "tblTeacherPayClaim"
        If UseMasterDatabase Then
            ObjectName &= "Master"
        End If
        Using DSQLConn As New DatabaseConnection
            ' Raising this number makes every existing local table at the old version be dropped
            ' and rebuilt on the next call.
            Dim OTargetVersion As Integer = 2

            Dim OCurrentVersion = LocalDatabase.GetLocalObjectVersionNo(ObjectName, DSQLConn.Connection)
            If Not OCurrentVersion.Success Then
                toReturn = OCurrentVersion.AsServerObjectReplyContext(False)
                Return toReturn
            End If

            Dim ObjectExists = LocalDatabase.TableExists(ObjectName, DSQLConn.Connection)
            If Not ObjectExists.Success Then
                Return ObjectExists
            End If

            ' Traced cases: stored version 1 with the table present drops and then creates;
            ' version 2 with the table missing creates without a drop; version 2 with the table
            ' present does nothing and keeps ReplyObject True.
            If OCurrentVersion.ReplyObject <> OTargetVersion OrElse Not ObjectExists.ReplyObject Then
                If ObjectExists.ReplyObject Then
                    ' Dropping discards all local rows in the table; nothing here copies them
                    ' before the rebuild.
                    Dim ODropResult = LocalDatabase.ExecuteLocalSQL("Drop table " & ObjectName & "", DSQLConn.Connection)
                    If Not ODropResult.Success Then
                        toReturn.Success = False
                        toReturn.ErrorContext = ODropResult.ErrorContext
                        Return toReturn
                    End If
                End If

                ' Statements run in list order and the loop stops at the first failure, so
                ' statements that ran before it stay applied.
                Dim Ocreates As List(Of String) = TeacherPayClaimModel.GetCreateSQLite(UseMasterDatabase)
                For Each oCreate In Ocreates
                    Dim OCreateResult = LocalDatabase.ExecuteLocalSQL(oCreate, DSQLConn.Connection)
                    If Not OCreateResult.Success Then
                        toReturn.Success = False
                        toReturn.ErrorContext = OCreateResult.ErrorContext
                        Return toReturn
                    End If
                Next
                toReturn.ReplyObject = False
            End If

        End Using

        Return toReturn
    End Function

    ''' <summary>
    ''' Maps one row by column name. Guid columns are stored as text and parsed, so malformed text
    ''' makes Guid.Parse throw. Only the columns read through ReadSQLiteNullable accept database
    ''' nulls; a null in any other column fails its CType conversion.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKTeacherPayClaimModel
        Dim toReturn As New LKTeacherPayClaimModel With
            {
            .TeacherPayClaim = System.Guid.Parse(CType(sdr("TeacherPayClaim"), String)),
            .SourceType = CType(sdr("SourceType"), Byte),
            .SourceID = System.Guid.Parse(CType(sdr("SourceID"), String)),
            .SessionNo = CType(sdr("SessionNo"), Integer),
            .Subject = CType(sdr("Subject"), String),
            .StartDateTime = CType(sdr("StartDateTime"), DateTime),
            .TaskResult = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TaskResult"), "Guid"),
            .TeacherID = System.Guid.Parse(CType(sdr("TeacherID"), String)),
            .PayClaimDate = CType(sdr("PayClaimDate"), DateTime),
            .PayClaimProcessed = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("PayClaimProcessed"), "DateTime"),
            .TeacherContract = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("TeacherContract"), "Guid"),
            .PaymentType = CType(sdr("PaymentType"), String),
            .TravelDistance = CType(sdr("TravelDistance"), Single),
            .PayAmount = CType(sdr("PayAmount"), Decimal),
            .TravelAmount = CType(sdr("TravelAmount"), Decimal),
            .BackPay = CType(sdr("BackPay"), Boolean),
            .PayScale = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("PayScale"), "Guid"),
            .PayScalePoint = CType(sdr("PayScalePoint"), Byte),
            .Duration = CType(sdr("Duration"), Integer),
            .ActivityPlanYear = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ActivityPlanYear"), "Guid"),
            .DiaryID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("DiaryID"), "Guid"),
            .Income = CType(sdr("Income"), Decimal)
            }
        Return toReturn
    End Function

    ''' <summary>
    ''' Selects every column, which ReadLookup then reads by name from the same table variant.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName As String = "tblTeacherPayClaim"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        Return "Select * from " & tableName & ""
    End Function

    ''' <summary>
    ''' Sends an empty query string, so the endpoint receives no parameters.
    ''' </summary>
    Public Async Function SelectPayClaimApprovalsAsync() As Task(Of Core.ServerModelListReplyContext(Of Models.TeacherPayClaim_SelectPayClaimApprovalsModel))
        'setup
        Dim queryString As String = String.Format("")

        Dim result = Await Me.GetModelListAsync(Of Models.TeacherPayClaim_SelectPayClaimApprovalsModel)("TeacherPayClaim/SelectPayClaimApprovals", queryString).ConfigureAwait(False)

        Return result
    End Function

    ''' <summary>
    ''' Offset and Take page the results, defaulting to the first 10000 rows; IncludeArchive is
    ''' formatted as True or False in the query string.
    ''' </summary>
    Public Async Function GetTeacherPayClaimModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of Core.ServerModelListReplyContext(Of Models.TeacherPayClaimModel))
        'setup
        Dim queryString As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Dim result = Await Me.GetModelListAsync(Of Models.TeacherPayClaimModel)("TeacherPayClaim/GetTeacherPayClaimModelList", queryString).ConfigureAwait(False)

        Return result
    End Function

    ''' <summary>
    ''' Calls the bare TeacherPayClaim path with no action segment and returns a single model rather
    ''' than a list.
    ''' </summary>
    Public Async Function GetTeacherPayClaimModelAsync(TeacherPayClaim As Guid) As Task(Of Core.ServerModelReplyContext(Of Models.TeacherPayClaimModel))
        'setup
        Dim queryString As String = String.Format("TeacherPayClaim={0}", TeacherPayClaim)

        Dim result = Await Me.GetModelAsync(Of Models.TeacherPayClaimModel)("TeacherPayClaim", queryString).ConfigureAwait(False)

        Return result
    End Function

    ''' <summary>
    ''' The Guid is formatted in its default hyphenated form to filter claims by activity plan year.
    ''' </summary>
    Public Async Function GetTeacherPayClaimModelListByActivityPlanYearAsync(ActivityPlanYear As Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.TeacherPayClaimModel))
        'setup
        Dim queryString As String = String.Format("ActivityPlanYear={0}", ActivityPlanYear)

        Dim result = Await Me.GetModelListAsync(Of Models.TeacherPayClaimModel)("TeacherPayClaim/GetTeacherPayClaimModelListByActivityPlanYear", queryString).ConfigureAwait(False)

        Return result
    End Function

    ''' <summary>
    ''' Same pattern as the activity plan year lookup, filtering the list by diary instead.
    ''' </summary>
    Public Async Function GetTeacherPayClaimModelListByDiaryIDAsync(DiaryID As Guid) As Task(Of Core.ServerModelListReplyContext(Of Models.TeacherPayClaimModel))
        'setup
        Dim queryString As String = String.Format("DiaryID={0}", DiaryID)

        Dim result = Await Me.GetModelListAsync(Of Models.TeacherPayClaimModel)("TeacherPayClaim/GetTeacherPayClaimModelListByDiaryID", queryString).ConfigureAwait(False)

        Return result
    End Function
End Class
