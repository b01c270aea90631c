' Runs one pass of data synchronisation between the server and the local database, and reports the
' outcome as a ServerReplyContext. It waits for running tasks to finish, then asks the server
' which tables changed since LastSyncDateTime, or since a fixed early date when a resync is
' forced. When a full sync is needed it reopens the local database before going on. It then checks
' that the local tables exist and queues one thread-pool work item per table through
' UpdateThreadPoolCallbackAsync, with SyncUpdateQueueTickEvent draining the shared
' SyncUpdateQueue, and polls TablesToSync until it reaches zero before applying server deletions
' one by one. Apart from an early return when reopening the database fails, every path ends at
' FinishProcess, which stores the sync time and, on the session's first sync, uploads the local
' database.
Imports System
Imports System.Collections.Concurrent
Imports System.Linq
Imports System.Net.Http
Imports System.Text.Json
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SQLitePCL
Imports VelneNor.SDK

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

    ''' <summary>
    ''' The reply returned is whatever ServerReply holds after FinishProcess, which means the result
    ''' of UpdateLastSyncDateTime, or of the upload when the session's first sync runs.
    ''' </summary>
    Private Async Function PerformSyncAsync() As Task(Of ServerReplyContext)
        ' Times the whole pass; the watch is stopped in the Finally block even when an exception
        ' is caught.
        SyncSW = New Stopwatch
        SyncSW.Start()
        Dim FirstRun As Boolean = False
        ' Set before the wait for tasks, so the flag is already on while this method idles. It is
        ' cleared on the reset-failure return, by the upload completion action and unconditionally
        ' near the end.
        LocalDatabase.SyncInProgress = True
        ' A fresh queue for each pass; adding is closed only after every queued table has
        ' finished.
        SyncUpdateQueue = New BlockingCollection(Of SyncBean)
        ' Polls every five seconds with no timeout, so the sync does not start until
        ' TasksAreRunning turns False.
        Do While TasksAreRunning
            XperiosViewModel.ConsoleViewModel.CurrentProcess = "Waiting for Tasks to Complete"
            Await Task.Delay(5000)
        Loop

        XperiosViewModel.ConsoleViewModel.CurrentProcess = "Sync Starting"
        Dim ServerReply As New ServerReplyContext
        Dim DatabaseCache As DatabaseCacheModel
        Try
            Using CacheProxy As New SyncCacheManagerProxy
                ' A forced resync asks for changes since a fixed early date, which makes the
                ' server report every table; otherwise it asks from the last stored sync time. The
                ' second argument is a flag computed from the current customer number.
                Dim RemoteDatabaseCacheReply As ServerObjectReplyContext(Of DatabaseCacheModel) = Await CacheProxy.GetCacheChangedListAsync(If(LocalDatabase.ForceResync = True, CDate("01-Jan-2000"), LastSyncDateTime), XperiosViewModel.CurrentCustomerModel.CustomerNo <> 100001)
                If Not RemoteDatabaseCacheReply.Success Then
                    ServerReply = RemoteDatabaseCacheReply.ToServerReplyContext
                    ' Jumps past all remaining work; FinishProcess then saves LastSyncDateTime
                    ' unchanged.
                    GoTo FinishProcess
                End If
                DatabaseCache = RemoteDatabaseCacheReply.ReplyObject
                ' A full rebuild runs when the local flag forces it or when the server reply says
                ' a full sync is required.
                If LocalDatabase.ForceResync OrElse RemoteDatabaseCacheReply.ReplyObject.FullSyncRequired Then
                    If XperiosViewModel.CurrentUserModel.ContactModel.ZendevioContactID.HasValue Then
                        ServerReply = LocalDatabase.GetPIN(XperiosViewModel.CurrentUserModel.ContactModel.ZendevioContactID.Value)
                        If ServerReply.Success Then
                            Dim CurrentPIN As String = ServerReply.ResultInformation
                        End If
                    End If

                    ' Connections are closed first so that OpenLocalDatabase, called with its
                    ' reset argument True, can replace the local database. DatabaseIsOpen stays
                    ' False until the branch finishes.
                    Await LocalDatabase.CloseConnections
                    Dim ResetCacheCallback As Action(Of Integer) =
                    Sub(ByVal Value As Integer)

                    End Sub
                    XperiosViewModel.ConsoleViewModel.ShowSyncDownloadProgress = True
                    XperiosViewModel.ConsoleViewModel.DatabaseIsOpen = False
                    Dim ResultCache As ServerObjectReplyContext(Of Boolean) = Await LocalDatabase.OpenLocalDatabase(ProxyHelper.CustomerNo, True, ResetCacheCallback)
                    XperiosViewModel.ConsoleViewModel.ShowSyncDownloadProgress = False
                    ' On failure the method returns directly. This skips FinishProcess, so neither
                    ' the stored sync time nor the upload happens, and DatabaseIsOpen is not set
                    ' back to True.
                    If Not ResultCache.Success Then
                        DisplayMessage("Reset data cache", $"Process cannot be started at this time due to the following issue - {ResultCache.ErrorContext.Message}")
                        LocalDatabase.SyncInProgress = False
                        XperiosViewModel.ConsoleViewModel.CurrentProcess = XperiosLanguage.GetLanguageString("Uptodate_Label", "All data is NOT up to date")
                        Return ResultCache.ToServerReplyContext
                    End If

                    ' A True reply rereads the sync time now stored in the reopened database and
                    ' fetches the changed-table list again from that point. A False reply keeps
                    ' the first list but marks the pass as FirstRun.
                    If ResultCache.ReplyObject = True Then
                        Dim TmpDateServerReply As ServerObjectReplyContext(Of DateTime) = LocalDatabase.GetLastSyncDateTime
                        If Not TmpDateServerReply.Success Then
                            ServerReply = TmpDateServerReply.ToServerReplyContext
                            GoTo FinishProcess
                        End If
                        LastSyncDateTime = TmpDateServerReply.ReplyObject
                        Dim Response As ServerObjectReplyContext(Of DatabaseCacheModel) = Await CacheProxy.GetCacheChangedListAsync(LastSyncDateTime, XperiosViewModel.CurrentCustomerModel.CustomerNo <> 100001)
                        If Not Response.Success Then
                            ServerReply = Response.ToServerReplyContext
                            GoTo FinishProcess
                        End If
                        DatabaseCache = Response.ReplyObject
                        For Each CacheEntry As DatabaseCacheModel.CacheListItem In DatabaseCache.CacheList
                            ' Each entry is stamped with the sync time just read, so its LastSync
                            ' is no longer Date.MinValue and the entry gets queued later.
                            CacheEntry.LastSync = LastSyncDateTime
                        Next
                        LocalDatabase.ForceResync = False
                    Else
                        ' With FirstRun the delete list is emptied, so the later delete pass has
                        ' nothing to do.
                        DatabaseCache.DeleteList.Clear()
                        LocalDatabase.ForceResync = False
                        FirstRun = True
                    End If

                    XperiosViewModel.ConsoleViewModel.DatabaseIsOpen = True
                Else
                    ' On an incremental pass each entry is stamped with the current
                    ' LastSyncDateTime, giving every table the same starting point.
                    For Each CacheEntry As DatabaseCacheModel.CacheListItem In DatabaseCache.CacheList
                        CacheEntry.LastSync = LastSyncDateTime
                    Next
                End If


                ' On FirstRun every listed table is checked locally, and shared tables are also
                ' checked in the master database. The first failure posts a notification, logs the
                ' error and aborts. Each entry that passes is then reset to the early date.
                If FirstRun = True Then
                    For Each DatabaseTable In DatabaseCache.CacheList
                        'Validate existence of Local DB Tables
                        Dim ValidateTypeReply As ServerObjectReplyContext(Of Boolean) = ValidateTable(DatabaseTable.TableName, False)

                        If Not ValidateTypeReply.Success Then
                            XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, $"{DatabaseTable.TableName} - {ValidateTypeReply.ErrorContext.Message}", "", Nothing)
                            Await XperiosViewModel.LogErrorAsync(ValidateTypeReply.ErrorContext)
                            ServerReply = ValidateTypeReply.ToServerReplyContext
                            GoTo FinishProcess
                        End If

                        If DatabaseTable.SharedTable Then
                            Dim ValidateMasterReply As ServerObjectReplyContext(Of Boolean) = ValidateTable(DatabaseTable.TableName, True)

                            If Not ValidateMasterReply.Success Then
                                XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, $"{DatabaseTable.TableName} - {ValidateMasterReply.ErrorContext.Message}", "", Nothing)
                                Await XperiosViewModel.LogErrorAsync(ValidateMasterReply.ErrorContext)
                                ServerReply = ValidateMasterReply.ToServerReplyContext
                                GoTo FinishProcess
                            End If
                        End If

                        DatabaseTable.LastSync = "01-Jan-2000"
                    Next
                ElseIf FirstSyncOfThisSession Then
                    Dim GetFullTablesReply As ServerObjectReplyContext(Of DatabaseCacheModel) = Await CacheProxy.GetCacheFullTableListAsync
                    If Not GetFullTablesReply.Success Then
                        ServerReply = GetFullTablesReply.ToServerReplyContext
                        GoTo FinishProcess
                    End If

                    Dim DatabaseFullListCache As DatabaseCacheModel = GetFullTablesReply.ReplyObject
                    For Each DatabaseTable In DatabaseFullListCache.CacheList
                        'Validate existence of Local DB Tables
                        Dim ValidateTypeReply As ServerObjectReplyContext(Of Boolean) = ValidateTable(DatabaseTable.TableName, False)

                        If Not ValidateTypeReply.Success Then
                            XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, ValidateTypeReply.ErrorContext.Message, "", Nothing)
                            Await XperiosViewModel.LogErrorAsync(ValidateTypeReply.ErrorContext)
                            ServerReply = ValidateTypeReply.ToServerReplyContext
                            GoTo FinishProcess
                        End If

                        If ValidateTypeReply.ReplyObject = False Then
                            ' Looks for an existing entry for the same table that does not use the
                            ' master database. If one is found, only its LastSync is reset; if
                            ' not, the full-list entry itself is added to the sync list.
                            Dim MasterItem As DatabaseCacheModel.CacheListItem = DatabaseCache.CacheList.Where(Function(item) item.TableName = DatabaseTable.TableName AndAlso item.UseMasterDatabase = False).FirstOrDefault
                            If MasterItem IsNot Nothing Then
                                MasterItem.LastSync = "01-Jan-2000"
                            Else
                                DatabaseTable.LastSync = "01-Jan-2000"
                                DatabaseCache.CacheList.Add(DatabaseTable)
                            End If

                            ' Only the Success of the master check is tested. When it succeeds,
                            ' the master-database entry is reset or created whatever ReplyObject
                            ' holds.
                            If DatabaseTable.SharedTable AndAlso Not XperiosViewModel.CurrentCustomerModel.IsMasterDatabase Then
                                Dim ValidateMasterReply As ServerObjectReplyContext(Of Boolean) = ValidateTable(DatabaseTable.TableName, True)

                                If Not ValidateMasterReply.Success Then
                                    XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error_Notification, $"{DatabaseTable.TableName} - {ValidateMasterReply.ErrorContext.Message}", "", Nothing)
                                    Await XperiosViewModel.LogErrorAsync(ValidateMasterReply.ErrorContext)
                                    ServerReply = ValidateMasterReply.ToServerReplyContext
                                    GoTo FinishProcess
                                End If

                                MasterItem = DatabaseCache.CacheList.Where(Function(item) item.TableName = DatabaseTable.TableName AndAlso item.UseMasterDatabase = True).FirstOrDefault

                                If MasterItem IsNot Nothing Then
                                    MasterItem.LastSync = "01-Jan-2000"
                                Else
                                    ' The new entry gets a non-minimum LastChanged and LastSync,
                                    ' so it passes both the progress-list filter and the queueing
                                    ' filter below.
                                    Dim MasterTableItem As New DatabaseCacheModel.CacheListItem With {
                                            .LargeTable = DatabaseTable.LargeTable,
                                            .SharedTable = DatabaseTable.SharedTable,
                                            .TableName = DatabaseTable.TableName,
                                            .UseMasterDatabase = True,
                                            .LastChanged = "01-Jan-2000",
                                            .LastSync = "01-Jan-2000"}
                                    DatabaseCache.CacheList.Add(MasterTableItem)
                                End If
                            End If
                        End If
                    Next
                End If

                ' The information panel is shown only for FirstRun and is hidden again in the
                ' Finally block.
                If FirstRun Then
                    XperiosViewModel.ConsoleViewModel.ShowInformationPanel = True
                    XperiosViewModel.ConsoleViewModel.FluidProgressBarVisible = True
                    XperiosViewModel.ConsoleViewModel.InformationMessage = "Synchronising Data"
                    XperiosViewModel.ConsoleViewModel.ShowSyncProgress = True
                End If

                Dim ThreadPoolCallback As New WaitCallback(AddressOf UpdateThreadPoolCallbackAsync)
                ' Both counters start at the full list count, including entries that will be
                ' skipped because their LastSync is Date.MinValue.
                TablesToSync = DatabaseCache.CacheList.Count
                SyncTableCnt = DatabaseCache.CacheList.Count
                For Each NewEntry As DatabaseCacheModel.CacheListItem In DatabaseCache.CacheList
                    If NewEntry.LastChanged <> Date.MinValue Then
                        ' Progress rows are added only while the panel is visible and the list
                        ' exists, which in this method means a FirstRun pass.
                        If XperiosViewModel.ConsoleViewModel.ShowInformationPanel AndAlso XperiosViewModel.ConsoleViewModel.SyncTableList IsNot Nothing Then
                            XperiosViewModel.ConsoleViewModel.SyncTableList.Add(New SyncProgressViewModel With {.TableName = NewEntry.ResolvedTableName, .Msg = $"Synchronising {NewEntry.TableName}", .Complete = False})

                        End If
                    End If
                Next

                For Each CacheEntry As DatabaseCacheModel.CacheListItem In DatabaseCache.CacheList
                    ' A resync flag or an abort request jumps straight to FinishProcess. This
                    ' skips the wait, the closing of the queue and the delete pass, while items
                    ' already queued keep running.
                    If LocalDatabase.ForceResync Then
                        GoTo FinishProcess
                    End If
                    If AbortWorkerProcesses Then
                        GoTo FinishProcess
                    End If

                    If CacheEntry.LastSync <> Date.MinValue Then
                        XperiosViewModel.ConsoleViewModel.CurrentProcess = $"Synchronising {CacheEntry.TableName}"
                        IncreaseThreadCnt()
                        ' The entry travels as the only element of an object array, which is the
                        ' state argument the callback receives.
                        ThreadPool.QueueUserWorkItem(ThreadPoolCallback, New Object() {CacheEntry})
                    Else
                        ' Entries with no LastSync are not queued; DecreaseThreadCnt is called
                        ' instead of IncreaseThreadCnt.
                        DecreaseThreadCnt()
                    End If

                Next

                If TablesToSync > 0 Then
                    ' One extra work item runs SyncUpdateQueueTickEvent alongside the table
                    ' workers. The method then polls every 500 ms with no timeout.
                    ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf SyncUpdateQueueTickEvent))

                    Do While (TablesToSync > 0)
                        Await Task.Delay(500)
                    Loop

                    ' Marks the queue as complete only after TablesToSync has reached zero. When
                    ' TablesToSync is already zero at this point, the tick item is never queued
                    ' and the queue is never completed.
                    SyncUpdateQueue.CompleteAdding()
                End If

                XperiosViewModel.ConsoleViewModel.CurrentProcess = $"Synchronising - Delete Removed Records"
                Dim Cnt As Integer = 0
                For Each DeleteItem As DatabaseCacheModel.CacheDelete In DatabaseCache.DeleteList
                    If LocalDatabase.ForceResync Then
                        GoTo FinishProcess
                    End If
                    If AbortWorkerProcesses Then
                        GoTo FinishProcess
                    End If
                    Cnt += 1
                    ' A percentage is shown only when it comes out whole. With three deletes, the
                    ' first gives 33.33 and is not shown, while the third gives 100 and is. With
                    ' eight deletes, the second shows 25 but the third gives 37.5 and is skipped.
                    Dim Perc As Double = Cnt / DatabaseCache.DeleteList.Count * 100
                    If Perc = CInt(Perc) Then
                        XperiosViewModel.ConsoleViewModel.CurrentProcess = $"Synchronising - Delete Removed Records {String.Format("{0}%", Perc)}"
                        If XperiosViewModel.ConsoleViewModel.ShowInformationPanel Then
                            XperiosViewModel.ConsoleViewModel.InformationMessage = $"Synchronising - Delete Removed Records {String.Format("{0}%", Perc)}"
                        End If
                    End If


                    Try
                        ' Deletes run one at a time, each awaited. The first failure that is not a
                        ' missing-table error, or any exception, puts the error in ServerReply and
                        ' ends the pass.
                        Dim DeleteResult As ServerReplyContext = Await SyncDatabaseDeleteAsync(DeleteItem.TableName, DeleteItem.RecordID, DeleteItem.UseMasterDatabase)
                        If Not DeleteResult.Success Then
                            Await XperiosViewModel.LogErrorAsync(DeleteResult.ErrorContext)
                            ' A table that is not held locally holds no row to delete.
                            If DeleteResult.ErrorContext.Message.Contains("no such table") Then Continue For
                            ServerReply.SetError("Sync - Delete Section", DeleteResult)
                            Exit For
                        End If

                    Catch ex As Exception
                        ServerReply.SetError($"Sync - Delete Section", ex, "PerformSyncAsync", "")
                        Exit For
                    End Try

                Next

                ' The stored time moves to the server's value only while ServerReply is still
                ' successful. A failed delete (other than one for a table not held locally) or an
                ' exception in the delete loop keeps the old time, so the next run asks for
                ' changes from the same point.
                If ServerReply.Success Then LastSyncDateTime = DatabaseCache.LastSyncDateTime

                XperiosViewModel.ConsoleViewModel.ShowMenuItems = True
            End Using
            XperiosViewModel.ConsoleViewModel.CurrentProcess = XperiosLanguage.GetLanguageString("Uptodate_Label", "All data is up to date")

        Catch ex As Exception
            ' After this handler and the Finally block run, execution falls through to
            ' FinishProcess, so the stored sync time is still written.
            ServerReply.SetError("Sync", ex, "PerformSyncAsync", "")
        Finally
            ' Undoes the panel settings made for FirstRun, whether the pass succeeded or not.
            If FirstRun Then
                XperiosViewModel.ConsoleViewModel.ShowInformationPanel = False
                XperiosViewModel.ConsoleViewModel.FluidProgressBarVisible = False
                XperiosViewModel.ConsoleViewModel.ShowSyncProgress = False
            End If

            SyncSW.Stop()

        End Try

