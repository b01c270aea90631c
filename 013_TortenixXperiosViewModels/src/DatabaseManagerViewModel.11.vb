' Drains a queue of synced record batches, pushes each batch to its table's data proxy through
' reflection, and reports per-table and overall progress; it also runs a periodic monitor that
' refreshes task counts on the menu buttons. ProcessSyncUpdateQueueAsync takes SyncBean batches
' from SyncUpdateQueue, calls the proxy's update-list method, and passes successful batches to
' ConsoleViewModel.ProcessUpdatedSyncRecordsAsync. RunXperiosTasksMonitorLoopAsync wakes every
' minute, waits while LocalDatabase.SyncInProgress is set, and calls GetXperiosTasksCountAsync
' unless GetTasksInProgress is set. TasksAreRunning is raised for the length of each count
' refresh.
Imports System.Text.Json.Nodes
Imports System.Threading
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.TortenixCoreEnums
Imports Tortenix.Xperios.Core.TortenixExtensionMethods
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.DataProxy.Interfaces
Imports Tortenix.Xperios.Models

Partial Public Class DatabaseManagerViewModel
    Inherits BaseViewModel

    ''' <summary>
    ''' Consumer loop that runs until SyncCancellationTokenSource is cancelled or the queue is
    ''' completed. A new token source is created on each call, so cancelling that source stops this
    ''' run.
    ''' </summary>
    Private Async Function ProcessSyncUpdateQueueAsync() As Task
        Dim rc As New ServerReplyContext
        SyncCancellationTokenSource = New CancellationTokenSource
        Try
            Do
                Dim SyncBean As SyncBean = Nothing
                ' The one-second timeout lets the loop re-check its exit conditions even when no
                ' batch arrives.
                If SyncUpdateQueue.TryTake(SyncBean, 1000, SyncCancellationTokenSource.Token) Then
                    Try
                        ' An empty batch skips the proxy call but still reaches the progress block
                        ' below, where a zero count marks the table as finished.
                        If SyncBean.ModelList.Count > 0 Then
                            Dim PDP As Object = ProxyHelper.GetProxyInstance(SyncBean.SyncTable.TableName)
                            CType(PDP, TortenixBaseProxy).UseMasterDatabase = SyncBean.SyncTable.UseMasterDatabase
                            ' Offset 0 identifies a table's first batch, so the start message is
                            ' shown once per table.
                            If SyncBean.Offset = 0 Then
                                DisplayMessageAction.Invoke(SyncBean.SyncTable.ResolvedTableName, SyncBean.SyncTable.TableName, FormatTimeSpan(SyncSW), False)
                            End If
                            Dim UMI As System.Reflection.MethodInfo = ProxyHelper.GetProxyUpdateListToSyncMethod(SyncBean.SyncTable.TableName)
                            If UMI IsNot Nothing Then
                                ' Invoke returns Object, so awaiting it relies on the proxy method
                                ' returning an awaitable ServerReplyContext; the arguments are
                                ' True and the batch's model list.
                                Dim RC2 As ServerReplyContext = Await UMI.Invoke(PDP, {True, SyncBean.ModelList})
                                If RC2.Success = False Then
                                    XperiosViewModel.ConsoleViewModel.AddNotification(NotificationTypeEnum.Error_Notification, SyncBean.SyncTable.TableName & " - " & RC2.ErrorContext.Message, "", Nothing)
                                    Await XperiosViewModel.LogErrorAsync(RC2.ErrorContext)
                                Else
                                    ' Follow-up processing runs only after a successful update,
                                    ' and its result replaces RC2.
                                    RC2 = Await XperiosViewModel.ConsoleViewModel.ProcessUpdatedSyncRecordsAsync(SyncBean.SyncTable.TableName, SyncBean.SyncTable.UseMasterDatabase, SyncBean.ModelList)
                                End If
                            Else
                                XperiosViewModel.ConsoleViewModel.AddNotification(NotificationTypeEnum.Error_Notification, SyncBean.SyncTable.TableName & " - UpdateMethod Not Found - You may need to regen the proxy code", "", Nothing)
                                Await XperiosViewModel.LogErrorAsync(SyncBean.SyncTable.TableName & " - UpdateMethod Not Found - You may need to regen the proxy code", "Sync", "")
                            End If
                        End If
                    Catch ex As Exception
                        ' A failure in one batch is reported here, and the loop still goes on to
                        ' progress reporting, so later batches keep being processed.
                        XperiosViewModel.ConsoleViewModel.AddNotification(NotificationTypeEnum.Error_Notification, SyncBean.SyncTable.TableName & " - 1593 " & ex.Message, "", Nothing)
                        XperiosViewModel.LogError(ex, "sync", "")
                    End Try
                    Dim PerStr As String
                    ' A table counts as finished when processed records reach the total or an
                    ' empty batch arrives. Overall progress comes from SyncTableCnt and
                    ' TablesToSync; for example, 10 and 4 give "(60%)".
                    If SyncBean.RecordCnt >= SyncBean.TotalRecords OrElse SyncBean.ModelList.Count = 0 Then
                        DecreaseThreadCnt()
                        PerStr = String.Format("({0}%)", CInt((SyncTableCnt - TablesToSync) / SyncTableCnt * 100))
                    Else
                        Dim Perc As Integer = 0
                        ' The zero-total guard avoids dividing by zero, and Perc stays 0.
                        If SyncBean.Offset > 0 AndAlso SyncBean.TotalRecords > 0 Then
                            Perc = CInt(SyncBean.Offset / SyncBean.TotalRecords * 100)
                        End If
                        ' Clamps to 100 when the last batch overshoots. With Offset 900, Take 200
                        ' and Total 1000 this gives 100; with Offset 200 it gives 40.
                        Dim PercEnd As Double = If(SyncBean.Offset + SyncBean.Take > SyncBean.TotalRecords, 100, CDbl(SyncBean.Offset + SyncBean.Take) / SyncBean.TotalRecords * 100)
                        Dim Str As String
                        ' With Offset 200, Take 200 and Total 1000, Perc is 20 and the text is "
                        ' 20.00% to 40.00%". A first batch (Perc 0) reads " up to 20.00%".
                        Select Case Perc
                            Case 0
                                Str = " up to " & String.Format("{0:N2}%", PercEnd)
                            Case 100
                                Str = " 100%"
                            Case Else
                                Str = " " & String.Format("{0:N2}% to {1:N2}%", Perc, PercEnd)
                        End Select
                        ' If SyncTableCnt is zero, the floating division yields NaN, CInt throws,
                        ' and PerStr falls back to empty. CInt rounds to a whole number, so N2
                        ' shows values like "(60.00%)".
                        Try
                            PerStr = String.Format("({0:N2}%)", CInt((SyncTableCnt - TablesToSync) / SyncTableCnt * 100))
                        Catch ex As Exception
                            PerStr = ""
                        End Try
                        DisplayMessageAction.Invoke(SyncBean.SyncTable.ResolvedTableName, SyncBean.SyncTable.TableName & Str, PerStr & " " & FormatTimeSpan(SyncSW), False)
                    End If
                End If
            Loop While Not SyncCancellationTokenSource.Token.IsCancellationRequested AndAlso Not SyncUpdateQueue.IsCompleted
        Catch ex As InvalidOperationException
        Catch ex As Exception
            XperiosViewModel.ConsoleViewModel.AddNotification(NotificationTypeEnum.Error_Notification, "Process Sync Update Queue - " & ex.Message, "", Nothing)
            XperiosViewModel.LogError(ex, "sync", "")
        End Try
    End Function

    ''' <summary>
    ''' Returns the first failed count result. On cancellation it ends quietly and returns the last
    ''' result, which is Nothing if no refresh ever ran.
    ''' </summary>
    Public Async Function RunXperiosTasksMonitorLoopAsync(ct As CancellationToken) As Task(Of ServerReplyContext)
        Dim RC As ServerReplyContext = Nothing
        Try
            While True
                ' The delay comes first, so the first refresh happens a minute after start.
                ' Cancellation throws OperationCanceledException, which is caught below.
                Await Task.Delay(TimeSpan.FromSeconds(60), ct)
                If ct.IsCancellationRequested Then Exit While
                ' Count refreshes are held off until any local database sync finishes.
                Do While LocalDatabase.SyncInProgress
                    Await Task.Delay(1000, ct)
                Loop
                TasksAreRunning = True
                If Not GetTasksInProgress Then
                    RC = Await GetXperiosTasksCountAsync()
                    If RC.Success = False Then
                        ' The flag is cleared on the failure path as well, before returning.
                        TasksAreRunning = False
                        Return RC
                    End If
                End If
                TasksAreRunning = False
            End While
        Catch ex As OperationCanceledException
            'do nothing we were canceled
        Catch ex As Exception
            RC = New ServerReplyContext
            RC.SetError("Manage Tasks", ex, "ManageTasksAsync", "")
            Return RC
        End Try
        Return RC
    End Function

    ''' <summary>
    ''' For each task type, creates its view-model collection, fetches its count, and stores the
    ''' count on the task type. While the Tasks band is selected, it also writes each count to the
    ''' matching sub-menu button; the total goes to the Tasks_Band item.
    ''' </summary>
    Private Shared Async Function GetXperiosTasksCountAsync() As Task(Of ServerReplyContext)
        Dim NewCnt As Integer = 0
        Dim TBI = (From X In XperiosViewModel.ConsoleViewModel.HamburgerMenuItems Where X.ToolBarItemKey = "Tasks_Band").FirstOrDefault
        For Each TaskType In XperiosViewModel.DesktopTasksViewModel.XperiosTaskTypesList
            Dim VMC As TaskViewModelCollection
            Try
                VMC = CType(Activator.CreateInstance(TaskType.Type), TaskViewModelCollection)
                VMC.ComplexViewModel = False
                VMC.SetRootViewModel(XperiosViewModel.DesktopTasksViewModel)
            Catch ex As Exception
                ' Types that cannot be created or cast to TaskViewModelCollection are skipped
                ' without affecting the total.
                Continue For
            End Try
            Dim rc As ServerReplyContext = Await VMC.GetTaskCountAsync()
            If rc.Success = False Then
                Await XperiosViewModel.LogErrorAsync(rc.ErrorContext)
                ' The first failure aborts the loop: counts already stored for earlier types
                ' remain, but the Tasks_Band total is not updated.
                Return rc
            End If
            NewCnt += VMC.TaskCount
            TaskType.TaskCnt = VMC.TaskCount
            If XperiosViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem IsNot Nothing AndAlso XperiosViewModel.ConsoleViewModel.CurrentSelectedMainMenuItem.ItemKey = "Tasks_Band" Then
                Dim TBI2 = (From X In XperiosViewModel.ConsoleViewModel.CurrentMenuSubItems Where X.ToolBarItemKey = TaskType.TaskType).FirstOrDefault
                If TBI2 IsNot Nothing Then
                    TBI2.ButtonCountInfo = VMC.TaskCount
                End If
            End If
        Next
        ' The total is written once, after all types have been counted.
        If TBI IsNot Nothing Then
            TBI.ButtonCountInfo = NewCnt
        End If
        Return New ServerReplyContext
    End Function

End Class
