' Drains a blocking queue of sync batches: each batch's model list is passed to a table proxy's
' update method found by reflection, then recorded in the sync database, with per-table and
' overall progress shown as batches finish. It also runs a task-count loop that waits for the
' local database sync to end, then refreshes the open-task counts every 30 seconds until aborted.
' SyncUpdateQueue and SyncCancellationTokenSource are shared with whatever fills and cancels the
' queue. SyncTableCnt and TablesToSync drive the overall percentage, and AbortWorkerProcesses
' stops the task loop.
Imports System.Reflection
Imports System.Text.Json
Imports Microsoft.VisualStudio.Threading
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.DataProxy
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports System.Collections.Concurrent

Partial Public MustInherit Class DatabaseManagerViewModel
    Inherits BaseViewModel
    Implements IHelpPopup

#Region "Sync Update Queue"

    ''' <summary>
    ''' Consumer loop over SyncUpdateQueue. TryTake waits at most 1000 ms, so the loop condition is
    ''' checked about once a second even when nothing arrives. The loop ends when the token is
    ''' cancelled or the queue is marked complete and empty. InvalidOperationException and
    ''' OperationCanceledException end it silently, and any other exception is shown and logged.
    ''' </summary>
    Private Async Function ProcessSyncUpdateQueueAsync() As Task

        Dim lSR As New ServerReplyContext

        ' A new source is created on every call and replaces the shared one, so cancelling
        ' SyncCancellationTokenSource from outside stops this run.
        SyncCancellationTokenSource = New Threading.CancellationTokenSource

        Try

            Do

                Dim lSyncBean As SyncBean = Nothing

                If SyncUpdateQueue.TryTake(lSyncBean, 1000, SyncCancellationTokenSource.Token) Then

                    Dim lStr As String

                    Try

                        ' An empty batch skips the update but still reaches the progress step
                        ' below, where Count = 0 marks its table as finished.
                        If lSyncBean.ModelList.Count > 0 Then

                            Dim lObj = ProxyHelper.GetProxyInstance(lSyncBean.SyncTable.TableName)

                            ' Must be set before the update is invoked, because it chooses the
                            ' database the proxy writes to; a proxy that is not a
                            ' TortenixBaseProxy throws here and lands in the per-batch Catch.
                            CType(lObj, TortenixBaseProxy).UseMasterDatabase = lSyncBean.SyncTable.UseMasterDatabase

                            If lSyncBean.Offset = 0 Then 'Only write the first time around. Continuations will append.

                                DisplayMessageAction(lSyncBean.SyncTable.ResolvedTableName, lSyncBean.SyncTable.TableName, FormatTimeSpan(SyncSW), False)

                            End If

                            Dim oGetListMeth As MethodInfo = ProxyHelper.GetProxyUpdateListToSyncMethod(lSyncBean.SyncTable.TableName)

                            If Nothing Is oGetListMeth Then

                                XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, lSyncBean.SyncTable.TableName & " - UpdateMethod Not Found - You may need to regen the proxy code", "", Nothing)

                                Await XperiosViewModel.LogErrorAsync(lSyncBean.SyncTable.TableName & " - UpdateMethod Not Found - You may need to regen the proxy code", "Sync", "")

                            Else

                                ' Called late-bound with True and the model list; the awaited
                                ' result's Success and ErrorContext are also read late-bound. Only
                                ' a successful update goes on to be written into the sync
                                ' database.
                                Dim lUpdateResult = Await oGetListMeth.Invoke(lObj, New Object() {True, lSyncBean.ModelList})

                                If lUpdateResult.Success = False Then

                                    XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, lSyncBean.SyncTable.TableName & " - " & lUpdateResult.ErrorContext.Message, "", Nothing)

                                    Await XperiosViewModel.LogErrorAsync(lUpdateResult.ErrorContext)

                                Else
                                    'Insert the record set into the SyncDB

                                    lSR = Await XperiosViewModel.ConsoleViewModel.ProcessUpdatedSyncRecordsAsync(lSyncBean.SyncTable.TableName, lSyncBean.SyncTable.UseMasterDatabase, lSyncBean.ModelList)

                                    If lSR.Success = False Then

                                        XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, lSyncBean.SyncTable.TableName & " - Sync DB update failed", "", Nothing)

                                        Await XperiosViewModel.LogErrorAsync(lSR.ErrorContext)

                                    End If

                                End If

                            End If

                        End If

                    Catch ex As Exception

                        ' Errors are caught per batch, so one bad batch is reported and logged,
                        ' and the queue keeps draining; the progress step below still runs for it.
                        XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, lSyncBean.SyncTable.TableName & " - 1593 " & ex.Message, "", Nothing)
                        XperiosViewModel.LogError(ex, "sync", "")

                    End Try

                    ' A table counts as finished once RecordCnt reaches TotalRecords or a batch
                    ' comes back empty; only then is the thread count lowered and the overall
                    ' share shown, e.g. SyncTableCnt 8 and TablesToSync 2 give (8 - 2) / 8 * 100 =
                    ' "(75%)".
                    If lSyncBean.RecordCnt >= lSyncBean.TotalRecords OrElse lSyncBean.ModelList.Count = 0 Then

                        DecreaseThreadCnt()

                        lStr = $"({CInt((SyncTableCnt - TablesToSync) / SyncTableCnt * 100)}%)"

                    Else

                        Dim lStartNum As Integer = 0

                        If lSyncBean.Offset > 0 AndAlso lSyncBean.TotalRecords > 0 Then

                            ' Start percent of this batch, e.g. Offset 500 of TotalRecords 2000
                            ' gives 25.
                            lStartNum = CInt(lSyncBean.Offset / lSyncBean.TotalRecords * 100)

                        End If

                        ' End percent, capped at 100: Offset 500 plus Take 500 over 2000 gives 50.
                        ' With the start value of 25, lPercentMsg becomes " 25.00% to 50.00%".
                        Dim lEndNum As Double = If((lSyncBean.Offset + lSyncBean.Take) > lSyncBean.TotalRecords, 100, CDbl(lSyncBean.Offset + lSyncBean.Take) / CDbl(lSyncBean.TotalRecords) * 100)
                        Dim lPercentMsg As String
                        ' A first batch (start 0) shows " up to x%", and a batch starting at the
                        ' total shows " 100%".
                        Select Case lStartNum
                            Case 0
                                lPercentMsg = $" up to {lEndNum:N2}%"
                            Case 100
                                lPercentMsg = " 100%"
                            Case Else
                                lPercentMsg = $" {lStartNum:N2}% to {lEndNum:N2}%"
                        End Select

                        ' If the overall share can't be converted, for example SyncTableCnt 0
                        ' gives NaN and CInt throws, lStr is left empty and the batch message is
                        ' still shown.
                        Try

                            lStr = $"({CInt((SyncTableCnt - TablesToSync) / SyncTableCnt * 100):N2}%)"

                        Catch ex As Exception
                            lStr = ""
                        End Try


                        DisplayMessageAction(lSyncBean.SyncTable.ResolvedTableName, lSyncBean.SyncTable.TableName & lPercentMsg, lStr & " " & FormatTimeSpan(SyncSW), False)

                    End If

                End If

            Loop Until SyncCancellationTokenSource.Token.IsCancellationRequested OrElse SyncUpdateQueue.IsCompleted

        Catch ex As InvalidOperationException

        Catch ex As OperationCanceledException

        Catch ex As Exception

            XperiosViewModel.ConsoleViewModel.AddNotification(TortenixCoreEnums.NotificationTypeEnum.Error, "Process Sync Update Queue - " & ex.Message, "", Nothing)
            XperiosViewModel.LogError(ex, "sync", "")


        End Try

    End Function