FinishProcess:
        ' Writes LastSyncDateTime to the local database on every path that reaches this label,
        ' including the aborted ones, where the value is still the old time.
        ServerReply = LocalDatabase.UpdateLastSyncDateTime(LastSyncDateTime)

        ' The flag is cleared first, so the upload happens once per session. The database is
        ' marked closed and its connections are shut before UploadSyncDatabaseAsync runs. Upload
        ' progress is reported through SyncCallback, and the completion action clears
        ' SyncInProgress.
        If FirstSyncOfThisSession Then
            FirstSyncOfThisSession = False


            Dim SyncCallback As Action(Of Integer) =
                Sub(ByVal Value As Integer)
                    XperiosViewModel.ConsoleViewModel.SyncUploadProgress = Value
                End Sub
            XperiosViewModel.ConsoleViewModel.DatabaseIsOpen = False
            Await LocalDatabase.CloseConnections
            ServerReply = Await LocalDatabase.UploadSyncDatabaseAsync(XperiosViewModel.CurrentCustomerModel.CustomerNo, XperiosViewModel.ZendevioContactViewModel.ZendevioID, SyncCallback, Sub() LocalDatabase.SyncInProgress = False)
            XperiosViewModel.ConsoleViewModel.ShowSyncUploadProgress = False
            XperiosViewModel.ConsoleViewModel.DatabaseIsOpen = True
        End If

        ' Cleared again here whether or not the upload ran, so the flag is off when the method
        ' returns.
        LocalDatabase.SyncInProgress = False

        ' The new-database flag is cleared before the console's initial-sync handler is awaited,
        ' so that handler runs only once for a new database.
        If LocalDatabase.IsNewDatabase Then
            LocalDatabase.IsNewDatabase = False
            Await XperiosViewModel.ConsoleViewModel.InitialTableSyncCompleteAsync
        End If
        Return ServerReply

    End Function

End Class
