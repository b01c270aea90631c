Imports System.IO
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Xunit

' The program's proxies (024's BaseProxy through 054, and 039's) against the data server's
' stand-in (stubs/DataServer), started in process on a free 127.0.0.1 port with its own database
' folder. BaseProxy.WorkOffline is shared with the local cache tests, hence their collection.
<Collection("LocalDatabase")>
Public Class DataServerTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-dataserver-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As StandInServer

    Public Sub New()
        Server = New StandInServer(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
    End Sub

    ' 054's base proxy, to read a take through 024's BaseProxy.
    Private Class ConnectionProxy
        Inherits Tortenix.Xperios.Shared.DataProxy.TortenixBaseProxy
        Public Function TermsToSyncAsync(Since As Date) As Task(Of ServerLKModelListReplyContext(Of AcademicYearTermModel))
            Return GetToSyncAsync(Of AcademicYearTermModel)("AcademicYearTerm", Since, 0, 10, Guid.Empty, Guid.Empty, DataEnums.SyncSplitModeEnum.Full)
        End Function
    End Class

    Private Shared Function NewTerm(Year As Guid, Dsc As String) As AcademicYearTermModel
        Return New AcademicYearTermModel With {.AcademicYear = Year, .AcademicYearTermDsc = Dsc, .TermNo = 1,
            .FromDate = New Date(2024, 9, 2), .ToDate = New Date(2024, 12, 20), .DefaultFirstSession = New Date(2024, 9, 9),
            .DefaultSessions = 12, .BreakFromDate = New Date(2024, 10, 28)}
    End Function

    <Fact>
    Public Async Function RecordSavedChangedAndReadBackThroughItsProxy() As Task
        Dim Year = Guid.NewGuid
        Using Proxy As New AcademicYearTermProxy(True)
            Dim Term = NewTerm(Year, "Autumn")
            Dim Saved = Await Proxy.UpdateAcademicYearTermModelAsync(Term)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)

            Dim Read = Await Proxy.GetAcademicYearTermModelAsync(Term.AcademicYearTerm)
            Assert.True(Read.Success, Read.ErrorContext?.Message)
            Assert.Equal("Autumn", Read.Model.AcademicYearTermDsc)
            Assert.Equal(New Date(2024, 10, 28), Read.Model.BreakFromDate.Value)
            Assert.Null(Read.Model.BreakToDate)

            Term.AcademicYearTermDsc = "Autumn term"
            Term.MarkAsModified()
            Saved = Await Proxy.UpdateAcademicYearTermModelAsync(Term)
            Assert.True(Saved.Success, Saved.ErrorContext?.Message)
            Read = Await Proxy.GetAcademicYearTermModelAsync(Term.AcademicYearTerm)
            Assert.Equal("Autumn term", Read.Model.AcademicYearTermDsc)

            ' The By-route filters on its column: another year's term is not listed.
            Assert.True((Await Proxy.UpdateAcademicYearTermModelAsync(NewTerm(Guid.NewGuid, "Other"))).Success)
            Dim ByYear = Await Proxy.GetAcademicYearTermModelListByAcademicYearAsync(Year)
            Assert.Equal({"Autumn term"}, ByYear.ModelList.Select(Function(m) m.AcademicYearTermDsc).ToArray())
        End Using
    End Function

    <Fact>
    Public Async Function ChangedRowsComeInToSyncAndDeletesInTheCacheList() As Task
        Using Proxy As New AcademicYearTermProxy(True)
            Dim Before = Date.Now.AddSeconds(-1)
            Dim Terms = {NewTerm(Guid.NewGuid, "Spring"), NewTerm(Guid.NewGuid, "Summer")}.ToList()
            Assert.True((Await Proxy.UpdateAcademicYearTermModelListAsync(Terms)).Success)

            Dim Sync = Await Proxy.GetAcademicYearTermToSyncAsync(Before, 0, 1, Guid.Empty, Guid.Empty, DataEnums.SyncSplitModeEnum.Full)
            Assert.True(Sync.Success, Sync.ErrorContext?.Message)
            Assert.Equal(2, Sync.TotalLKRecords)
            Assert.Equal("Spring", Assert.Single(Sync.ModelList).AcademicYearTermDsc)
            ' 054's base proxy reads the same take with Newtonsoft.
            Using SharedProxy As New ConnectionProxy With {.UseMasterDatabase = True}
                Dim SharedSync = Await SharedProxy.TermsToSyncAsync(Before)
                Assert.True(SharedSync.Success, SharedSync.ErrorContext?.Message)
                Assert.Equal(2, SharedSync.TotalLKRecords)
                Assert.Equal(2, SharedSync.ModelList.Count)
            End Using

            Terms(1).MarkAsDeleted()
            Assert.True((Await Proxy.UpdateAcademicYearTermModelListAsync(Terms)).Success)
            Using CacheProxy As New Tortenix.Xperios.Shared.DataProxy.SyncCacheManagerProxy With {.UseMasterDatabase = True}
                Dim Cache = Await CacheProxy.GetCacheChangedListAsync(Before, False)
                Assert.True(Cache.Success, Cache.ErrorContext?.Message)
                Assert.Contains(Cache.ReplyObject.CacheList, Function(c) c.TableName = "AcademicYearTerm")
                Assert.Equal(Terms(1).AcademicYearTerm, Assert.Single(Cache.ReplyObject.DeleteList).RecordID)
            End Using
        End Using
    End Function

End Class