#End Region

#Region "Run Tasks Methods"

    ''' <summary>
    ''' This procedure waits for any running sync to finish, then loops until aborted, refreshing the task counts
    ''' and waiting 30 seconds between each refresh.
    ''' </summary>
    Public Async Function ManageTasksAsync() As Task(Of ServerReplyContext)

        ' Cleared at entry, so an abort from an earlier run doesn't stop this one; setting it true
        ' from elsewhere ends both wait loops.
        AbortWorkerProcesses = False

        'Skip if the DB is syncing
        Do While LocalDatabase.SyncInProgress

            If AbortWorkerProcesses Then Return New ServerReplyContext

            ' A new database is polled every 60 seconds, an existing one every 5 seconds.
            If LocalDatabase.IsNewDatabase Then

                Await Task.Delay(60000)

            Else

                Await Task.Delay(5000)

            End If

        Loop

        Dim lSR As ServerReplyContext = Nothing

        Do Until AbortWorkerProcesses

            ' Each refresh also waits, in 1-second steps, for any sync that started in the
            ' meantime.
            Do While LocalDatabase.SyncInProgress

                Await Task.Delay(1000)

            Loop

            ' TasksAreRunning is true only while a refresh may run and is cleared on both the
            ' failure return and the normal path; the refresh is skipped while GetTasksInProgress
            ' is set.
            TasksAreRunning = True
            If Not GetTasksInProgress Then

                lSR = Await PerformGetTasksAsync()

                If lSR.Success = False Then

                    TasksAreRunning = False
                    Return lSR

                End If

            End If

            TasksAreRunning = False

            Dim lEndTime As DateTime = DateTime.Now.AddSeconds(30)

            ' Waits 30 seconds in 5-second slices, so an abort is seen within about 5 seconds.
            ' Task.Delay yields the calling thread instead of blocking it.
            While DateTime.Now < lEndTime

                ' Exit Do leaves the outer loop as well, so an abort during the wait ends the
                ' method at the final return.
                If AbortWorkerProcesses Then Exit Do

                Try

                    Await Task.Delay(5000)

                Catch ex As System.Threading.ThreadInterruptedException

                    Return New ServerReplyContext

                Catch ex As Exception

                    lSR.SetError("Manage Tasks", ex, NameOf(ManageTasksAsync), "")
                    Return lSR

                End Try

            End While

        Loop

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' This function will loop through the TaskViewModelCollections and load and store the number of open tasks for each type.
    ''' The total number of tasks are re-counted for each loop. A quick summary count of all tasks are placed in the Navigation Menu Item
    ''' </summary>
    Private Async Function PerformGetTasksAsync() As Task(Of ServerReplyContext)

        Dim lTotalTaskCnt As Integer = 0

        ' The top-level menu item for the task total, found by the "Tasks_Band" key; it may be
        ' Nothing.
        Dim lToolBarItem As ToolBarItem = XperiosViewModel.ConsoleViewModel.HamburgerMenuItems.Where(Function(X) X.ToolBarItemKey = "Tasks_Band").FirstOrDefault

        For Each lTaskType As TaskViewModelCollection In XperiosViewModel.TasksViewModel.TaskTypesList

            ' The first type that fails ends the refresh; badges already set stay, and the total
            ' is not written.
            Dim lTasks As ServerReplyContext = Await lTaskType.GetTaskCountAsync 'Note: This will be a resync of Tasks

            If lTasks.Success = False Then

                Await XperiosViewModel.LogErrorAsync(lTasks.ErrorContext)
                Return lTasks

            End If

            lTotalTaskCnt += lTaskType.TaskCount

            'If the Active Menu is Tasks then update the button info
            If XperiosViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem IsNot Nothing AndAlso XperiosViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem.ItemKey = "Tasks_Band" Then

                ' Each sub-item is matched to its collection by comparing the sub-item's
                ' ViewModelTypeName to the collection's runtime type name.
                Dim lToolBarButton As ToolBarItem = XperiosViewModel.ConsoleViewModel.CurrentMenuSubItems.Where(Function(X) X.ViewModelTypeName = lTaskType.GetType.Name).FirstOrDefault

                If lToolBarButton IsNot Nothing Then

                    lToolBarButton.ButtonCountInfo = lTaskType.TaskCount

                End If

            End If

        Next

        ' The total is written only after every type has been counted successfully.
        If lToolBarItem IsNot Nothing Then

            lToolBarItem.ButtonCountInfo = lTotalTaskCnt

        End If

        Return New ServerReplyContext()

    End Function

#End Region

End Class
