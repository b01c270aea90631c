Imports System.Collections.Concurrent
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Core.ViewModels

Partial Public MustInherit Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region "Enumerations"

#End Region

#Region "Public Properties"

#End Region

#Region "Private Variables"


#End Region

#Region "Public Methods"

    'Synchronises changes between the server and the current database
    Private Async Function PerformSyncAsync() As Task(Of ServerReplyContext)
        Dim ReplyContext As ServerReplyContext
        Dim CacheReplyContext As ServerObjectReplyContext(Of DatabaseCacheModel)
        Dim ConnReplyContext As ServerObjectReplyContext(Of Boolean)
        Dim OpenByCopy As Boolean
        Dim ImportID As String

        ' Times the whole run, including the wait for running tasks.
        SyncSW = New Stopwatch
        SyncSW.Start()

        'Indicates if info panel with status is supposed to be shown
        OpenByCopy = False
        ImportID = ""

        LocalDatabase.SyncInProgress = True
        ' A new queue is made for every sync because the previous one was closed with
        ' CompleteAdding.
        SyncUpdateQueue = New BlockingCollection(Of SyncBean)

        ' Polls every 5 seconds with no limit. SyncInProgress is already set while waiting.
        Do While TasksAreRunning = True
            XperiosViewModel.ConsoleViewModel.CurrentProcess = "Waiting for Tasks to Complete"
            Await Task.Delay(5000)
        Loop

        XperiosViewModel.ConsoleViewModel.CurrentProcess = "Sync Starting"
        ReplyContext = New ServerReplyContext

        Try
            'Ensure that the database proxy is disposed of correctly
            Using DBProxy As New SyncCacheManagerProxy

                'Gets the list of cache items from the master server
                CacheReplyContext = Await DBProxy.GetCacheChangedListAsync(If(LocalDatabase.ForceResync = True, "01-Jan-2000", LastSyncDateTime), Not (XperiosViewModel.CurrentCustomer.CustomerNo = 100001))
                If CacheReplyContext.Success = False Then
                    ReplyContext = CacheReplyContext.ToServerReplyContext
                    Exit Try
                End If
                Dim CacheList As DatabaseCacheModel = CacheReplyContext.ReplyObject

                'Mark all tables as needing an update if forcing a resync
                If LocalDatabase.ForceResync = True OrElse CacheReplyContext.ReplyObject.FullSyncRequired = True Then

                    If XperiosViewModel.CurrentUser.ContactModel.ZendevioContactID IsNot Nothing Then
                        ReplyContext = LocalDatabase.GetPIN(XperiosViewModel.CurrentUser.ContactModel.ZendevioContactID.Value)
                        If ReplyContext.Success = True Then
                            ImportID = ReplyContext.ResultInformation
                        End If
                    End If

                    ' Connections must be closed before the store is reopened with the rebuild
                    ' flag.
                    Await LocalDatabase.CloseConnections

                    Dim DownloadProgress As Action(Of Integer) = Sub(Percentage) XperiosViewModel.ConsoleViewModel.SyncDownloadProgress = Percentage
                    XperiosViewModel.ConsoleViewModel.ShowSyncDownloadProgress = True
                    ConnReplyContext = Await LocalDatabase.OpenLocalDatabase(ProxyHelper.CustomerNo, True, DownloadProgress)
                    XperiosViewModel.ConsoleViewModel.ShowSyncDownloadProgress = False
                    If ConnReplyContext.Success = False Then
                        DisplayMessage("Reset data cache", $"Process cannot be started at this time due to the following issue - {ConnReplyContext.ErrorContext.Message}")

                        ' This path returns early, so SyncInProgress is cleared here rather
                        ' than at the end. The Finally block still runs and stops the
                        ' stopwatch.
                        LocalDatabase.SyncInProgress = False
                        XperiosViewModel.ConsoleViewModel.CurrentProcess = XperiosLanguage.GetLanguageString("Uptodate_Label", "All data is NOT up to date")
                        Return ConnReplyContext.ToServerReplyContext
                    End If

                    Dim Reply As ServerObjectReplyContext(Of DateTime)
                    ' True means an existing database was reopened, so its own last sync date
                    ' is reread and the changed list is fetched again from that date. False
                    ' means a new database was created, so there is nothing local to delete
                    ' and every table is validated below.
                    If ConnReplyContext.ReplyObject = True Then
                        Reply = LocalDatabase.GetLastSyncDateTime
                        If Reply.Success = False Then
                            ReplyContext = Reply.ToServerReplyContext
                            Exit Try
                        End If
                        LastSyncDateTime = Reply.ReplyObject
                        CacheReplyContext = Await DBProxy.GetCacheChangedListAsync(LastSyncDateTime, Not (XperiosViewModel.CurrentCustomer.CustomerNo = 100001))
                        If CacheReplyContext.Success = False Then
                            ReplyContext = CacheReplyContext.ToServerReplyContext
                            Exit Try
                        End If
                        CacheList = CacheReplyContext.ReplyObject

                        ' Each item carries the date its changes are taken from.
                        For Each Item In CacheList.CacheList
                            Item.LastSync = LastSyncDateTime
                        Next
                        LocalDatabase.ForceResync = False
                    Else
                        'Cache database has been updated and local database is a new database
                        CacheList.DeleteList.Clear()
                        LocalDatabase.ForceResync = False
                        OpenByCopy = True
                    End If
                Else
                    For Each Item In CacheList.CacheList
                        Item.LastSync = LastSyncDateTime
                    Next
                End If

                ' Any validation failure ends the whole sync through Exit Try. Tables already
                ' checked are not rolled back.
                If OpenByCopy = True Then
                    For Each CacheItem In CacheList.CacheList
                        Dim TableValidateReply = ValidateTable(CacheItem.TableName, False)
                        If TableValidateReply.Success = False Then
                            XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, $"{CacheItem.TableName} - {TableValidateReply.ErrorContext.Message}", "", Nothing)
                            Await XperiosViewModel.LogErrorAsync(TableValidateReply.ErrorContext)
                            ReplyContext = TableValidateReply.ToServerReplyContext
                            Exit Try
                        End If
                        If CacheItem.SharedTable = True Then
                            Dim SharedTableValidateReply = ValidateTable(CacheItem.TableName, True)
                            If SharedTableValidateReply.Success = False Then
                                XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, $"{CacheItem.TableName} - {SharedTableValidateReply.ErrorContext.Message}", "", Nothing)
                                Await XperiosViewModel.LogErrorAsync(SharedTableValidateReply.ErrorContext)
                                ReplyContext = SharedTableValidateReply.ToServerReplyContext
                                Exit Try
                            End If
                        End If
                        ' Tables in a copied database are synced from the 2000 base date, so
                        ' every row is taken again.
                        CacheItem.LastSync = CDate("01-Jan-2000")
                    Next
                End If

                ' Every table on the server list is checked once per session, not just the
                ' changed ones. A table whose validation returns False is set to sync from
                ' 2000, either by resetting its entry or by adding one.
                If FirstSyncOfThisSession = True Then
                    'Faster as a single update at start
                    Dim ValidateItems = Await DBProxy.GetCacheFullTableListAsync
                    If ValidateItems.Success = False Then
                        ReplyContext = ValidateItems.ToServerReplyContext
                        Exit Try
                    End If
                    For Each CacheItem In ValidateItems.ReplyObject.CacheList
                        Dim TableValidateReply = ValidateTable(CacheItem.TableName, False)
                        If TableValidateReply.Success = False Then
                            XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, TableValidateReply.ErrorContext.Message, "", Nothing)
                            Await XperiosViewModel.LogErrorAsync(TableValidateReply.ErrorContext)
                            ReplyContext = TableValidateReply.ToServerReplyContext
                            Exit Try
                        End If
                        If TableValidateReply.ReplyObject = False Then
                            Dim ExistingItem = CacheList.CacheList.Where(Function(x) x.TableName = CacheItem.TableName).FirstOrDefault
                            If ExistingItem IsNot Nothing Then
                                ExistingItem.LastSync = CDate("01-Jan-2000")
                            Else
                                CacheItem.LastSync = CDate("01-Jan-2000")
                                CacheList.CacheList.Add(CacheItem)
                            End If
                            ' The shared copy is checked only for customers not on the master
                            ' database.
                            If CacheItem.SharedTable = True AndAlso XperiosViewModel.CurrentCustomer.IsMasterDatabase = False Then
                                Dim SharedTableValidateReply = ValidateTable(CacheItem.TableName, True)
                                If SharedTableValidateReply.Success = False Then
                                    XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, $"{CacheItem.TableName} - {SharedTableValidateReply.ErrorContext.Message}", "", Nothing)
                                    Await XperiosViewModel.LogErrorAsync(SharedTableValidateReply.ErrorContext)
                                    ReplyContext = SharedTableValidateReply.ToServerReplyContext
                                    Exit Try
                                End If
                                ExistingItem = CacheList.CacheList.Where(Function(x) x.TableName = CacheItem.TableName AndAlso x.UseMasterDatabase = True).FirstOrDefault
                                If ExistingItem IsNot Nothing Then
                                    ExistingItem.LastSync = CDate("01-Jan-2000")
                                Else
                                    Dim NewItem As New DatabaseCacheModel.CacheListItem With {
                                        .LargeTable = CacheItem.LargeTable,
                                        .SharedTable = CacheItem.SharedTable,
                                        .TableName = CacheItem.TableName,
                                        .UseMasterDatabase = True,
                                        .LastChanged = CDate("01-Jan-2000"),
                                        .LastSync = CDate("01-Jan-2000")
                                    }
                                    CacheList.CacheList.Add(NewItem)
                                End If
                            End If
                        End If
                    Next
                End If

                ' This checks the latest cache reply. When offline, the sync ends before any
                ' table update, and the "up to date" label and the sync time stay unchanged.
                If CacheReplyContext.InternetConnection = False Then
                    'Connection has been lost
                    XperiosViewModel.ConsoleViewModel.ConnectionState = "Offline |"
                    Exit Try
                End If

                XperiosViewModel.ConsoleViewModel.ConnectionState = "Online |"
                If OpenByCopy = True Then
                    'Display Progress
                    XperiosViewModel.ConsoleViewModel.ShowInformationPanel = True
                    XperiosViewModel.ConsoleViewModel.FluidProgressBarVisible = True
                    XperiosViewModel.ConsoleViewModel.InformationMessage = "Synchronising Data"
                    XperiosViewModel.ConsoleViewModel.ShowSyncProgress = True
                End If

                Dim UpdateProcess As New Threading.WaitCallback(AddressOf UpdateTable)
                TablesToSync = CacheList.CacheList.Count
                SyncTableCnt = CacheList.CacheList.Count
                For Each Item In CacheList.CacheList
                    ' Rows are added only for items with a LastChanged value, and only while
                    ' the information panel is shown.
                    If Item.LastChanged <> #12:00:00 AM# AndAlso XperiosViewModel.ConsoleViewModel.ShowInformationPanel = True AndAlso XperiosViewModel.ConsoleViewModel.SyncTableList IsNot Nothing Then
                        XperiosViewModel.ConsoleViewModel.SyncTableList.Add(New SyncProgressViewModel() With {.TableName = Item.ResolvedTableName, .Msg = $"Synchronising {Item.TableName}", .Complete = False})
                    End If
                Next

                For Each Item In CacheList.CacheList
                    ' ForceResync and AbortWorkerProcesses are checked on every pass, so a
                    ' request raised mid-sync stops further tables from being queued. Work
                    ' items already queued keep running.
                    If LocalDatabase.ForceResync = True Then
                        Exit Try
                    End If
                    If AbortWorkerProcesses = True Then
                        Exit Try
                    End If

                    ' An unset Date means the item has no sync start point, so it is counted
                    ' off without being queued.
                    If Item.LastSync <> #12:00:00 AM# Then
                        XperiosViewModel.ConsoleViewModel.CurrentProcess = $"Synchronising {Item.TableName}"
                        IncreaseThreadCnt()
                        ' The item is wrapped in an Object array and handed to UpdateTable as
                        ' its state.
                        Threading.ThreadPool.QueueUserWorkItem(UpdateProcess, New Object() {Item})
                    Else
                        DecreaseThreadCnt()
                    End If
                Next
                If TablesToSync > 0 Then
                    ' The batch writer starts only after every table has been queued.
                    ' CompleteAdding runs only after the counter reaches zero, so
                    ' SyncUpdateQueue stays open while tables are still producing.
                    Threading.ThreadPool.QueueUserWorkItem(AddressOf ApplyDatabaseUpdateBatch)
                    Do While TablesToSync > 0
                        Await Task.Delay(500)
                    Loop
                    SyncUpdateQueue.CompleteAdding()
                End If
                XperiosViewModel.ConsoleViewModel.CurrentProcess = "Synchronising - Delete Removed Records"
                Dim Cnt As Integer = 0
                Dim Progress As Double
                For Each Item In CacheList.DeleteList
                    If LocalDatabase.ForceResync = True Then
                        Exit Try
                    End If
                    If AbortWorkerProcesses = True Then
                        Exit Try
                    End If
                    Cnt = Cnt + 1
                    ' With 200 deletes, Cnt 2 gives exactly 1, so "1%" is shown. With 3
                    ' deletes, 33.33 and 66.67 are skipped and only 100% is shown. An empty
                    ' DeleteList never enters the loop, so there is no division by zero.
                    Progress = (Cnt / CacheList.DeleteList.Count) * 100
                    If Progress = CInt(Progress) Then
                        XperiosViewModel.ConsoleViewModel.CurrentProcess = $"Synchronising - Delete Removed Records {String.Format("{0}%", Progress)}"
                        If XperiosViewModel.ConsoleViewModel.ShowInformationPanel = True Then
                            XperiosViewModel.ConsoleViewModel.InformationMessage = $"Synchronising - Delete Removed Records {String.Format("{0}%", Progress)}"
                        End If
                    End If
                    Try
                        Dim DeleteReplyContext = Await SyncDatabaseDeleteAsync(Item.TableName, Item.RecordID, Item.UseMasterDatabase)
                        If DeleteReplyContext.Success = False Then
                            Await XperiosViewModel.LogErrorAsync(DeleteReplyContext.ErrorContext)
                            ' A table that is not held locally holds no row to delete. Otherwise
                            ' the error is logged, the remaining deletes are skipped and
                            ' ReplyContext is marked as failed.
                            If DeleteReplyContext.ErrorContext.Message.Contains("no such table") Then Continue For
                            ReplyContext.SetError("Sync - Delete Section", DeleteReplyContext)
                            Exit For
                        End If
                    Catch ex As Exception
                        ReplyContext.SetError("Sync - Delete Section", ex, "PerformSyncAsync", "")
                        Exit For
                    End Try
                Next

                ' The stored sync time moves to the server's value only when the reply is
                ' still a success. After an error or an early exit, the next run asks again
                ' from the old time.
                If ReplyContext.Success = True Then LastSyncDateTime = CacheList.LastSyncDateTime
                XperiosViewModel.ConsoleViewModel.ShowMenuItems = True
            End Using
            XperiosViewModel.ConsoleViewModel.CurrentProcess = XperiosLanguage.GetLanguageString("Uptodate_Label", "All data is up to date")
        Catch ex As Exception
            ReplyContext.SetError("Sync", ex, "PerformSyncAsync", "")
        Finally
            ' The panel is hidden only when this run showed it.
            If OpenByCopy = True Then
                'Remove Progress
                XperiosViewModel.ConsoleViewModel.ShowInformationPanel = False
                XperiosViewModel.ConsoleViewModel.FluidProgressBarVisible = False
                XperiosViewModel.ConsoleViewModel.ShowSyncProgress = False
            End If

            SyncSW.Stop()
        End Try

        If LocalDatabase.IsNewDatabase = True Then
            LocalDatabase.IsNewDatabase = False
            ' ImportID is non-empty only when a contact ID existed and GetPIN succeeded. The
            ' save result replaces the sync result that is returned.
            If ImportID <> "" Then
                ReplyContext = LocalDatabase.SaveZendevioID(XperiosViewModel.CurrentUser.ContactModel.ZendevioContactID.Value, CInt(ImportID))
            End If
            Await XperiosViewModel.ConsoleViewModel.InitialTableSyncCompleteAsync
        End If
        ' The first sync of a session starts CallStage2 without awaiting it and leaves
        ' SyncInProgress set. Later syncs clear the flag here.
        If FirstSyncOfThisSession = True Then
            FirstSyncOfThisSession = False
            Task.Run(AddressOf CallStage2)
        Else
            LocalDatabase.SyncInProgress = False
        End If
        Return ReplyContext

    End Function

#End Region

End Class
