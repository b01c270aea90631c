' ServiceRequestProxy keeps a local SQLite table of service requests and requests service-request
' lists through the inherited GetModelListAsync. The constructors set flags on the
' TortenixBaseProxy base, and the UseMasterDatabase flag picks the table name, either
' "tblServiceRequest" or "tblServiceRequestMaster", for both ValidateLocalTable and LookupSQL.
' ValidateLocalTable rebuilds the table when it is missing or its stored version is out of date.
' LookupSQL and ReadLookup then read its rows. Each async method sends one Guid filter to a named
' endpoint.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Microsoft.Data.Sqlite

Partial Public Class ServiceRequestProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' uses the webservice
    ''' </summary>
    Public Sub New(ByVal APIKey As String, Optional ByVal UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' In this overload UseUnauthorisedAPIService defaults to True, unlike the other
        ' parameterised overload.
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Alternate constructor that allows you to leave the use of the web service up to the class itself, which decides based on several other factors (is windows desktop build, is user logged in)
    ''' </summary>
    Public Sub New(ByVal UseMaster As Boolean, Optional ByVal UseUnauthorisedAPIService As Boolean = False)
        ' APIKey is not assigned here, and UseUnauthorisedAPIService defaults to False.
        MyBase.New()
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService

        Me.UseMasterDatabase = UseMaster
    End Sub


    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject stays True only when the table already exists at LatestVersion. It becomes
        ' False once the table has been created, and any failed step returns Success False with
        ' that step's ErrorContext.
        Dim ro As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName = "tblServiceRequest"
        If UseMasterDatabase Then TableName &= "Master"

        Using cnt As New DatabaseConnection
            ' The stored version is compared with this number, so change it whenever the SQL from
            ' GetCreateSQLite changes. A mismatch drops the table and all its local rows.
            Dim LatestVersion As Integer = 4

            Dim VersionResp = LocalDatabase.GetLocalObjectVersionNo(TableName, cnt.Connection)
            If Not VersionResp.Success Then
                ' The failed version lookup is converted to a Boolean reply carrying False.
                ro = VersionResp.AsServerObjectReplyContext(False)
                Return ro
            End If

            Dim TableExistsResp = LocalDatabase.TableExists(TableName, cnt.Connection)
            ' This failure reply is already a Boolean reply, so it is returned unchanged.
            If Not TableExistsResp.Success Then Return TableExistsResp

            ' For example, a stored version of 3 with the table present leads to a drop and then a
            ' create. Version 4 with no table leads to a create only.
            If VersionResp.ReplyObject <> LatestVersion OrElse Not TableExistsResp.ReplyObject Then
                If TableExistsResp.ReplyObject Then
                    ' The drop runs only when the table exists, so the rebuild does not fail on a
                    ' missing table.
                    Dim dropSQL = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", cnt.Connection)
                    If Not dropSQL.Success Then
                        ro.Success = False
                        ro.ErrorContext = dropSQL.ErrorContext
                        Return ro
                    End If
                End If

                Dim cmds = ServiceRequestModel.GetCreateSQLite(UseMasterDatabase)
                ' The commands run in order and stop at the first failure, which can leave the
                ' table partly created.
                For Each lstcmd In cmds
                    Dim createReply = LocalDatabase.ExecuteLocalSQL(lstcmd, cnt.Connection)
                    If Not createReply.Success Then
                        ro.Success = False
                        ro.ErrorContext = createReply.ErrorContext
                        Return ro
                    End If
                Next
                ro.ReplyObject = False 'Created
            End If

        End Using

        Return ro
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. Required Guid columns go through Guid.Parse,
    ''' so a null or malformed value throws. Nullable columns go through ReadSQLiteNullable with the
    ''' matching type name.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKServiceRequestModel
        Dim rv As New LKServiceRequestModel

        rv.ServiceRequest = Guid.Parse(sdr("ServiceRequest"))
        rv.ContactCategory = sdr("ContactCategory")
        rv.VenueID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("VenueID"), "Guid")
        rv.Debtor = Guid.Parse(sdr("Debtor"))
        rv.Booker = Guid.Parse(sdr("Booker"))
        rv.ServiceType = Guid.Parse(sdr("ServiceType"))
        rv.AcademicYear = Guid.Parse(sdr("AcademicYear"))
        ' The remaining columns are assigned from Object by implicit conversion, so their stored
        ' types must convert to the model's property types.
        rv.RequestDate = sdr("RequestDate")
        rv.Status = sdr("Status")
        rv.ProspectusItem = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ProspectusItem"), "Guid")
        rv.ResourceGroup = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceGroup"), "Guid")
        rv.ResourceID = CoreFunctions.ReadSQLiteNullable(Of Guid)(sdr("ResourceID"), "Guid")
        rv.ActivityRate = Guid.Parse(sdr("ActivityRate"))
        rv.FromDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("FromDate"), "DateTime")
        rv.Quantity = sdr("Quantity")
        rv.Duration = sdr("Duration")
        rv.TermRequired1 = sdr("TermRequired1")
        rv.TermRequired2 = sdr("TermRequired2")
        rv.TermRequired3 = sdr("TermRequired3")
        rv.TermRequired4 = sdr("TermRequired4")
        rv.TermRequired5 = sdr("TermRequired5")
        rv.TermRequired6 = sdr("TermRequired6")
        rv.DateApprovedByTeacher = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DateApprovedByTeacher"), "DateTime")
        rv.DateProcessed = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("DateProcessed"), "DateTime")
        rv.Notes = sdr("Notes")

        Return rv
    End Function

    Public Function LookupSQL() As String

        ' The table name must follow the same rule as in ValidateLocalTable so that the lookup
        ' reads the table that was validated.
        Dim TableName = "tblServiceRequest"
        If UseMasterDatabase Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function

    Public Async Function SelectApprovalRequiredByTeacherAsync(TeacherID As Guid) As Task(Of ServerModelListReplyContext(Of ServiceRequest_SelectApprovalRequiredByTeacherModel))
        ' The Guid is formatted in its default hyphenated form as a single key=value argument.
        Dim argsString = $"TeacherID={TeacherID}"
        Return Await Me.GetModelListAsync(Of ServiceRequest_SelectApprovalRequiredByTeacherModel)("ServiceRequest/SelectApprovalRequiredByTeacher", argsString).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceRequestModelListByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))
        Dim argsString = $"AcademicYear={AcademicYear}"

        ' Each list method differs only in its endpoint path and its filter key.
        Return Await Me.GetModelListAsync(Of ServiceRequestModel)("ServiceRequest/GetServiceRequestModelListByAcademicYear", argsString).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceRequestModelListByActivityRateAsync(ActivityRate As Guid) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))
        Dim argsString = $"ActivityRate={ActivityRate}"

        Return Await Me.GetModelListAsync(Of ServiceRequestModel)("ServiceRequest/GetServiceRequestModelListByActivityRate", argsString).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceRequestModelListByBookerAsync(Booker As Guid) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))
        Dim argsString = $"Booker={Booker}"

        Return Await Me.GetModelListAsync(Of ServiceRequestModel)("ServiceRequest/GetServiceRequestModelListByBooker", argsString).ConfigureAwait(False)
    End Function

    Public Async Function GetServiceRequestModelListByDebtorAsync(Debtor As Guid) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))
        ' The key name in argsString must match the parameter name the endpoint expects.
        Dim argsString = $"Debtor={Debtor}"

        Return Await Me.GetModelListAsync(Of ServiceRequestModel)("ServiceRequest/GetServiceRequestModelListByDebtor", argsString).ConfigureAwait(False)
    End Function

End Class
