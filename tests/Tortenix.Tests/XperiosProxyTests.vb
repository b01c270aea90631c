Imports System.IO
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.DataProxy
Imports Xunit

' The Xperios proxies (039) on the local SQLite cache: a proxy builds its table in the cache that
' LocalDatabase opened, stores rows through its ...ToSync methods and reads them back through its
' lookup, so that a table script that does not fit the proxy's SQL fails here.
<Collection("LocalDatabase")>
Public Class XperiosProxyTests

    Private Shared Async Function OpenCacheAsync(CustomerNo As Integer) As Task
        LocalDatabase.LocalDatabasePath = Path.Combine(Path.GetTempPath(), "tortenix-proxycache-" & Guid.NewGuid.ToString("N"))
        LocalDatabase.IsMobile = False
        ' Offline, the check for a cloud copy fails without a request and a fresh schema is made.
        Tortenix.Core.BaseProxy.WorkOffline = True
        Dim Opened = Await LocalDatabase.OpenLocalDatabase(CustomerNo, False)
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
    End Function

    Private Shared Function CountRows(Sql As String) As Long
        Using Db As New DatabaseConnection
            Using Cmd As New Microsoft.Data.Sqlite.SqliteCommand(Sql, Db.Connection)
                Return CLng(Cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    <Fact>
    Public Async Function AcademicYearTermsStoredForSyncReadBackThroughLookup() As Task
        Await OpenCacheAsync(200101)
        Using Proxy As New AcademicYearTermProxy(False)
            ' The first check builds the table; the second finds it at its version.
            Dim Built = Proxy.ValidateLocalTable()
            Assert.True(Built.Success, Built.ErrorContext?.Message)
            Assert.False(Built.ReplyObject)
            Assert.True(Proxy.ValidateLocalTable().ReplyObject)

            Dim Year As Guid = Guid.NewGuid
            Dim Autumn As New AcademicYearTermModel With {.AcademicYear = Year, .AcademicYearTermDsc = "Autumn", .TermNo = 1,
                .FromDate = New Date(2024, 9, 2), .ToDate = New Date(2024, 12, 20), .DefaultFirstSession = New Date(2024, 9, 9),
                .DefaultSessions = 12, .BreakFromDate = New Date(2024, 10, 28), .BreakToDate = New Date(2024, 11, 1)}
            Dim Spring As New AcademicYearTermModel With {.AcademicYear = Year, .AcademicYearTermDsc = "Spring", .TermNo = 2,
                .FromDate = New Date(2025, 1, 6), .ToDate = New Date(2025, 4, 4), .DefaultFirstSession = New Date(2025, 1, 13),
                .DefaultSessions = 11}
            Dim Stored = Await Proxy.UpdateAcademicYearTermListToSyncAsync(True, New List(Of AcademicYearTermModel) From {Spring, Autumn})
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)

            Dim Lookup = Await Proxy.AcademicYearTermLookupAsync()
            Assert.True(Lookup.Success, Lookup.ErrorContext?.Message)
            ' Sorted by description when no sort order is configured.
            Assert.Equal({"Autumn", "Spring"}, Lookup.ModelList.Select(Function(m) m.AcademicYearTermDsc).ToArray)
            Dim Read = Lookup.ModelList(0)
            Assert.Equal(Autumn.AcademicYearTerm, Read.AcademicYearTerm)
            Assert.Equal(Year, Read.AcademicYear)
            Assert.Equal(CByte(1), Read.TermNo)
            Assert.Equal(New Date(2024, 12, 20), Read.ToDate)
            Assert.Equal(CByte(12), Read.DefaultSessions)
            Assert.Equal(New Date(2024, 10, 28), Read.BreakFromDate.Value)
            Assert.Null(Lookup.ModelList(1).BreakFromDate)
        End Using
        Await LocalDatabase.CloseConnections()
    End Function

    <Fact>
    Public Async Function StoringAKeyAgainUpdatesItAndADeleteNotInSyncOnlyHidesIt() As Task
        Await OpenCacheAsync(200102)
        Using Proxy As New AcademicYearTermProxy(False)
            Assert.True(Proxy.ValidateLocalTable().Success)
            Dim Term As New AcademicYearTermModel With {.AcademicYear = Guid.NewGuid, .AcademicYearTermDsc = "Summer", .TermNo = 3}
            Assert.True((Await Proxy.UpdateAcademicYearTermToSyncAsync(True, Term)).Success)
            Term.AcademicYearTermDsc = "Summer term"
            Assert.True((Await Proxy.UpdateAcademicYearTermToSyncAsync(True, Term)).Success)

            Dim Item = Await Proxy.AcademicYearTermLookupItemAsync(Term.AcademicYearTerm)
            Assert.True(Item.Success, Item.ErrorContext?.Message)
            Assert.Equal("Summer term", Item.Model.AcademicYearTermDsc)
            Assert.Equal(1, (Await Proxy.AcademicYearTermLookupAsync()).ModelList.Count)

            ' Not in sync: the row is only flagged deleted, so the lookup no longer lists it
            ' while the table still holds it.
            Assert.True((Await Proxy.DeleteAcademicYearTermToSyncAsync(False, Term.AcademicYearTerm)).Success)
            Assert.Empty((Await Proxy.AcademicYearTermLookupAsync()).ModelList)
            Assert.Equal(1L, CountRows("Select count(*) from tblAcademicYearTerm where RecordDeleted = 1"))
        End Using
        Await LocalDatabase.CloseConnections()
    End Function

    <Fact>
    Public Async Function ABatchWhoseSecondInsertFailsKeepsNoneOfItsRows() As Task
        Await OpenCacheAsync(200103)
        Using Proxy As New ActivityCategoryProxy(False)
            Assert.True(Proxy.ValidateLocalTable().Success)
            Dim Kept As New ActivityCategoryModel With {.ActivityCategory = Guid.NewGuid, .ActivityCategoryDsc = "Strings"}
            ' A row sent without its description: the insert refuses it.
            Dim Refused As New ActivityCategoryModel With {.ActivityCategoryDsc = Nothing}
            Dim Stored = Await Proxy.UpdateActivityCategoryListToSyncAsync(True, New List(Of ActivityCategoryModel) From {Kept, Refused})
            Assert.False(Stored.Success)

            ' The failed batch is rolled back whole, so the caller can send it again.
            Assert.Equal(0L, CountRows("Select count(*) from tblActivityCategory"))
        End Using
        Await LocalDatabase.CloseConnections()
    End Function

    <Fact>
    Public Async Function AFailedBatchLeavesTheCacheReadyForTheNextOne() As Task
        Await OpenCacheAsync(200104)
        Using Proxy As New LeaveTypeProxy(False)
            Assert.True(Proxy.ValidateLocalTable().Success)
            Dim Refused As New LeaveTypeModel With {.LeaveTypeDsc = Nothing}
            Assert.False((Await Proxy.UpdateLeaveTypeListToSyncAsync(True, New List(Of LeaveTypeModel) From {Refused})).Success)

            ' The same pooled connection serves the next batch, so the failed one must not be left
            ' open on it.
            Dim Sick As New LeaveTypeModel With {.LeaveTypeDsc = "Sick leave"}
            Dim Stored = Await Proxy.UpdateLeaveTypeListToSyncAsync(True, New List(Of LeaveTypeModel) From {Sick})
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Assert.Equal(1L, CountRows("Select count(*) from tblLeaveType"))
        End Using
        Await LocalDatabase.CloseConnections()
    End Function

    <Fact>
    Public Async Function TheIssueListNamesThePersonItIsAllocatedTo() As Task
        Await OpenCacheAsync(200105)
        Dim Severity As New IssueSeverityModel With {.IssueSeverity = Guid.NewGuid, .IssueSeverityDsc = "High"}
        Dim Area As New IssueAreaModel With {.IssueAreaDsc = "Invoicing"}
        Dim Allocated As New ContactModel With {.ContactName = "Jane Smith", .FirstName = "Jane", .LastName = "Smith", .Individual = True}
        Using Proxy As New IssueSeverityProxy(False)
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateIssueSeverityListToSyncAsync(True, New List(Of IssueSeverityModel) From {Severity})).Success)
        End Using
        Using Proxy As New IssueAreaProxy(False)
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateIssueAreaListToSyncAsync(True, New List(Of IssueAreaModel) From {Area})).Success)
        End Using
        Assert.True(New IssueClassificationProxy(False).ValidateLocalTable().Success)
        Assert.True(New IssueTeamProxy(False).ValidateLocalTable().Success)
        Using Proxy As New ContactProxy(False)
            Assert.True(Proxy.ValidateLocalTable().Success)
            Assert.True((Await Proxy.UpdateContactListToSyncAsync(True, New List(Of ContactModel) From {Allocated})).Success)
        End Using
        Using Proxy As New IssueProxy(False)
            Assert.True(Proxy.ValidateLocalTable().Success)
            Dim Issue As New IssueModel With {.IssueSummary = "Invoice total wrong", .IssueSeverity = Severity.IssueSeverity,
                .IssueArea = Area.IssueArea, .AllocatedToContactID = Allocated.ContactID}
            Dim Stored = Await Proxy.UpdateIssueListToSyncAsync(True, New List(Of IssueModel) From {Issue})
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)

            Dim Lookup = Await Proxy.IssueLookupAsync("")
            Assert.True(Lookup.Success, Lookup.ErrorContext?.Message)
            Assert.Equal("Jane Smith", Lookup.ModelList.Single.AllocatedToName)
        End Using
        Await LocalDatabase.CloseConnections()
    End Function

End Class
